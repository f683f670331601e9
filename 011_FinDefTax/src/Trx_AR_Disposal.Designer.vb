Partial Class Trx_AR_Disposal
    Inherits FinDefTax.bsForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.chkFilterOption = New System.Windows.Forms.CheckBox
        Me.cboAssetItem = New DrateTix.FMerge_LookUp
        Me.cboSubCat = New DrateTix.FMerge_LookUp
        Me.cboMainCat = New DrateTix.FMerge_LookUp
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.lblItem = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.txtTypeFinance = New DrateTix.FMerge_TextBox
        Me.lblTypeFinance = New System.Windows.Forms.Label
        Me.txtDatePurchase = New DrateTix.FMerge_TextBox
        Me.lblDatePurchase = New System.Windows.Forms.Label
        Me.chkClawback = New System.Windows.Forms.CheckBox
        Me.pnlData = New System.Windows.Forms.Panel
        Me.btnInsertDisposalProceed = New System.Windows.Forms.Button
        Me.btnRetrieveAll = New System.Windows.Forms.Button
        Me.btnNonQualiADUpdate = New System.Windows.Forms.Button
        Me.pnlFinanceLease = New System.Windows.Forms.Panel
        Me.txtFLCALessNetCarry = New DrateTix.FMerge_NumberBox
        Me.txtFLCreditor = New DrateTix.FMerge_NumberBox
        Me.lblFLCALessNetCarry = New System.Windows.Forms.Label
        Me.lblFLCreditor = New System.Windows.Forms.Label
        Me.btnNonQualiCostUpdate = New System.Windows.Forms.Button
        Me.btnQualiADUpdate = New System.Windows.Forms.Button
        Me.btnQualiCostUpdate = New System.Windows.Forms.Button
        Me.lblADTotal = New System.Windows.Forms.Label
        Me.pnlOwn = New System.Windows.Forms.Panel
        Me.btnQualiTWDVUpdate = New System.Windows.Forms.Button
        Me.txtBABC = New DrateTix.FMerge_NumberBox
        Me.txtCapitalAllowanceClaimed = New DrateTix.FMerge_NumberBox
        Me.txtNotionalAllowance = New DrateTix.FMerge_NumberBox
        Me.txtTWDV = New DrateTix.FMerge_NumberBox
        Me.lblBABC = New System.Windows.Forms.Label
        Me.lblCapitalAllowanceClaimed = New System.Windows.Forms.Label
        Me.lblNotionalAllowance = New System.Windows.Forms.Label
        Me.lblTWDV = New System.Windows.Forms.Label
        Me.txtGainLossDispTotal = New DrateTix.FMerge_NumberBox
        Me.txtGainLossDispNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblGainLossDisposal = New System.Windows.Forms.Label
        Me.txtGainLossDispQualifying = New DrateTix.FMerge_NumberBox
        Me.txtNetCarryAmountTotal = New DrateTix.FMerge_NumberBox
        Me.txtNetCarryAmountNonQualifying = New DrateTix.FMerge_NumberBox
        Me.txtADTotal = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifying = New DrateTix.FMerge_NumberBox
        Me.txtCostTotal = New DrateTix.FMerge_NumberBox
        Me.txtDisposalProceedTotal = New DrateTix.FMerge_NumberBox
        Me.lblQualifying = New System.Windows.Forms.Label
        Me.lblNonQualifying = New System.Windows.Forms.Label
        Me.txtDisposalProceedQualifying = New DrateTix.FMerge_NumberBox
        Me.lblNetCarryAmount = New System.Windows.Forms.Label
        Me.txtDisposalProceedNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblAD = New System.Windows.Forms.Label
        Me.txtCostQualifying = New DrateTix.FMerge_NumberBox
        Me.lblCost = New System.Windows.Forms.Label
        Me.txtCostNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblDisposalProceed = New System.Windows.Forms.Label
        Me.txtADQualifying = New DrateTix.FMerge_NumberBox
        Me.txtNetCarryAmountQualifying = New DrateTix.FMerge_NumberBox
        Me.txtRemarks = New DrateTix.FMerge_TextBox
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.cboCAItem = New DrateTix.FMerge_LookUp
        Me.lblCAItem = New System.Windows.Forms.Label
        Me.chkClassDisposalItem = New System.Windows.Forms.CheckBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.pnlFinanceLease.SuspendLayout()
        Me.pnlOwn.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(814, 561)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(806, 535)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(806, 535)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.chkClassDisposalItem)
        Me.bpnlTabPage.Controls.Add(Me.cboCAItem)
        Me.bpnlTabPage.Controls.Add(Me.lblCAItem)
        Me.bpnlTabPage.Controls.Add(Me.txtRemarks)
        Me.bpnlTabPage.Controls.Add(Me.lblRemarks)
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.chkClawback)
        Me.bpnlTabPage.Controls.Add(Me.txtDatePurchase)
        Me.bpnlTabPage.Controls.Add(Me.lblDatePurchase)
        Me.bpnlTabPage.Controls.Add(Me.txtTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.lblTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.chkFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetItem)
        Me.bpnlTabPage.Controls.Add(Me.cboSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetType)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblItem)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCat)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(800, 529)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDatePurchase, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDatePurchase, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkClawback, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRemarks, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtRemarks, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkClassDisposalItem, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(800, 25)
        Me.tlbBsForm.TabIndex = 27
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(814, 561)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "AR Disposal"
        Me.dgvSummary.AddFormName = "AR Disposal"
        Me.dgvSummary.DGVTitle = "AR Disposal"
        Me.dgvSummary.Size = New System.Drawing.Size(800, 529)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(93, 29)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(697, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "___________________________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 29)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(85, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "AR Disposal"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(154, 50)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(419, 146)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 19
        Me.chkFilterOption.Text = "Enable direct selection of Asset Item"
        Me.chkFilterOption.UseVisualStyleBackColor = True
        '
        'cboAssetItem
        '
        Me.cboAssetItem.AddFormDescription = Nothing
        Me.cboAssetItem.AddFormName = Nothing
        Me.cboAssetItem.AllowTextValidating = True
        Me.cboAssetItem.assemblyName = Nothing
        Me.cboAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetItem.ConnectionString = Nothing
        Me.cboAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetItem.DecimalPoint = 0
        Me.cboAssetItem.Enabled = False
        Me.cboAssetItem.IncludeField = Nothing
        Me.cboAssetItem.IncludeID = False
        Me.cboAssetItem.Location = New System.Drawing.Point(154, 145)
        Me.cboAssetItem.LookupDataBinding = Nothing
        Me.cboAssetItem.MaxLength = Nothing
        Me.cboAssetItem.Name = "cboAssetItem"
        Me.cboAssetItem.OrderBy = Nothing
        Me.cboAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboAssetItem.ReturnValue = Nothing
        Me.cboAssetItem.RowsPerPage = 0
        Me.cboAssetItem.SetQuerry = Nothing
        Me.cboAssetItem.Size = New System.Drawing.Size(232, 21)
        Me.cboAssetItem.StarRankingField = Nothing
        Me.cboAssetItem.TabIndex = 18
        Me.cboAssetItem.WhereClause = Nothing
        '
        'cboSubCat
        '
        Me.cboSubCat.AddFormDescription = Nothing
        Me.cboSubCat.AddFormName = Nothing
        Me.cboSubCat.AllowTextValidating = True
        Me.cboSubCat.assemblyName = Nothing
        Me.cboSubCat.BackColor = System.Drawing.Color.Transparent
        Me.cboSubCat.ConnectionString = Nothing
        Me.cboSubCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboSubCat.DecimalPoint = 0
        Me.cboSubCat.Enabled = False
        Me.cboSubCat.IncludeField = Nothing
        Me.cboSubCat.IncludeID = False
        Me.cboSubCat.Location = New System.Drawing.Point(154, 121)
        Me.cboSubCat.LookupDataBinding = Nothing
        Me.cboSubCat.MaxLength = Nothing
        Me.cboSubCat.Name = "cboSubCat"
        Me.cboSubCat.OrderBy = Nothing
        Me.cboSubCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboSubCat.ReturnValue = Nothing
        Me.cboSubCat.RowsPerPage = 0
        Me.cboSubCat.SetQuerry = Nothing
        Me.cboSubCat.Size = New System.Drawing.Size(232, 21)
        Me.cboSubCat.StarRankingField = Nothing
        Me.cboSubCat.TabIndex = 16
        Me.cboSubCat.WhereClause = Nothing
        '
        'cboMainCat
        '
        Me.cboMainCat.AddFormDescription = Nothing
        Me.cboMainCat.AddFormName = Nothing
        Me.cboMainCat.AllowTextValidating = True
        Me.cboMainCat.assemblyName = Nothing
        Me.cboMainCat.BackColor = System.Drawing.Color.Transparent
        Me.cboMainCat.ConnectionString = Nothing
        Me.cboMainCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboMainCat.DecimalPoint = 0
        Me.cboMainCat.Enabled = False
        Me.cboMainCat.IncludeField = Nothing
        Me.cboMainCat.IncludeID = False
        Me.cboMainCat.Location = New System.Drawing.Point(154, 97)
        Me.cboMainCat.LookupDataBinding = Nothing
        Me.cboMainCat.MaxLength = Nothing
        Me.cboMainCat.Name = "cboMainCat"
        Me.cboMainCat.OrderBy = Nothing
        Me.cboMainCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboMainCat.ReturnValue = Nothing
        Me.cboMainCat.RowsPerPage = 0
        Me.cboMainCat.SetQuerry = Nothing
        Me.cboMainCat.Size = New System.Drawing.Size(232, 21)
        Me.cboMainCat.StarRankingField = Nothing
        Me.cboMainCat.TabIndex = 12
        Me.cboMainCat.WhereClause = Nothing
        '
        'cboAssetType
        '
        Me.cboAssetType.AddFormDescription = Nothing
        Me.cboAssetType.AddFormName = Nothing
        Me.cboAssetType.AllowTextValidating = True
        Me.cboAssetType.assemblyName = Nothing
        Me.cboAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetType.ConnectionString = Nothing
        Me.cboAssetType.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetType.DecimalPoint = 0
        Me.cboAssetType.IncludeField = Nothing
        Me.cboAssetType.IncludeID = False
        Me.cboAssetType.Location = New System.Drawing.Point(154, 73)
        Me.cboAssetType.LookupDataBinding = Nothing
        Me.cboAssetType.MaxLength = Nothing
        Me.cboAssetType.Name = "cboAssetType"
        Me.cboAssetType.OrderBy = Nothing
        Me.cboAssetType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboAssetType.ReturnValue = Nothing
        Me.cboAssetType.RowsPerPage = 0
        Me.cboAssetType.SetQuerry = Nothing
        Me.cboAssetType.Size = New System.Drawing.Size(232, 21)
        Me.cboAssetType.StarRankingField = Nothing
        Me.cboAssetType.TabIndex = 8
        Me.cboAssetType.WhereClause = Nothing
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
        Me.cboPeriod.Location = New System.Drawing.Point(529, 49)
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
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(18, 124)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 15
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(18, 76)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(18, 148)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 17
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(18, 101)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 11
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(416, 53)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(18, 53)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'txtTypeFinance
        '
        Me.txtTypeFinance.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtTypeFinance.Enabled = False
        Me.txtTypeFinance.Location = New System.Drawing.Point(529, 73)
        Me.txtTypeFinance.Name = "txtTypeFinance"
        Me.txtTypeFinance.ReadOnly = True
        Me.txtTypeFinance.Size = New System.Drawing.Size(232, 20)
        Me.txtTypeFinance.TabIndex = 10
        '
        'lblTypeFinance
        '
        Me.lblTypeFinance.AutoSize = True
        Me.lblTypeFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeFinance.Location = New System.Drawing.Point(416, 76)
        Me.lblTypeFinance.Name = "lblTypeFinance"
        Me.lblTypeFinance.Size = New System.Drawing.Size(103, 15)
        Me.lblTypeFinance.TabIndex = 9
        Me.lblTypeFinance.Text = "Type of Financing"
        '
        'txtDatePurchase
        '
        Me.txtDatePurchase.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDatePurchase.Enabled = False
        Me.txtDatePurchase.Location = New System.Drawing.Point(529, 97)
        Me.txtDatePurchase.Name = "txtDatePurchase"
        Me.txtDatePurchase.ReadOnly = True
        Me.txtDatePurchase.Size = New System.Drawing.Size(232, 20)
        Me.txtDatePurchase.TabIndex = 14
        '
        'lblDatePurchase
        '
        Me.lblDatePurchase.AutoSize = True
        Me.lblDatePurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDatePurchase.Location = New System.Drawing.Point(416, 101)
        Me.lblDatePurchase.Name = "lblDatePurchase"
        Me.lblDatePurchase.Size = New System.Drawing.Size(101, 15)
        Me.lblDatePurchase.TabIndex = 13
        Me.lblDatePurchase.Text = "Date of Purchase"
        '
        'chkClawback
        '
        Me.chkClawback.AutoSize = True
        Me.chkClawback.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClawback.Location = New System.Drawing.Point(419, 171)
        Me.chkClawback.Name = "chkClawback"
        Me.chkClawback.Size = New System.Drawing.Size(79, 19)
        Me.chkClawback.TabIndex = 22
        Me.chkClawback.Text = "Clawback"
        Me.chkClawback.UseVisualStyleBackColor = True
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.btnInsertDisposalProceed)
        Me.pnlData.Controls.Add(Me.btnRetrieveAll)
        Me.pnlData.Controls.Add(Me.btnNonQualiADUpdate)
        Me.pnlData.Controls.Add(Me.pnlFinanceLease)
        Me.pnlData.Controls.Add(Me.btnNonQualiCostUpdate)
        Me.pnlData.Controls.Add(Me.btnQualiADUpdate)
        Me.pnlData.Controls.Add(Me.btnQualiCostUpdate)
        Me.pnlData.Controls.Add(Me.lblADTotal)
        Me.pnlData.Controls.Add(Me.pnlOwn)
        Me.pnlData.Controls.Add(Me.txtGainLossDispTotal)
        Me.pnlData.Controls.Add(Me.txtGainLossDispNonQualifying)
        Me.pnlData.Controls.Add(Me.lblGainLossDisposal)
        Me.pnlData.Controls.Add(Me.txtGainLossDispQualifying)
        Me.pnlData.Controls.Add(Me.txtNetCarryAmountTotal)
        Me.pnlData.Controls.Add(Me.txtNetCarryAmountNonQualifying)
        Me.pnlData.Controls.Add(Me.txtADTotal)
        Me.pnlData.Controls.Add(Me.txtADNonQualifying)
        Me.pnlData.Controls.Add(Me.txtCostTotal)
        Me.pnlData.Controls.Add(Me.txtDisposalProceedTotal)
        Me.pnlData.Controls.Add(Me.lblQualifying)
        Me.pnlData.Controls.Add(Me.lblNonQualifying)
        Me.pnlData.Controls.Add(Me.txtDisposalProceedQualifying)
        Me.pnlData.Controls.Add(Me.lblNetCarryAmount)
        Me.pnlData.Controls.Add(Me.txtDisposalProceedNonQualifying)
        Me.pnlData.Controls.Add(Me.lblAD)
        Me.pnlData.Controls.Add(Me.txtCostQualifying)
        Me.pnlData.Controls.Add(Me.lblCost)
        Me.pnlData.Controls.Add(Me.txtCostNonQualifying)
        Me.pnlData.Controls.Add(Me.lblDisposalProceed)
        Me.pnlData.Controls.Add(Me.txtADQualifying)
        Me.pnlData.Controls.Add(Me.txtNetCarryAmountQualifying)
        Me.pnlData.Location = New System.Drawing.Point(11, 194)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(782, 284)
        Me.pnlData.TabIndex = 24
        '
        'btnInsertDisposalProceed
        '
        Me.btnInsertDisposalProceed.Location = New System.Drawing.Point(724, 32)
        Me.btnInsertDisposalProceed.Name = "btnInsertDisposalProceed"
        Me.btnInsertDisposalProceed.Size = New System.Drawing.Size(55, 23)
        Me.btnInsertDisposalProceed.TabIndex = 9
        Me.btnInsertDisposalProceed.Text = "Insert"
        Me.btnInsertDisposalProceed.UseVisualStyleBackColor = True
        '
        'btnRetrieveAll
        '
        Me.btnRetrieveAll.Location = New System.Drawing.Point(44, 6)
        Me.btnRetrieveAll.Name = "btnRetrieveAll"
        Me.btnRetrieveAll.Size = New System.Drawing.Size(80, 23)
        Me.btnRetrieveAll.TabIndex = 1
        Me.btnRetrieveAll.Text = "Retrieve All"
        Me.btnRetrieveAll.UseVisualStyleBackColor = True
        '
        'btnNonQualiADUpdate
        '
        Me.btnNonQualiADUpdate.Location = New System.Drawing.Point(546, 85)
        Me.btnNonQualiADUpdate.Name = "btnNonQualiADUpdate"
        Me.btnNonQualiADUpdate.Size = New System.Drawing.Size(55, 23)
        Me.btnNonQualiADUpdate.TabIndex = 20
        Me.btnNonQualiADUpdate.Text = "Update"
        Me.btnNonQualiADUpdate.UseVisualStyleBackColor = True
        '
        'pnlFinanceLease
        '
        Me.pnlFinanceLease.Controls.Add(Me.txtFLCALessNetCarry)
        Me.pnlFinanceLease.Controls.Add(Me.txtFLCreditor)
        Me.pnlFinanceLease.Controls.Add(Me.lblFLCALessNetCarry)
        Me.pnlFinanceLease.Controls.Add(Me.lblFLCreditor)
        Me.pnlFinanceLease.Location = New System.Drawing.Point(12, 167)
        Me.pnlFinanceLease.Name = "pnlFinanceLease"
        Me.pnlFinanceLease.Size = New System.Drawing.Size(738, 69)
        Me.pnlFinanceLease.TabIndex = 30
        '
        'txtFLCALessNetCarry
        '
        Me.txtFLCALessNetCarry.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtFLCALessNetCarry.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtFLCALessNetCarry.DecimalPoint = 0
        Me.txtFLCALessNetCarry.Enabled = False
        Me.txtFLCALessNetCarry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFLCALessNetCarry.Location = New System.Drawing.Point(255, 32)
        Me.txtFLCALessNetCarry.Name = "txtFLCALessNetCarry"
        Me.txtFLCALessNetCarry.ReadOnly = True
        Me.txtFLCALessNetCarry.Size = New System.Drawing.Size(100, 21)
        Me.txtFLCALessNetCarry.TabIndex = 4
        Me.txtFLCALessNetCarry.Text = "0"
        Me.txtFLCALessNetCarry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFLCreditor
        '
        Me.txtFLCreditor.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtFLCreditor.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtFLCreditor.DecimalPoint = 0
        Me.txtFLCreditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFLCreditor.Location = New System.Drawing.Point(255, 6)
        Me.txtFLCreditor.Name = "txtFLCreditor"
        Me.txtFLCreditor.Size = New System.Drawing.Size(100, 21)
        Me.txtFLCreditor.TabIndex = 2
        Me.txtFLCreditor.Text = "0"
        Me.txtFLCreditor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFLCALessNetCarry
        '
        Me.lblFLCALessNetCarry.AutoSize = True
        Me.lblFLCALessNetCarry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFLCALessNetCarry.Location = New System.Drawing.Point(19, 36)
        Me.lblFLCALessNetCarry.Name = "lblFLCALessNetCarry"
        Me.lblFLCALessNetCarry.Size = New System.Drawing.Size(236, 15)
        Me.lblFLCALessNetCarry.TabIndex = 3
        Me.lblFLCALessNetCarry.Text = "Finance Lease Crs Less Net Carry Amount"
        '
        'lblFLCreditor
        '
        Me.lblFLCreditor.AutoSize = True
        Me.lblFLCreditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFLCreditor.Location = New System.Drawing.Point(20, 9)
        Me.lblFLCreditor.Name = "lblFLCreditor"
        Me.lblFLCreditor.Size = New System.Drawing.Size(210, 15)
        Me.lblFLCreditor.TabIndex = 1
        Me.lblFLCreditor.Text = "Finance Lease Crs (Principle Portion)"
        '
        'btnNonQualiCostUpdate
        '
        Me.btnNonQualiCostUpdate.Location = New System.Drawing.Point(546, 58)
        Me.btnNonQualiCostUpdate.Name = "btnNonQualiCostUpdate"
        Me.btnNonQualiCostUpdate.Size = New System.Drawing.Size(55, 23)
        Me.btnNonQualiCostUpdate.TabIndex = 14
        Me.btnNonQualiCostUpdate.Text = "Update"
        Me.btnNonQualiCostUpdate.UseVisualStyleBackColor = True
        '
        'btnQualiADUpdate
        '
        Me.btnQualiADUpdate.Location = New System.Drawing.Point(373, 85)
        Me.btnQualiADUpdate.Name = "btnQualiADUpdate"
        Me.btnQualiADUpdate.Size = New System.Drawing.Size(55, 23)
        Me.btnQualiADUpdate.TabIndex = 18
        Me.btnQualiADUpdate.Text = "Update"
        Me.btnQualiADUpdate.UseVisualStyleBackColor = True
        '
        'btnQualiCostUpdate
        '
        Me.btnQualiCostUpdate.Location = New System.Drawing.Point(372, 58)
        Me.btnQualiCostUpdate.Name = "btnQualiCostUpdate"
        Me.btnQualiCostUpdate.Size = New System.Drawing.Size(55, 23)
        Me.btnQualiCostUpdate.TabIndex = 12
        Me.btnQualiCostUpdate.Text = "Update"
        Me.btnQualiCostUpdate.UseVisualStyleBackColor = True
        '
        'lblADTotal
        '
        Me.lblADTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblADTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblADTotal.Location = New System.Drawing.Point(602, 6)
        Me.lblADTotal.Name = "lblADTotal"
        Me.lblADTotal.Size = New System.Drawing.Size(130, 23)
        Me.lblADTotal.TabIndex = 4
        Me.lblADTotal.Text = "Total"
        Me.lblADTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOwn
        '
        Me.pnlOwn.Controls.Add(Me.btnQualiTWDVUpdate)
        Me.pnlOwn.Controls.Add(Me.txtBABC)
        Me.pnlOwn.Controls.Add(Me.txtCapitalAllowanceClaimed)
        Me.pnlOwn.Controls.Add(Me.txtNotionalAllowance)
        Me.pnlOwn.Controls.Add(Me.txtTWDV)
        Me.pnlOwn.Controls.Add(Me.lblBABC)
        Me.pnlOwn.Controls.Add(Me.lblCapitalAllowanceClaimed)
        Me.pnlOwn.Controls.Add(Me.lblNotionalAllowance)
        Me.pnlOwn.Controls.Add(Me.lblTWDV)
        Me.pnlOwn.Location = New System.Drawing.Point(12, 167)
        Me.pnlOwn.Name = "pnlOwn"
        Me.pnlOwn.Size = New System.Drawing.Size(738, 111)
        Me.pnlOwn.TabIndex = 30
        '
        'btnQualiTWDVUpdate
        '
        Me.btnQualiTWDVUpdate.Location = New System.Drawing.Point(360, 5)
        Me.btnQualiTWDVUpdate.Name = "btnQualiTWDVUpdate"
        Me.btnQualiTWDVUpdate.Size = New System.Drawing.Size(55, 23)
        Me.btnQualiTWDVUpdate.TabIndex = 3
        Me.btnQualiTWDVUpdate.Text = "Update"
        Me.btnQualiTWDVUpdate.UseVisualStyleBackColor = True
        '
        'txtBABC
        '
        Me.txtBABC.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBABC.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBABC.DecimalPoint = 0
        Me.txtBABC.Enabled = False
        Me.txtBABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBABC.Location = New System.Drawing.Point(255, 84)
        Me.txtBABC.Name = "txtBABC"
        Me.txtBABC.ReadOnly = True
        Me.txtBABC.Size = New System.Drawing.Size(100, 21)
        Me.txtBABC.TabIndex = 9
        Me.txtBABC.Text = "0"
        Me.txtBABC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCapitalAllowanceClaimed
        '
        Me.txtCapitalAllowanceClaimed.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCapitalAllowanceClaimed.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCapitalAllowanceClaimed.DecimalPoint = 0
        Me.txtCapitalAllowanceClaimed.Enabled = False
        Me.txtCapitalAllowanceClaimed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapitalAllowanceClaimed.Location = New System.Drawing.Point(255, 58)
        Me.txtCapitalAllowanceClaimed.Name = "txtCapitalAllowanceClaimed"
        Me.txtCapitalAllowanceClaimed.ReadOnly = True
        Me.txtCapitalAllowanceClaimed.Size = New System.Drawing.Size(100, 21)
        Me.txtCapitalAllowanceClaimed.TabIndex = 7
        Me.txtCapitalAllowanceClaimed.Text = "0"
        Me.txtCapitalAllowanceClaimed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNotionalAllowance
        '
        Me.txtNotionalAllowance.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNotionalAllowance.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNotionalAllowance.DecimalPoint = 0
        Me.txtNotionalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotionalAllowance.Location = New System.Drawing.Point(255, 32)
        Me.txtNotionalAllowance.Name = "txtNotionalAllowance"
        Me.txtNotionalAllowance.Size = New System.Drawing.Size(100, 21)
        Me.txtNotionalAllowance.TabIndex = 5
        Me.txtNotionalAllowance.Text = "0"
        Me.txtNotionalAllowance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTWDV
        '
        Me.txtTWDV.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTWDV.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTWDV.DecimalPoint = 0
        Me.txtTWDV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTWDV.Location = New System.Drawing.Point(255, 6)
        Me.txtTWDV.Name = "txtTWDV"
        Me.txtTWDV.Size = New System.Drawing.Size(100, 21)
        Me.txtTWDV.TabIndex = 2
        Me.txtTWDV.Text = "0"
        Me.txtTWDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBABC
        '
        Me.lblBABC.AutoSize = True
        Me.lblBABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBABC.Location = New System.Drawing.Point(19, 87)
        Me.lblBABC.Name = "lblBABC"
        Me.lblBABC.Size = New System.Drawing.Size(49, 15)
        Me.lblBABC.TabIndex = 8
        Me.lblBABC.Text = "(BA)/BC"
        '
        'lblCapitalAllowanceClaimed
        '
        Me.lblCapitalAllowanceClaimed.AutoSize = True
        Me.lblCapitalAllowanceClaimed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCapitalAllowanceClaimed.Location = New System.Drawing.Point(19, 60)
        Me.lblCapitalAllowanceClaimed.Name = "lblCapitalAllowanceClaimed"
        Me.lblCapitalAllowanceClaimed.Size = New System.Drawing.Size(153, 15)
        Me.lblCapitalAllowanceClaimed.TabIndex = 6
        Me.lblCapitalAllowanceClaimed.Text = "Capital Allowance Claimed"
        '
        'lblNotionalAllowance
        '
        Me.lblNotionalAllowance.AutoSize = True
        Me.lblNotionalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNotionalAllowance.Location = New System.Drawing.Point(19, 36)
        Me.lblNotionalAllowance.Name = "lblNotionalAllowance"
        Me.lblNotionalAllowance.Size = New System.Drawing.Size(112, 15)
        Me.lblNotionalAllowance.TabIndex = 4
        Me.lblNotionalAllowance.Text = "Notional Allowance"
        '
        'lblTWDV
        '
        Me.lblTWDV.AutoSize = True
        Me.lblTWDV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTWDV.Location = New System.Drawing.Point(19, 9)
        Me.lblTWDV.Name = "lblTWDV"
        Me.lblTWDV.Size = New System.Drawing.Size(41, 15)
        Me.lblTWDV.TabIndex = 1
        Me.lblTWDV.Text = "TWDV"
        '
        'txtGainLossDispTotal
        '
        Me.txtGainLossDispTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtGainLossDispTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtGainLossDispTotal.DecimalPoint = 0
        Me.txtGainLossDispTotal.Enabled = False
        Me.txtGainLossDispTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGainLossDispTotal.Location = New System.Drawing.Point(616, 140)
        Me.txtGainLossDispTotal.Name = "txtGainLossDispTotal"
        Me.txtGainLossDispTotal.ReadOnly = True
        Me.txtGainLossDispTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtGainLossDispTotal.TabIndex = 29
        Me.txtGainLossDispTotal.Text = "0"
        Me.txtGainLossDispTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtGainLossDispNonQualifying
        '
        Me.txtGainLossDispNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtGainLossDispNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtGainLossDispNonQualifying.DecimalPoint = 0
        Me.txtGainLossDispNonQualifying.Enabled = False
        Me.txtGainLossDispNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGainLossDispNonQualifying.Location = New System.Drawing.Point(440, 140)
        Me.txtGainLossDispNonQualifying.Name = "txtGainLossDispNonQualifying"
        Me.txtGainLossDispNonQualifying.ReadOnly = True
        Me.txtGainLossDispNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtGainLossDispNonQualifying.TabIndex = 28
        Me.txtGainLossDispNonQualifying.Text = "0"
        Me.txtGainLossDispNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGainLossDisposal
        '
        Me.lblGainLossDisposal.AutoSize = True
        Me.lblGainLossDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblGainLossDisposal.Location = New System.Drawing.Point(31, 144)
        Me.lblGainLossDisposal.Name = "lblGainLossDisposal"
        Me.lblGainLossDisposal.Size = New System.Drawing.Size(138, 15)
        Me.lblGainLossDisposal.TabIndex = 26
        Me.lblGainLossDisposal.Text = "Gain/(Loss) on Disposal"
        '
        'txtGainLossDispQualifying
        '
        Me.txtGainLossDispQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtGainLossDispQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtGainLossDispQualifying.DecimalPoint = 0
        Me.txtGainLossDispQualifying.Enabled = False
        Me.txtGainLossDispQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGainLossDispQualifying.Location = New System.Drawing.Point(267, 140)
        Me.txtGainLossDispQualifying.Name = "txtGainLossDispQualifying"
        Me.txtGainLossDispQualifying.ReadOnly = True
        Me.txtGainLossDispQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtGainLossDispQualifying.TabIndex = 27
        Me.txtGainLossDispQualifying.Text = "0"
        Me.txtGainLossDispQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNetCarryAmountTotal
        '
        Me.txtNetCarryAmountTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNetCarryAmountTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNetCarryAmountTotal.DecimalPoint = 0
        Me.txtNetCarryAmountTotal.Enabled = False
        Me.txtNetCarryAmountTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetCarryAmountTotal.Location = New System.Drawing.Point(616, 113)
        Me.txtNetCarryAmountTotal.Name = "txtNetCarryAmountTotal"
        Me.txtNetCarryAmountTotal.ReadOnly = True
        Me.txtNetCarryAmountTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtNetCarryAmountTotal.TabIndex = 25
        Me.txtNetCarryAmountTotal.Text = "0"
        Me.txtNetCarryAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNetCarryAmountNonQualifying
        '
        Me.txtNetCarryAmountNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNetCarryAmountNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNetCarryAmountNonQualifying.DecimalPoint = 0
        Me.txtNetCarryAmountNonQualifying.Enabled = False
        Me.txtNetCarryAmountNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetCarryAmountNonQualifying.Location = New System.Drawing.Point(440, 113)
        Me.txtNetCarryAmountNonQualifying.Name = "txtNetCarryAmountNonQualifying"
        Me.txtNetCarryAmountNonQualifying.ReadOnly = True
        Me.txtNetCarryAmountNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtNetCarryAmountNonQualifying.TabIndex = 24
        Me.txtNetCarryAmountNonQualifying.Text = "0"
        Me.txtNetCarryAmountNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotal
        '
        Me.txtADTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotal.DecimalPoint = 0
        Me.txtADTotal.Enabled = False
        Me.txtADTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotal.Location = New System.Drawing.Point(616, 86)
        Me.txtADTotal.Name = "txtADTotal"
        Me.txtADTotal.ReadOnly = True
        Me.txtADTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotal.TabIndex = 21
        Me.txtADTotal.Text = "0"
        Me.txtADTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifying
        '
        Me.txtADNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtADNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifying.DecimalPoint = 0
        Me.txtADNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifying.Location = New System.Drawing.Point(440, 86)
        Me.txtADNonQualifying.Name = "txtADNonQualifying"
        Me.txtADNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifying.TabIndex = 19
        Me.txtADNonQualifying.Text = "0"
        Me.txtADNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCostTotal
        '
        Me.txtCostTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCostTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCostTotal.DecimalPoint = 0
        Me.txtCostTotal.Enabled = False
        Me.txtCostTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCostTotal.Location = New System.Drawing.Point(616, 59)
        Me.txtCostTotal.Name = "txtCostTotal"
        Me.txtCostTotal.ReadOnly = True
        Me.txtCostTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtCostTotal.TabIndex = 15
        Me.txtCostTotal.Text = "0"
        Me.txtCostTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDisposalProceedTotal
        '
        Me.txtDisposalProceedTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtDisposalProceedTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDisposalProceedTotal.DecimalPoint = 0
        Me.txtDisposalProceedTotal.Enabled = False
        Me.txtDisposalProceedTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisposalProceedTotal.Location = New System.Drawing.Point(616, 32)
        Me.txtDisposalProceedTotal.Name = "txtDisposalProceedTotal"
        Me.txtDisposalProceedTotal.ReadOnly = True
        Me.txtDisposalProceedTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtDisposalProceedTotal.TabIndex = 8
        Me.txtDisposalProceedTotal.Text = "0"
        Me.txtDisposalProceedTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualifying
        '
        Me.lblQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblQualifying.Location = New System.Drawing.Point(257, 6)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblQualifying.TabIndex = 2
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNonQualifying.Location = New System.Drawing.Point(426, 6)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblNonQualifying.TabIndex = 3
        Me.lblNonQualifying.Text = "Non Qualifying"
        Me.lblNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDisposalProceedQualifying
        '
        Me.txtDisposalProceedQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtDisposalProceedQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDisposalProceedQualifying.DecimalPoint = 0
        Me.txtDisposalProceedQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisposalProceedQualifying.Location = New System.Drawing.Point(267, 32)
        Me.txtDisposalProceedQualifying.Name = "txtDisposalProceedQualifying"
        Me.txtDisposalProceedQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtDisposalProceedQualifying.TabIndex = 6
        Me.txtDisposalProceedQualifying.Text = "0"
        Me.txtDisposalProceedQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNetCarryAmount
        '
        Me.lblNetCarryAmount.AutoSize = True
        Me.lblNetCarryAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNetCarryAmount.Location = New System.Drawing.Point(31, 117)
        Me.lblNetCarryAmount.Name = "lblNetCarryAmount"
        Me.lblNetCarryAmount.Size = New System.Drawing.Size(119, 15)
        Me.lblNetCarryAmount.TabIndex = 22
        Me.lblNetCarryAmount.Text = "Net Carrying Amount"
        '
        'txtDisposalProceedNonQualifying
        '
        Me.txtDisposalProceedNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtDisposalProceedNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDisposalProceedNonQualifying.DecimalPoint = 0
        Me.txtDisposalProceedNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisposalProceedNonQualifying.Location = New System.Drawing.Point(440, 32)
        Me.txtDisposalProceedNonQualifying.Name = "txtDisposalProceedNonQualifying"
        Me.txtDisposalProceedNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtDisposalProceedNonQualifying.TabIndex = 7
        Me.txtDisposalProceedNonQualifying.Text = "0"
        Me.txtDisposalProceedNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAD
        '
        Me.lblAD.AutoSize = True
        Me.lblAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAD.Location = New System.Drawing.Point(31, 89)
        Me.lblAD.Name = "lblAD"
        Me.lblAD.Size = New System.Drawing.Size(151, 15)
        Me.lblAD.TabIndex = 16
        Me.lblAD.Text = "Accumulated Depreciation"
        '
        'txtCostQualifying
        '
        Me.txtCostQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCostQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCostQualifying.DecimalPoint = 0
        Me.txtCostQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCostQualifying.Location = New System.Drawing.Point(267, 59)
        Me.txtCostQualifying.Name = "txtCostQualifying"
        Me.txtCostQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtCostQualifying.TabIndex = 11
        Me.txtCostQualifying.Text = "0"
        Me.txtCostQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCost
        '
        Me.lblCost.AutoSize = True
        Me.lblCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCost.Location = New System.Drawing.Point(31, 62)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(31, 15)
        Me.lblCost.TabIndex = 10
        Me.lblCost.Text = "Cost"
        '
        'txtCostNonQualifying
        '
        Me.txtCostNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCostNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCostNonQualifying.DecimalPoint = 0
        Me.txtCostNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCostNonQualifying.Location = New System.Drawing.Point(440, 59)
        Me.txtCostNonQualifying.Name = "txtCostNonQualifying"
        Me.txtCostNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtCostNonQualifying.TabIndex = 13
        Me.txtCostNonQualifying.Text = "0"
        Me.txtCostNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDisposalProceed
        '
        Me.lblDisposalProceed.AutoSize = True
        Me.lblDisposalProceed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDisposalProceed.Location = New System.Drawing.Point(31, 35)
        Me.lblDisposalProceed.Name = "lblDisposalProceed"
        Me.lblDisposalProceed.Size = New System.Drawing.Size(104, 15)
        Me.lblDisposalProceed.TabIndex = 5
        Me.lblDisposalProceed.Text = "Disposal Proceed"
        '
        'txtADQualifying
        '
        Me.txtADQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifying.DecimalPoint = 0
        Me.txtADQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifying.Location = New System.Drawing.Point(267, 86)
        Me.txtADQualifying.Name = "txtADQualifying"
        Me.txtADQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifying.TabIndex = 17
        Me.txtADQualifying.Text = "0"
        Me.txtADQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNetCarryAmountQualifying
        '
        Me.txtNetCarryAmountQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNetCarryAmountQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNetCarryAmountQualifying.DecimalPoint = 0
        Me.txtNetCarryAmountQualifying.Enabled = False
        Me.txtNetCarryAmountQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetCarryAmountQualifying.Location = New System.Drawing.Point(267, 113)
        Me.txtNetCarryAmountQualifying.Name = "txtNetCarryAmountQualifying"
        Me.txtNetCarryAmountQualifying.ReadOnly = True
        Me.txtNetCarryAmountQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtNetCarryAmountQualifying.TabIndex = 23
        Me.txtNetCarryAmountQualifying.Text = "0"
        Me.txtNetCarryAmountQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRemarks
        '
        Me.txtRemarks.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(83, 482)
        Me.txtRemarks.MaxLength = 500
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(678, 40)
        Me.txtRemarks.TabIndex = 26
        '
        'lblRemarks
        '
        Me.lblRemarks.AutoSize = True
        Me.lblRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(20, 482)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(57, 15)
        Me.lblRemarks.TabIndex = 25
        Me.lblRemarks.Text = "Remarks"
        '
        'cboCAItem
        '
        Me.cboCAItem.AddFormDescription = Nothing
        Me.cboCAItem.AddFormName = Nothing
        Me.cboCAItem.AllowTextValidating = True
        Me.cboCAItem.assemblyName = Nothing
        Me.cboCAItem.BackColor = System.Drawing.Color.Transparent
        Me.cboCAItem.ConnectionString = Nothing
        Me.cboCAItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboCAItem.DecimalPoint = 0
        Me.cboCAItem.Enabled = False
        Me.cboCAItem.IncludeField = Nothing
        Me.cboCAItem.IncludeID = False
        Me.cboCAItem.Location = New System.Drawing.Point(154, 169)
        Me.cboCAItem.LookupDataBinding = Nothing
        Me.cboCAItem.MaxLength = Nothing
        Me.cboCAItem.Name = "cboCAItem"
        Me.cboCAItem.OrderBy = Nothing
        Me.cboCAItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboCAItem.ReturnValue = Nothing
        Me.cboCAItem.RowsPerPage = 0
        Me.cboCAItem.SetQuerry = Nothing
        Me.cboCAItem.Size = New System.Drawing.Size(232, 21)
        Me.cboCAItem.StarRankingField = Nothing
        Me.cboCAItem.TabIndex = 21
        Me.cboCAItem.WhereClause = Nothing
        '
        'lblCAItem
        '
        Me.lblCAItem.AutoSize = True
        Me.lblCAItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAItem.Location = New System.Drawing.Point(18, 172)
        Me.lblCAItem.Name = "lblCAItem"
        Me.lblCAItem.Size = New System.Drawing.Size(131, 15)
        Me.lblCAItem.TabIndex = 20
        Me.lblCAItem.Text = "Capital Allowance Item"
        '
        'chkClassDisposalItem
        '
        Me.chkClassDisposalItem.AutoSize = True
        Me.chkClassDisposalItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassDisposalItem.Location = New System.Drawing.Point(545, 171)
        Me.chkClassDisposalItem.Name = "chkClassDisposalItem"
        Me.chkClassDisposalItem.Size = New System.Drawing.Size(177, 19)
        Me.chkClassDisposalItem.TabIndex = 23
        Me.chkClassDisposalItem.Text = "Classified as Disposed Item"
        Me.chkClassDisposalItem.UseVisualStyleBackColor = True
        '
        'Trx_AR_Disposal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 561)
        Me.Name = "Trx_AR_Disposal"
        Me.Text = "Trx_AR_Disposal"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.pnlFinanceLease.ResumeLayout(False)
        Me.pnlFinanceLease.PerformLayout()
        Me.pnlOwn.ResumeLayout(False)
        Me.pnlOwn.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
