<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_BusinessLoss
    Inherits FinDefTax.bsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.lblBalCF = New System.Windows.Forms.Label
        Me.lblChargeableIncome = New System.Windows.Forms.Label
        Me.lblAggregateLoss = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblForfited = New System.Windows.Forms.Label
        Me.lblBF = New System.Windows.Forms.Label
        Me.lblHistAdj = New System.Windows.Forms.Label
        Me.txtBalCF = New DrateTix.FMerge_NumberBox
        Me.txtChargeableIncome = New DrateTix.FMerge_NumberBox
        Me.txtAggregateLoss = New DrateTix.FMerge_NumberBox
        Me.txtTotal = New DrateTix.FMerge_NumberBox
        Me.txtForfeited = New DrateTix.FMerge_NumberBox
        Me.txtHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtBF = New DrateTix.FMerge_NumberBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(734, 412)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(726, 386)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(726, 386)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblBizSource)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(720, 380)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(720, 25)
        Me.tlbBsForm.TabIndex = 10
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(734, 412)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Business Loss Entry"
        Me.dgvSummary.AddFormName = "Business Loss Entry"
        Me.dgvSummary.DGVTitle = "Business Loss Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(720, 380)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(110, 33)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(595, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "__________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 33)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(99, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Business Loss"
        '
        'cboBizSource
        '
        Me.cboBizSource.AddFormDescription = Nothing
        Me.cboBizSource.AddFormName = Nothing
        Me.cboBizSource.AllowTextValidating = True
        Me.cboBizSource.assemblyName = Nothing
        Me.cboBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboBizSource.ConnectionString = Nothing
        Me.cboBizSource.DataType = CType(0, Short)
        Me.cboBizSource.DecimalPoint = CType(0, Byte)
        Me.cboBizSource.Enabled = False
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(147, 103)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = CType(0, Short)
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(232, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 8
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(23, 107)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = CType(0, Short)
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(147, 56)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'cboPeriod
        '
        Me.cboPeriod.AddFormDescription = Nothing
        Me.cboPeriod.AddFormName = Nothing
        Me.cboPeriod.AllowTextValidating = True
        Me.cboPeriod.assemblyName = Nothing
        Me.cboPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriod.ConnectionString = Nothing
        Me.cboPeriod.DataType = CType(0, Short)
        Me.cboPeriod.DecimalPoint = CType(0, Byte)
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(147, 79)
        Me.cboPeriod.LookupDataBinding = Nothing
        Me.cboPeriod.MaxLength = Nothing
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.OrderBy = Nothing
        Me.cboPeriod.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboPeriod.ReturnValue = Nothing
        Me.cboPeriod.RowsPerPage = CType(0, Short)
        Me.cboPeriod.SetQuerry = Nothing
        Me.cboPeriod.Size = New System.Drawing.Size(232, 21)
        Me.cboPeriod.StarRankingField = Nothing
        Me.cboPeriod.TabIndex = 6
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(23, 83)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(23, 59)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblBalCF)
        Me.pnlData.Controls.Add(Me.lblChargeableIncome)
        Me.pnlData.Controls.Add(Me.lblAggregateLoss)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblForfited)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblHistAdj)
        Me.pnlData.Controls.Add(Me.txtBalCF)
        Me.pnlData.Controls.Add(Me.txtChargeableIncome)
        Me.pnlData.Controls.Add(Me.txtAggregateLoss)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.txtForfeited)
        Me.pnlData.Controls.Add(Me.txtHistAdj)
        Me.pnlData.Controls.Add(Me.txtBF)
        Me.pnlData.Location = New System.Drawing.Point(5, 133)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(578, 229)
        Me.pnlData.TabIndex = 9
        '
        'lblBalCF
        '
        Me.lblBalCF.AutoSize = True
        Me.lblBalCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalCF.Location = New System.Drawing.Point(34, 189)
        Me.lblBalCF.Name = "lblBalCF"
        Me.lblBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalCF.TabIndex = 13
        Me.lblBalCF.Text = "Balance C/F"
        '
        'lblChargeableIncome
        '
        Me.lblChargeableIncome.AutoSize = True
        Me.lblChargeableIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblChargeableIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblChargeableIncome.Location = New System.Drawing.Point(34, 164)
        Me.lblChargeableIncome.Name = "lblChargeableIncome"
        Me.lblChargeableIncome.Size = New System.Drawing.Size(113, 15)
        Me.lblChargeableIncome.TabIndex = 11
        Me.lblChargeableIncome.Text = "Chargeable Losses"
        '
        'lblAggregateLoss
        '
        Me.lblAggregateLoss.AutoSize = True
        Me.lblAggregateLoss.BackColor = System.Drawing.Color.Transparent
        Me.lblAggregateLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAggregateLoss.Location = New System.Drawing.Point(34, 139)
        Me.lblAggregateLoss.Name = "lblAggregateLoss"
        Me.lblAggregateLoss.Size = New System.Drawing.Size(192, 15)
        Me.lblAggregateLoss.TabIndex = 9
        Me.lblAggregateLoss.Text = "Net Statutory Losses (Section K-2)"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(34, 85)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Text = "Total"
        '
        'lblForfited
        '
        Me.lblForfited.AutoSize = True
        Me.lblForfited.BackColor = System.Drawing.Color.Transparent
        Me.lblForfited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblForfited.Location = New System.Drawing.Point(34, 61)
        Me.lblForfited.Name = "lblForfited"
        Me.lblForfited.Size = New System.Drawing.Size(182, 15)
        Me.lblForfited.TabIndex = 5
        Me.lblForfited.Text = "Less: Business Losses Forfeited"
        '
        'lblBF
        '
        Me.lblBF.AutoSize = True
        Me.lblBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBF.Location = New System.Drawing.Point(34, 36)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(73, 15)
        Me.lblBF.TabIndex = 3
        Me.lblBF.Text = "Balance B/F"
        '
        'lblHistAdj
        '
        Me.lblHistAdj.AutoSize = True
        Me.lblHistAdj.BackColor = System.Drawing.Color.Transparent
        Me.lblHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblHistAdj.Location = New System.Drawing.Point(34, 12)
        Me.lblHistAdj.Name = "lblHistAdj"
        Me.lblHistAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblHistAdj.TabIndex = 1
        Me.lblHistAdj.Text = "Historical Adjustment"
        '
        'txtBalCF
        '
        Me.txtBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBalCF.DataType = CType(0, Short)
        Me.txtBalCF.DecimalPoint = CType(0, Byte)
        Me.txtBalCF.Enabled = False
        Me.txtBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalCF.Location = New System.Drawing.Point(411, 186)
        Me.txtBalCF.Name = "txtBalCF"
        Me.txtBalCF.ReadOnly = True
        Me.txtBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtBalCF.TabIndex = 14
        Me.txtBalCF.Text = "0"
        Me.txtBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtChargeableIncome
        '
        Me.txtChargeableIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtChargeableIncome.DataType = CType(0, Short)
        Me.txtChargeableIncome.DecimalPoint = CType(0, Byte)
        Me.txtChargeableIncome.Enabled = False
        Me.txtChargeableIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChargeableIncome.Location = New System.Drawing.Point(411, 161)
        Me.txtChargeableIncome.Name = "txtChargeableIncome"
        Me.txtChargeableIncome.ReadOnly = True
        Me.txtChargeableIncome.Size = New System.Drawing.Size(100, 21)
        Me.txtChargeableIncome.TabIndex = 12
        Me.txtChargeableIncome.Text = "0"
        Me.txtChargeableIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAggregateLoss
        '
        Me.txtAggregateLoss.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAggregateLoss.DataType = CType(0, Short)
        Me.txtAggregateLoss.DecimalPoint = CType(0, Byte)
        Me.txtAggregateLoss.Enabled = False
        Me.txtAggregateLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAggregateLoss.Location = New System.Drawing.Point(411, 136)
        Me.txtAggregateLoss.Name = "txtAggregateLoss"
        Me.txtAggregateLoss.ReadOnly = True
        Me.txtAggregateLoss.Size = New System.Drawing.Size(100, 21)
        Me.txtAggregateLoss.TabIndex = 10
        Me.txtAggregateLoss.Text = "0"
        Me.txtAggregateLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotal.DataType = CType(0, Short)
        Me.txtTotal.DecimalPoint = CType(0, Byte)
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(411, 83)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtTotal.TabIndex = 8
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtForfeited
        '
        Me.txtForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtForfeited.DataType = CType(0, Short)
        Me.txtForfeited.DecimalPoint = CType(0, Byte)
        Me.txtForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForfeited.Location = New System.Drawing.Point(411, 58)
        Me.txtForfeited.Name = "txtForfeited"
        Me.txtForfeited.Size = New System.Drawing.Size(100, 21)
        Me.txtForfeited.TabIndex = 6
        Me.txtForfeited.Text = "0"
        Me.txtForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHistAdj
        '
        Me.txtHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtHistAdj.DataType = CType(0, Short)
        Me.txtHistAdj.DecimalPoint = CType(0, Byte)
        Me.txtHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistAdj.Location = New System.Drawing.Point(411, 8)
        Me.txtHistAdj.Name = "txtHistAdj"
        Me.txtHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtHistAdj.TabIndex = 2
        Me.txtHistAdj.Text = "0"
        Me.txtHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBF
        '
        Me.txtBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBF.DataType = CType(0, Short)
        Me.txtBF.DecimalPoint = CType(0, Byte)
        Me.txtBF.Enabled = False
        Me.txtBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBF.Location = New System.Drawing.Point(411, 33)
        Me.txtBF.Name = "txtBF"
        Me.txtBF.ReadOnly = True
        Me.txtBF.Size = New System.Drawing.Size(100, 21)
        Me.txtBF.TabIndex = 4
        Me.txtBF.Text = "0"
        Me.txtBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_AR_BusinessLoss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 412)
        Me.Name = "Trx_AR_BusinessLoss"
        Me.Text = "Trx_AR_BusinessLoss"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblBalCF As System.Windows.Forms.Label
    Friend WithEvents lblChargeableIncome As System.Windows.Forms.Label
    Friend WithEvents lblAggregateLoss As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblForfited As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents lblHistAdj As System.Windows.Forms.Label
    Friend WithEvents txtBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtChargeableIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents txtAggregateLoss As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents txtForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents txtHistAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBF As DrateTix.FMerge_NumberBox
End Class
