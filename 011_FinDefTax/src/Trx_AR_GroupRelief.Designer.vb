<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_GroupRelief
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
        Me.txtSurrenderOrClaimCom = New DrateTix.FMerge_TextBox
        Me.lblSurrenderOrClaimCom = New System.Windows.Forms.Label
        Me.txtAmount = New DrateTix.FMerge_NumberBox
        Me.txtAdjIncome = New DrateTix.FMerge_NumberBox
        Me.lblAdjIncome = New System.Windows.Forms.Label
        Me.lblAmount = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboTypeGroupRelief = New DrateTix.FMerge_LookUp
        Me.lblTypeGroupRelief = New System.Windows.Forms.Label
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
        Me.bpnlTabPage.Controls.Add(Me.cboTypeGroupRelief)
        Me.bpnlTabPage.Controls.Add(Me.lblTypeGroupRelief)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 250)
        Me.bpnlTabPage.TabIndex = 10
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblTypeGroupRelief, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboTypeGroupRelief, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(815, 25)
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 282)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Payment/(Recovery) of Current Taxation"
        Me.dgvSummary.AddFormName = "Payment/(Recovery) of Current Taxation"
        Me.dgvSummary.DGVTitle = "Payment/(Recovery) of Current Taxation"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 250)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(270, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(523, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "______________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(260, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Group Relief"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.txtSurrenderOrClaimCom)
        Me.pnlData.Controls.Add(Me.lblSurrenderOrClaimCom)
        Me.pnlData.Controls.Add(Me.txtAmount)
        Me.pnlData.Controls.Add(Me.txtAdjIncome)
        Me.pnlData.Controls.Add(Me.lblAdjIncome)
        Me.pnlData.Controls.Add(Me.lblAmount)
        Me.pnlData.Location = New System.Drawing.Point(25, 133)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(748, 102)
        Me.pnlData.TabIndex = 9
        '
        'txtSurrenderOrClaimCom
        '
        Me.txtSurrenderOrClaimCom.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtSurrenderOrClaimCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSurrenderOrClaimCom.Location = New System.Drawing.Point(196, 30)
        Me.txtSurrenderOrClaimCom.MaxLength = 100
        Me.txtSurrenderOrClaimCom.Multiline = True
        Me.txtSurrenderOrClaimCom.Name = "txtSurrenderOrClaimCom"
        Me.txtSurrenderOrClaimCom.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSurrenderOrClaimCom.Size = New System.Drawing.Size(532, 56)
        Me.txtSurrenderOrClaimCom.TabIndex = 4
        Me.txtSurrenderOrClaimCom.Tag = ""
        '
        'lblSurrenderOrClaimCom
        '
        Me.lblSurrenderOrClaimCom.AutoSize = True
        Me.lblSurrenderOrClaimCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSurrenderOrClaimCom.Location = New System.Drawing.Point(47, 33)
        Me.lblSurrenderOrClaimCom.Name = "lblSurrenderOrClaimCom"
        Me.lblSurrenderOrClaimCom.Size = New System.Drawing.Size(57, 15)
        Me.lblSurrenderOrClaimCom.TabIndex = 3
        Me.lblSurrenderOrClaimCom.Text = "Surrendering / Claimant Company"
        '
        'txtAmount
        '
        Me.txtAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
        Me.txtAmount.DecimalPoint = 0
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(196, 5)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(150, 21)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.Text = "0"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAdjIncome
        '
        Me.txtAdjIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtAdjIncome.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
        Me.txtAdjIncome.DecimalPoint = 0
        Me.txtAdjIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdjIncome.Location = New System.Drawing.Point(196, 92)
        Me.txtAdjIncome.Name = "txtAdjIncome"
        Me.txtAdjIncome.Size = New System.Drawing.Size(150, 21)
        Me.txtAdjIncome.TabIndex = 6
        Me.txtAdjIncome.ReadOnly = True
        Me.txtAdjIncome.Enabled = False
        Me.txtAdjIncome.Text = "0"
        Me.txtAdjIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjIncome
        '
        Me.lblAdjIncome.AutoSize = True
        Me.lblAdjIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAdjIncome.Location = New System.Drawing.Point(47, 95)
        Me.lblAdjIncome.Name = "lblAdjIncome"
        Me.lblAdjIncome.Size = New System.Drawing.Size(147, 15)
        Me.lblAdjIncome.TabIndex = 5
        Me.lblAdjIncome.Text = "Adjusted Income/(Loss)"
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAmount.Location = New System.Drawing.Point(47, 8)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(147, 15)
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
        Me.lblBizSource.Location = New System.Drawing.Point(72, 111)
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
        'cboTypeGroupRelief
        '
        Me.cboTypeGroupRelief.AddFormDescription = Nothing
        Me.cboTypeGroupRelief.AddFormName = Nothing
        Me.cboTypeGroupRelief.AllowTextValidating = True
        Me.cboTypeGroupRelief.assemblyName = Nothing
        Me.cboTypeGroupRelief.BackColor = System.Drawing.Color.Transparent
        Me.cboTypeGroupRelief.ConnectionString = Nothing
        Me.cboTypeGroupRelief.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboTypeGroupRelief.DecimalPoint = 0
        Me.cboTypeGroupRelief.IncludeField = Nothing
        Me.cboTypeGroupRelief.IncludeID = False
        Me.cboTypeGroupRelief.Location = New System.Drawing.Point(221, 83)
        Me.cboTypeGroupRelief.LookupDataBinding = Nothing
        Me.cboTypeGroupRelief.MaxLength = Nothing
        Me.cboTypeGroupRelief.Name = "cboTypeGroupRelief"
        Me.cboTypeGroupRelief.OrderBy = Nothing
        Me.cboTypeGroupRelief.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboTypeGroupRelief.ReturnValue = Nothing
        Me.cboTypeGroupRelief.RowsPerPage = 0
        Me.cboTypeGroupRelief.SetQuerry = Nothing
        Me.cboTypeGroupRelief.Size = New System.Drawing.Size(232, 21)
        Me.cboTypeGroupRelief.StarRankingField = Nothing
        Me.cboTypeGroupRelief.TabIndex = 6
        Me.cboTypeGroupRelief.WhereClause = Nothing
        '
        'lblTypeGroupRelief
        '
        Me.lblTypeGroupRelief.AutoSize = True
        Me.lblTypeGroupRelief.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeGroupRelief.Location = New System.Drawing.Point(72, 87)
        Me.lblTypeGroupRelief.Name = "lblTypeGroupRelief"
        Me.lblTypeGroupRelief.Size = New System.Drawing.Size(96, 15)
        Me.lblTypeGroupRelief.TabIndex = 5
        Me.lblTypeGroupRelief.Text = "Type of Group Relief"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(72, 63)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_GroupRelief
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 282)
        Me.Name = "Trx_AR_GroupRelief"
        Me.Text = "Trx_AR_GroupRelief"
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
    Friend WithEvents txtSurrenderOrClaimCom As DrateTix.FMerge_TextBox
    Friend WithEvents lblSurrenderOrClaimCom As System.Windows.Forms.Label
    Friend WithEvents txtAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents txtAdjIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAdjIncome As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboTypeGroupRelief As DrateTix.FMerge_LookUp
    Friend WithEvents lblTypeGroupRelief As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
End Class
