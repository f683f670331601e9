<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_UnderOverProvCurrentTax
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
        Me.pnlData = New System.Windows.Forms.Panel
        Me.txtRemarks = New DrateTix.FMerge_TextBox
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.txtAmount = New DrateTix.FMerge_NumberBox
        Me.lblAmount = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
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
        Me.tabInfomation.Size = New System.Drawing.Size(829, 282)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 256)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 256)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 250)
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
        Me.tlbBsForm.Size = New System.Drawing.Size(815, 25)
        Me.tlbBsForm.TabIndex = 10
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 282)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Under/(Over) Provision of Current Taxation"
        Me.dgvSummary.AddFormName = "Under/(Over) Provision of Current Taxation"
        Me.dgvSummary.DGVTitle = "Under/(Over) Provision of Current Taxation"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 250)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(290, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(511, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "____________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(278, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Under/(Over) Provision of Current Taxation"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.txtRemarks)
        Me.pnlData.Controls.Add(Me.lblRemarks)
        Me.pnlData.Controls.Add(Me.txtAmount)
        Me.pnlData.Controls.Add(Me.lblAmount)
        Me.pnlData.Location = New System.Drawing.Point(25, 133)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(748, 102)
        Me.pnlData.TabIndex = 9
        '
        'txtRemarks
        '
        Me.txtRemarks.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(196, 30)
        Me.txtRemarks.MaxLength = 500
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(532, 56)
        Me.txtRemarks.TabIndex = 4
        Me.txtRemarks.Tag = ""
        '
        'lblRemarks
        '
        Me.lblRemarks.AutoSize = True
        Me.lblRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(72, 33)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(57, 15)
        Me.lblRemarks.TabIndex = 3
        Me.lblRemarks.Text = "Remarks"
        '
        'txtAmount
        '
        Me.txtAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAmount.DecimalPoint = 0
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(196, 5)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(150, 21)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.Text = "0"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAmount.Location = New System.Drawing.Point(72, 8)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(49, 15)
        Me.lblAmount.TabIndex = 1
        Me.lblAmount.Text = "Amount"
        '
        'cboBizSource
        '
        Me.cboBizSource.AddFormDescription = Nothing
        Me.cboBizSource.AddFormName = Nothing
        Me.cboBizSource.AllowTextValidating = True
        Me.cboBizSource.assemblyName = Nothing
        Me.cboBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboBizSource.ConnectionString = Nothing
        Me.cboBizSource.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboBizSource.DecimalPoint = 0
        Me.cboBizSource.Enabled = False
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(221, 107)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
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
        Me.lblBizSource.Location = New System.Drawing.Point(97, 111)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(221, 60)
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
        Me.cboPeriod.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(221, 83)
        Me.cboPeriod.LookupDataBinding = Nothing
        Me.cboPeriod.MaxLength = Nothing
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.OrderBy = Nothing
        Me.cboPeriod.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboPeriod.ReturnValue = Nothing
        Me.cboPeriod.RowsPerPage = 0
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
        Me.lblPeriod.Location = New System.Drawing.Point(97, 87)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(97, 63)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_UnderOverProvCurrentTax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 282)
        Me.Name = "Trx_AR_UnderOverProvCurrentTax"
        Me.Text = "Trx_AR_UnderOverProvCurrentTax"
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
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents txtAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Public WithEvents txtRemarks As DrateTix.FMerge_TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
End Class
