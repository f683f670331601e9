<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_TransferCA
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
        Me.lblRuleLine = New System.Windows.Forms.Label()
        Me.lblRule = New System.Windows.Forms.Label()
        Me.cboFromBizSource = New DrateTix.FMerge_LookUp()
        Me.lblFromBizSource = New System.Windows.Forms.Label()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.cboToBizSource = New DrateTix.FMerge_LookUp()
        Me.lblToBizSource = New System.Windows.Forms.Label()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.txtRemarks = New DrateTix.FMerge_TextBox()
        Me.lblRemarks = New System.Windows.Forms.Label()
        Me.txtAmount = New DrateTix.FMerge_NumberBox()
        Me.lblAmount = New System.Windows.Forms.Label()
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
        Me.tabInfomation.Size = New System.Drawing.Size(874, 362)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(846, 336)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(866, 336)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboToBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblToBizSource)
        Me.bpnlTabPage.Controls.Add(Me.cboFromBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblFromBizSource)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(860, 330)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(860, 25)
        Me.tlbBsForm.TabIndex = 12
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(874, 362)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Transfer of Capital Allowance"
        Me.dgvSummary.AddFormName = "Transfer of Capital Allowance"
        Me.dgvSummary.DGVTitle = "Transfer of Capital Allowance"
        Me.dgvSummary.Size = New System.Drawing.Size(840, 330)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(210, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(643, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "__________________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(194, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Transfer of Capital Allowance"
        '
        'cboFromBizSource
        '
        Me.cboFromBizSource.AddFormDescription = Nothing
        Me.cboFromBizSource.AddFormName = Nothing
        Me.cboFromBizSource.AllowTextValidating = True
        Me.cboFromBizSource.assemblyName = Nothing
        Me.cboFromBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboFromBizSource.ConnectionString = Nothing
        Me.cboFromBizSource.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboFromBizSource.DecimalPoint = 0
        Me.cboFromBizSource.IncludeField = Nothing
        Me.cboFromBizSource.IncludeID = False
        Me.cboFromBizSource.Location = New System.Drawing.Point(242, 112)
        Me.cboFromBizSource.LookupDataBinding = Nothing
        Me.cboFromBizSource.MaxLength = Nothing
        Me.cboFromBizSource.Name = "cboFromBizSource"
        Me.cboFromBizSource.OrderBy = Nothing
        Me.cboFromBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromBizSource.ReturnValue = Nothing
        Me.cboFromBizSource.RowsPerPage = 0
        Me.cboFromBizSource.SetQuerry = Nothing
        Me.cboFromBizSource.Size = New System.Drawing.Size(350, 21)
        Me.cboFromBizSource.StarRankingField = Nothing
        Me.cboFromBizSource.TabIndex = 8
        Me.cboFromBizSource.Tag = ""
        Me.cboFromBizSource.WhereClause = Nothing
        '
        'lblFromBizSource
        '
        Me.lblFromBizSource.AutoSize = True
        Me.lblFromBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblFromBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromBizSource.Location = New System.Drawing.Point(72, 115)
        Me.lblFromBizSource.Name = "lblFromBizSource"
        Me.lblFromBizSource.Size = New System.Drawing.Size(131, 15)
        Me.lblFromBizSource.TabIndex = 7
        Me.lblFromBizSource.Text = "From Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(242, 60)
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
        Me.cboPeriod.Location = New System.Drawing.Point(242, 85)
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
        Me.lblPeriod.Location = New System.Drawing.Point(72, 88)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(72, 62)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'cboToBizSource
        '
        Me.cboToBizSource.AddFormDescription = Nothing
        Me.cboToBizSource.AddFormName = Nothing
        Me.cboToBizSource.AllowTextValidating = True
        Me.cboToBizSource.assemblyName = Nothing
        Me.cboToBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboToBizSource.ConnectionString = Nothing
        Me.cboToBizSource.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboToBizSource.DecimalPoint = 0
        Me.cboToBizSource.IncludeField = Nothing
        Me.cboToBizSource.IncludeID = False
        Me.cboToBizSource.Location = New System.Drawing.Point(242, 139)
        Me.cboToBizSource.LookupDataBinding = Nothing
        Me.cboToBizSource.MaxLength = Nothing
        Me.cboToBizSource.Name = "cboToBizSource"
        Me.cboToBizSource.OrderBy = Nothing
        Me.cboToBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToBizSource.ReturnValue = Nothing
        Me.cboToBizSource.RowsPerPage = 0
        Me.cboToBizSource.SetQuerry = Nothing
        Me.cboToBizSource.Size = New System.Drawing.Size(350, 21)
        Me.cboToBizSource.StarRankingField = Nothing
        Me.cboToBizSource.TabIndex = 10
        Me.cboToBizSource.Tag = ""
        Me.cboToBizSource.WhereClause = Nothing
        '
        'lblToBizSource
        '
        Me.lblToBizSource.AutoSize = True
        Me.lblToBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblToBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToBizSource.Location = New System.Drawing.Point(72, 142)
        Me.lblToBizSource.Name = "lblToBizSource"
        Me.lblToBizSource.Size = New System.Drawing.Size(116, 15)
        Me.lblToBizSource.TabIndex = 9
        Me.lblToBizSource.Text = "To Business Source"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.txtRemarks)
        Me.pnlData.Controls.Add(Me.lblRemarks)
        Me.pnlData.Controls.Add(Me.txtAmount)
        Me.pnlData.Controls.Add(Me.lblAmount)
        Me.pnlData.Location = New System.Drawing.Point(18, 166)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(770, 125)
        Me.pnlData.TabIndex = 11
        '
        'txtRemarks
        '
        Me.txtRemarks.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(224, 39)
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
        Me.lblRemarks.Location = New System.Drawing.Point(54, 42)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(57, 15)
        Me.lblRemarks.TabIndex = 3
        Me.lblRemarks.Text = "Remarks"
        '
        'txtAmount
        '
        Me.txtAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAmount.DecimalPoint = 0
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(224, 12)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(130, 21)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.Text = "0"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAmount.Location = New System.Drawing.Point(54, 14)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(90, 15)
        Me.lblAmount.TabIndex = 3
        Me.lblAmount.Text = "% of Exempted"
        '
        'Trx_AR_TransferCA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 362)
        Me.Name = "Trx_AR_TransferCA"
        Me.Text = "Trx_AR_TransferCA"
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
    Friend WithEvents cboToBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblToBizSource As System.Windows.Forms.Label
    Friend WithEvents cboFromBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblFromBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents txtAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Public WithEvents txtRemarks As DrateTix.FMerge_TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
End Class
