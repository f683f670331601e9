<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_CurrentTax_LiabilitiesAsset_Open
    Inherits bsForm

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
        Me.lblUnderProvision = New System.Windows.Forms.Label
        Me.lblCurrentYrProvision = New System.Windows.Forms.Label
        Me.txtUnderProvision = New DrateTix.FMerge_NumberBox
        Me.txtCurrentYrProvision = New DrateTix.FMerge_NumberBox
        Me.lblBalCF = New System.Windows.Forms.Label
        Me.lblPaymentRecovery = New System.Windows.Forms.Label
        Me.lblTaxDeducted = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblBF = New System.Windows.Forms.Label
        Me.lblHistAdj = New System.Windows.Forms.Label
        Me.txtBalCF = New DrateTix.FMerge_NumberBox
        Me.txtPaymentRecovery = New DrateTix.FMerge_NumberBox
        Me.txtTaxDeducted = New DrateTix.FMerge_NumberBox
        Me.txtTotal = New DrateTix.FMerge_NumberBox
        Me.txtHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtBF = New DrateTix.FMerge_NumberBox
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
        Me.tabInfomation.Size = New System.Drawing.Size(829, 432)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 406)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 406)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 400)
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
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 432)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Current Taxation Liabilities/(Assets) - Opening Balance Adjustments"
        Me.dgvSummary.AddFormName = "Current Taxation Liabilities/(Assets) - Opening Balance Adjustments"
        Me.dgvSummary.DGVTitle = "Current Taxation Liabilities/(Assets) - Opening Balance Adjustments"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 400)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(450, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(355, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "__________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(440, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Current Taxation Liabilities/(Assets) - Opening Balance Adjustments"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblUnderProvision)
        Me.pnlData.Controls.Add(Me.lblCurrentYrProvision)
        Me.pnlData.Controls.Add(Me.txtUnderProvision)
        Me.pnlData.Controls.Add(Me.txtCurrentYrProvision)
        Me.pnlData.Controls.Add(Me.lblBalCF)
        Me.pnlData.Controls.Add(Me.lblPaymentRecovery)
        Me.pnlData.Controls.Add(Me.lblTaxDeducted)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblHistAdj)
        Me.pnlData.Controls.Add(Me.txtBalCF)
        Me.pnlData.Controls.Add(Me.txtPaymentRecovery)
        Me.pnlData.Controls.Add(Me.txtTaxDeducted)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.txtHistAdj)
        Me.pnlData.Controls.Add(Me.txtBF)
        Me.pnlData.Location = New System.Drawing.Point(34, 139)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(597, 242)
        Me.pnlData.TabIndex = 9
        '
        'lblUnderProvision
        '
        Me.lblUnderProvision.AutoSize = True
        Me.lblUnderProvision.BackColor = System.Drawing.Color.Transparent
        Me.lblUnderProvision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblUnderProvision.Location = New System.Drawing.Point(37, 123)
        Me.lblUnderProvision.Name = "lblUnderProvision"
        Me.lblUnderProvision.Size = New System.Drawing.Size(169, 15)
        Me.lblUnderProvision.TabIndex = 9
        Me.lblUnderProvision.Text = " Under/(Over) Provision of Tax"
        '
        'lblCurrentYrProvision
        '
        Me.lblCurrentYrProvision.AutoSize = True
        Me.lblCurrentYrProvision.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentYrProvision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCurrentYrProvision.Location = New System.Drawing.Point(37, 98)
        Me.lblCurrentYrProvision.Name = "lblCurrentYrProvision"
        Me.lblCurrentYrProvision.Size = New System.Drawing.Size(128, 15)
        Me.lblCurrentYrProvision.TabIndex = 7
        Me.lblCurrentYrProvision.Text = "Current Year Provision"
        '
        'txtUnderProvision
        '
        Me.txtUnderProvision.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtUnderProvision.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtUnderProvision.DecimalPoint = 0
        Me.txtUnderProvision.Enabled = False
        Me.txtUnderProvision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnderProvision.Location = New System.Drawing.Point(411, 120)
        Me.txtUnderProvision.Name = "txtUnderProvision"
        Me.txtUnderProvision.ReadOnly = True
        Me.txtUnderProvision.Size = New System.Drawing.Size(100, 21)
        Me.txtUnderProvision.TabIndex = 10
        Me.txtUnderProvision.Text = "0"
        Me.txtUnderProvision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentYrProvision
        '
        Me.txtCurrentYrProvision.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCurrentYrProvision.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentYrProvision.DecimalPoint = 0
        Me.txtCurrentYrProvision.Enabled = False
        Me.txtCurrentYrProvision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentYrProvision.Location = New System.Drawing.Point(411, 95)
        Me.txtCurrentYrProvision.Name = "txtCurrentYrProvision"
        Me.txtCurrentYrProvision.ReadOnly = True
        Me.txtCurrentYrProvision.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrentYrProvision.TabIndex = 8
        Me.txtCurrentYrProvision.Text = "0"
        Me.txtCurrentYrProvision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalCF
        '
        Me.lblBalCF.AutoSize = True
        Me.lblBalCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalCF.Location = New System.Drawing.Point(37, 210)
        Me.lblBalCF.Name = "lblBalCF"
        Me.lblBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalCF.TabIndex = 15
        Me.lblBalCF.Text = "Balance C/F"
        '
        'lblPaymentRecovery
        '
        Me.lblPaymentRecovery.AutoSize = True
        Me.lblPaymentRecovery.BackColor = System.Drawing.Color.Transparent
        Me.lblPaymentRecovery.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPaymentRecovery.Location = New System.Drawing.Point(37, 174)
        Me.lblPaymentRecovery.Name = "lblPaymentRecovery"
        Me.lblPaymentRecovery.Size = New System.Drawing.Size(152, 15)
        Me.lblPaymentRecovery.TabIndex = 13
        Me.lblPaymentRecovery.Text = "(Payment)/Recovery of Tax"
        '
        'lblTaxDeducted
        '
        Me.lblTaxDeducted.AutoSize = True
        Me.lblTaxDeducted.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxDeducted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTaxDeducted.Location = New System.Drawing.Point(37, 149)
        Me.lblTaxDeducted.Name = "lblTaxDeducted"
        Me.lblTaxDeducted.Size = New System.Drawing.Size(138, 15)
        Me.lblTaxDeducted.TabIndex = 11
        Me.lblTaxDeducted.Text = "Tax Deducted At Source"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(37, 61)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTotal.TabIndex = 5
        Me.lblTotal.Text = "Total"
        '
        'lblBF
        '
        Me.lblBF.AutoSize = True
        Me.lblBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBF.Location = New System.Drawing.Point(37, 36)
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
        Me.lblHistAdj.Location = New System.Drawing.Point(37, 11)
        Me.lblHistAdj.Name = "lblHistAdj"
        Me.lblHistAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblHistAdj.TabIndex = 1
        Me.lblHistAdj.Text = "Historical Adjustment"
        '
        'txtBalCF
        '
        Me.txtBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalCF.DecimalPoint = 0
        Me.txtBalCF.Enabled = False
        Me.txtBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalCF.Location = New System.Drawing.Point(411, 207)
        Me.txtBalCF.Name = "txtBalCF"
        Me.txtBalCF.ReadOnly = True
        Me.txtBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtBalCF.TabIndex = 16
        Me.txtBalCF.Text = "0"
        Me.txtBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPaymentRecovery
        '
        Me.txtPaymentRecovery.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPaymentRecovery.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPaymentRecovery.DecimalPoint = 0
        Me.txtPaymentRecovery.Enabled = False
        Me.txtPaymentRecovery.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPaymentRecovery.Location = New System.Drawing.Point(411, 170)
        Me.txtPaymentRecovery.Name = "txtPaymentRecovery"
        Me.txtPaymentRecovery.ReadOnly = True
        Me.txtPaymentRecovery.Size = New System.Drawing.Size(100, 21)
        Me.txtPaymentRecovery.TabIndex = 14
        Me.txtPaymentRecovery.Text = "0"
        Me.txtPaymentRecovery.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTaxDeducted
        '
        Me.txtTaxDeducted.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTaxDeducted.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTaxDeducted.DecimalPoint = 0
        Me.txtTaxDeducted.Enabled = False
        Me.txtTaxDeducted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxDeducted.Location = New System.Drawing.Point(411, 145)
        Me.txtTaxDeducted.Name = "txtTaxDeducted"
        Me.txtTaxDeducted.ReadOnly = True
        Me.txtTaxDeducted.Size = New System.Drawing.Size(100, 21)
        Me.txtTaxDeducted.TabIndex = 12
        Me.txtTaxDeducted.Text = "0"
        Me.txtTaxDeducted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal.DecimalPoint = 0
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(411, 58)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtTotal.TabIndex = 6
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHistAdj
        '
        Me.txtHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHistAdj.DecimalPoint = 0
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
        Me.txtBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBF.DecimalPoint = 0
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
        Me.cboBizSource.Location = New System.Drawing.Point(195, 109)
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
        Me.lblBizSource.Location = New System.Drawing.Point(71, 113)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(195, 62)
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
        Me.cboPeriod.Location = New System.Drawing.Point(195, 85)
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
        Me.lblPeriod.Location = New System.Drawing.Point(71, 89)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(71, 65)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_CurrentTax_LiabilitiesAsset_Open
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 432)
        Me.Name = "Trx_AR_CurrentTax_LiabilitiesAsset_Open"
        Me.Text = "Trx_AR_CurrentTax_LiabilitiesAsset_Open"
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
    Friend WithEvents lblBalCF As System.Windows.Forms.Label
    Friend WithEvents lblPaymentRecovery As System.Windows.Forms.Label
    Friend WithEvents lblTaxDeducted As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents lblHistAdj As System.Windows.Forms.Label
    Friend WithEvents txtBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtPaymentRecovery As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTaxDeducted As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents txtHistAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBF As DrateTix.FMerge_NumberBox
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents lblUnderProvision As System.Windows.Forms.Label
    Friend WithEvents lblCurrentYrProvision As System.Windows.Forms.Label
    Friend WithEvents txtUnderProvision As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentYrProvision As DrateTix.FMerge_NumberBox
End Class
