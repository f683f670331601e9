Partial Class Trx_AR_EquityComponent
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
        Me.pnlData = New System.Windows.Forms.Panel
        Me.lblBF = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.txtCurrent = New DrateTix.FMerge_NumberBox
        Me.txtBFCurrent = New DrateTix.FMerge_NumberBox
        Me.txtEquityComLiabilities = New DrateTix.FMerge_NumberBox
        Me.lblEquityComponent = New System.Windows.Forms.Label
        Me.txtEquityComTempDiff = New DrateTix.FMerge_NumberBox
        Me.txtChgTaxRate = New DrateTix.FMerge_NumberBox
        Me.lblLessChgTaxRate = New System.Windows.Forms.Label
        Me.txtIncomeComTaxRateDiff = New DrateTix.FMerge_NumberBox
        Me.txtIncomeComLiabilities = New DrateTix.FMerge_NumberBox
        Me.lblIncomeComTaxRateSign = New System.Windows.Forms.Label
        Me.txtIncomeComTaxRate = New DrateTix.FMerge_NumberBox
        Me.lblIncomeComponent = New System.Windows.Forms.Label
        Me.txtCurIncomeCom = New DrateTix.FMerge_NumberBox
        Me.txtMovementLiabilities = New DrateTix.FMerge_NumberBox
        Me.lblMovement = New System.Windows.Forms.Label
        Me.txtMovementTempDiff = New DrateTix.FMerge_NumberBox
        Me.txtCFLiabilities = New DrateTix.FMerge_NumberBox
        Me.lblCFTaxRateSign = New System.Windows.Forms.Label
        Me.txtCFTaxRate = New DrateTix.FMerge_NumberBox
        Me.lblBalanceCF = New System.Windows.Forms.Label
        Me.txtCFCarryAmount = New DrateTix.FMerge_NumberBox
        Me.txtBFLiabilities = New DrateTix.FMerge_NumberBox
        Me.lblBFTaxRateSign = New System.Windows.Forms.Label
        Me.txtBFTaxRate = New DrateTix.FMerge_NumberBox
        Me.lblBalanceBF = New System.Windows.Forms.Label
        Me.txtBFCarryingAmount = New DrateTix.FMerge_NumberBox
        Me.txtHALiabilities = New DrateTix.FMerge_NumberBox
        Me.lblHATaxRateSign = New System.Windows.Forms.Label
        Me.txtHATaxRate = New DrateTix.FMerge_NumberBox
        Me.lblCarryAmount = New System.Windows.Forms.Label
        Me.lblTaxRate = New System.Windows.Forms.Label
        Me.lblTaxRateDiff = New System.Windows.Forms.Label
        Me.lblDeffTaxLiabilities = New System.Windows.Forms.Label
        Me.lblCurrentTaxRateSign = New System.Windows.Forms.Label
        Me.lblPrevTaxRateSign = New System.Windows.Forms.Label
        Me.txtCurrentTaxRate = New DrateTix.FMerge_NumberBox
        Me.txtPrevTaxRate = New DrateTix.FMerge_NumberBox
        Me.lblPrevTaxRate = New System.Windows.Forms.Label
        Me.lblCurrentTaxRate = New System.Windows.Forms.Label
        Me.lblHistoricalAdj = New System.Windows.Forms.Label
        Me.txtHACarryingAmount = New DrateTix.FMerge_NumberBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtStatutoryTaxRate = New DrateTix.FMerge_NumberBox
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
        Me.tabInfomation.Size = New System.Drawing.Size(924, 522)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(916, 496)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(916, 496)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.txtStatutoryTaxRate)
        Me.bpnlTabPage.Controls.Add(Me.Label10)
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(910, 490)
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
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.Label10, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtStatutoryTaxRate, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(910, 25)
        Me.tlbBsForm.TabIndex = 18
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(924, 522)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Items with Equity Component"
        Me.dgvSummary.AddFormName = "Items with Equity Component"
        Me.dgvSummary.DGVTitle = "Items with Equity Component"
        Me.dgvSummary.Size = New System.Drawing.Size(910, 490)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(200, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(673, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_______________________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(192, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Items with Equity Component"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(202, 56)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(467, 152)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 15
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
        Me.cboAssetItem.Location = New System.Drawing.Point(202, 151)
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
        Me.cboAssetItem.TabIndex = 14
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
        Me.cboSubCat.Location = New System.Drawing.Point(202, 127)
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
        Me.cboSubCat.TabIndex = 12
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
        Me.cboMainCat.Location = New System.Drawing.Point(202, 103)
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
        Me.cboMainCat.TabIndex = 10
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
        Me.cboAssetType.Location = New System.Drawing.Point(202, 79)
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
        Me.cboPeriod.Location = New System.Drawing.Point(577, 55)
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
        Me.lblSubCat.Location = New System.Drawing.Point(28, 130)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(28, 83)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(28, 154)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(28, 107)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(464, 58)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(28, 58)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblCurrent)
        Me.pnlData.Controls.Add(Me.txtCurrent)
        Me.pnlData.Controls.Add(Me.txtBFCurrent)
        Me.pnlData.Controls.Add(Me.txtEquityComLiabilities)
        Me.pnlData.Controls.Add(Me.lblEquityComponent)
        Me.pnlData.Controls.Add(Me.txtEquityComTempDiff)
        Me.pnlData.Controls.Add(Me.txtChgTaxRate)
        Me.pnlData.Controls.Add(Me.lblLessChgTaxRate)
        Me.pnlData.Controls.Add(Me.txtIncomeComTaxRateDiff)
        Me.pnlData.Controls.Add(Me.txtIncomeComLiabilities)
        Me.pnlData.Controls.Add(Me.lblIncomeComTaxRateSign)
        Me.pnlData.Controls.Add(Me.txtIncomeComTaxRate)
        Me.pnlData.Controls.Add(Me.lblIncomeComponent)
        Me.pnlData.Controls.Add(Me.txtCurIncomeCom)
        Me.pnlData.Controls.Add(Me.txtMovementLiabilities)
        Me.pnlData.Controls.Add(Me.lblMovement)
        Me.pnlData.Controls.Add(Me.txtMovementTempDiff)
        Me.pnlData.Controls.Add(Me.txtCFLiabilities)
        Me.pnlData.Controls.Add(Me.lblCFTaxRateSign)
        Me.pnlData.Controls.Add(Me.txtCFTaxRate)
        Me.pnlData.Controls.Add(Me.lblBalanceCF)
        Me.pnlData.Controls.Add(Me.txtCFCarryAmount)
        Me.pnlData.Controls.Add(Me.txtBFLiabilities)
        Me.pnlData.Controls.Add(Me.lblBFTaxRateSign)
        Me.pnlData.Controls.Add(Me.txtBFTaxRate)
        Me.pnlData.Controls.Add(Me.lblBalanceBF)
        Me.pnlData.Controls.Add(Me.txtBFCarryingAmount)
        Me.pnlData.Controls.Add(Me.txtHALiabilities)
        Me.pnlData.Controls.Add(Me.lblHATaxRateSign)
        Me.pnlData.Controls.Add(Me.txtHATaxRate)
        Me.pnlData.Controls.Add(Me.lblCarryAmount)
        Me.pnlData.Controls.Add(Me.lblTaxRate)
        Me.pnlData.Controls.Add(Me.lblTaxRateDiff)
        Me.pnlData.Controls.Add(Me.lblDeffTaxLiabilities)
        Me.pnlData.Controls.Add(Me.lblCurrentTaxRateSign)
        Me.pnlData.Controls.Add(Me.lblPrevTaxRateSign)
        Me.pnlData.Controls.Add(Me.txtCurrentTaxRate)
        Me.pnlData.Controls.Add(Me.txtPrevTaxRate)
        Me.pnlData.Controls.Add(Me.lblPrevTaxRate)
        Me.pnlData.Controls.Add(Me.lblCurrentTaxRate)
        Me.pnlData.Controls.Add(Me.lblHistoricalAdj)
        Me.pnlData.Controls.Add(Me.txtHACarryingAmount)
        Me.pnlData.Location = New System.Drawing.Point(5, 178)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(900, 296)
        Me.pnlData.TabIndex = 16
        '
        'lblBF
        '
        Me.lblBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBF.Location = New System.Drawing.Point(248, 59)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(67, 35)
        Me.lblBF.TabIndex = 7
        Me.lblBF.Text = "B/F"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrent.Location = New System.Drawing.Point(362, 59)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(67, 35)
        Me.lblCurrent.TabIndex = 8
        Me.lblCurrent.Text = "Current"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCurrent
        '
        Me.txtCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrent.DecimalPoint = 0
        Me.txtCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrent.Location = New System.Drawing.Point(344, 208)
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrent.TabIndex = 33
        Me.txtCurrent.Text = "0"
        Me.txtCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFCurrent
        '
        Me.txtBFCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCurrent.DecimalPoint = 0
        Me.txtBFCurrent.Enabled = False
        Me.txtBFCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCurrent.Location = New System.Drawing.Point(238, 208)
        Me.txtBFCurrent.Name = "txtBFCurrent"
        Me.txtBFCurrent.ReadOnly = True
        Me.txtBFCurrent.Size = New System.Drawing.Size(100, 21)
        Me.txtBFCurrent.TabIndex = 32
        Me.txtBFCurrent.Text = "0"
        Me.txtBFCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEquityComLiabilities
        '
        Me.txtEquityComLiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtEquityComLiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtEquityComLiabilities.DecimalPoint = 0
        Me.txtEquityComLiabilities.Enabled = False
        Me.txtEquityComLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquityComLiabilities.Location = New System.Drawing.Point(680, 262)
        Me.txtEquityComLiabilities.Name = "txtEquityComLiabilities"
        Me.txtEquityComLiabilities.ReadOnly = True
        Me.txtEquityComLiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtEquityComLiabilities.TabIndex = 43
        Me.txtEquityComLiabilities.Text = "0"
        Me.txtEquityComLiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEquityComponent
        '
        Me.lblEquityComponent.AutoSize = True
        Me.lblEquityComponent.BackColor = System.Drawing.Color.Transparent
        Me.lblEquityComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblEquityComponent.Location = New System.Drawing.Point(8, 265)
        Me.lblEquityComponent.Name = "lblEquityComponent"
        Me.lblEquityComponent.Size = New System.Drawing.Size(107, 15)
        Me.lblEquityComponent.TabIndex = 41
        Me.lblEquityComponent.Text = "Equity Component"
        '
        'txtEquityComTempDiff
        '
        Me.txtEquityComTempDiff.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtEquityComTempDiff.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtEquityComTempDiff.DecimalPoint = 0
        Me.txtEquityComTempDiff.Enabled = False
        Me.txtEquityComTempDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquityComTempDiff.Location = New System.Drawing.Point(452, 262)
        Me.txtEquityComTempDiff.Name = "txtEquityComTempDiff"
        Me.txtEquityComTempDiff.ReadOnly = True
        Me.txtEquityComTempDiff.Size = New System.Drawing.Size(100, 21)
        Me.txtEquityComTempDiff.TabIndex = 42
        Me.txtEquityComTempDiff.Text = "0"
        Me.txtEquityComTempDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtChgTaxRate
        '
        Me.txtChgTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtChgTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtChgTaxRate.DecimalPoint = 0
        Me.txtChgTaxRate.Enabled = False
        Me.txtChgTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChgTaxRate.Location = New System.Drawing.Point(680, 235)
        Me.txtChgTaxRate.Name = "txtChgTaxRate"
        Me.txtChgTaxRate.ReadOnly = True
        Me.txtChgTaxRate.Size = New System.Drawing.Size(100, 21)
        Me.txtChgTaxRate.TabIndex = 40
        Me.txtChgTaxRate.Text = "0"
        Me.txtChgTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLessChgTaxRate
        '
        Me.lblLessChgTaxRate.AutoSize = True
        Me.lblLessChgTaxRate.BackColor = System.Drawing.Color.Transparent
        Me.lblLessChgTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLessChgTaxRate.Location = New System.Drawing.Point(8, 239)
        Me.lblLessChgTaxRate.Name = "lblLessChgTaxRate"
        Me.lblLessChgTaxRate.Size = New System.Drawing.Size(115, 15)
        Me.lblLessChgTaxRate.TabIndex = 39
        Me.lblLessChgTaxRate.Text = "Change in Tax Rate"
        '
        'txtIncomeComTaxRateDiff
        '
        Me.txtIncomeComTaxRateDiff.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtIncomeComTaxRateDiff.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIncomeComTaxRateDiff.DecimalPoint = 0
        Me.txtIncomeComTaxRateDiff.Enabled = False
        Me.txtIncomeComTaxRateDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomeComTaxRateDiff.Location = New System.Drawing.Point(786, 208)
        Me.txtIncomeComTaxRateDiff.Name = "txtIncomeComTaxRateDiff"
        Me.txtIncomeComTaxRateDiff.ReadOnly = True
        Me.txtIncomeComTaxRateDiff.Size = New System.Drawing.Size(100, 21)
        Me.txtIncomeComTaxRateDiff.TabIndex = 38
        Me.txtIncomeComTaxRateDiff.Text = "0"
        Me.txtIncomeComTaxRateDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIncomeComLiabilities
        '
        Me.txtIncomeComLiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtIncomeComLiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIncomeComLiabilities.DecimalPoint = 0
        Me.txtIncomeComLiabilities.Enabled = False
        Me.txtIncomeComLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomeComLiabilities.Location = New System.Drawing.Point(680, 208)
        Me.txtIncomeComLiabilities.Name = "txtIncomeComLiabilities"
        Me.txtIncomeComLiabilities.ReadOnly = True
        Me.txtIncomeComLiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtIncomeComLiabilities.TabIndex = 37
        Me.txtIncomeComLiabilities.Text = "0"
        Me.txtIncomeComLiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIncomeComTaxRateSign
        '
        Me.lblIncomeComTaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblIncomeComTaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncomeComTaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIncomeComTaxRateSign.Location = New System.Drawing.Point(653, 208)
        Me.lblIncomeComTaxRateSign.Name = "lblIncomeComTaxRateSign"
        Me.lblIncomeComTaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblIncomeComTaxRateSign.TabIndex = 36
        Me.lblIncomeComTaxRateSign.Text = "%"
        Me.lblIncomeComTaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIncomeComTaxRate
        '
        Me.txtIncomeComTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtIncomeComTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIncomeComTaxRate.DecimalPoint = 0
        Me.txtIncomeComTaxRate.Enabled = False
        Me.txtIncomeComTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomeComTaxRate.Location = New System.Drawing.Point(572, 208)
        Me.txtIncomeComTaxRate.Name = "txtIncomeComTaxRate"
        Me.txtIncomeComTaxRate.ReadOnly = True
        Me.txtIncomeComTaxRate.Size = New System.Drawing.Size(75, 21)
        Me.txtIncomeComTaxRate.TabIndex = 35
        Me.txtIncomeComTaxRate.Text = "0"
        Me.txtIncomeComTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIncomeComponent
        '
        Me.lblIncomeComponent.AutoSize = True
        Me.lblIncomeComponent.BackColor = System.Drawing.Color.Transparent
        Me.lblIncomeComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIncomeComponent.Location = New System.Drawing.Point(8, 212)
        Me.lblIncomeComponent.Name = "lblIncomeComponent"
        Me.lblIncomeComponent.Size = New System.Drawing.Size(227, 15)
        Me.lblIncomeComponent.TabIndex = 31
        Me.lblIncomeComponent.Text = "(Income)/Expenses {For Permanent Diff}"
        '
        'txtCurIncomeCom
        '
        Me.txtCurIncomeCom.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurIncomeCom.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurIncomeCom.DecimalPoint = 0
        Me.txtCurIncomeCom.Enabled = False
        Me.txtCurIncomeCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurIncomeCom.Location = New System.Drawing.Point(452, 208)
        Me.txtCurIncomeCom.Name = "txtCurIncomeCom"
        Me.txtCurIncomeCom.ReadOnly = True
        Me.txtCurIncomeCom.Size = New System.Drawing.Size(100, 21)
        Me.txtCurIncomeCom.TabIndex = 34
        Me.txtCurIncomeCom.Text = "0"
        Me.txtCurIncomeCom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMovementLiabilities
        '
        Me.txtMovementLiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtMovementLiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtMovementLiabilities.DecimalPoint = 0
        Me.txtMovementLiabilities.Enabled = False
        Me.txtMovementLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMovementLiabilities.Location = New System.Drawing.Point(680, 181)
        Me.txtMovementLiabilities.Name = "txtMovementLiabilities"
        Me.txtMovementLiabilities.ReadOnly = True
        Me.txtMovementLiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtMovementLiabilities.TabIndex = 30
        Me.txtMovementLiabilities.Text = "0"
        Me.txtMovementLiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMovement
        '
        Me.lblMovement.AutoSize = True
        Me.lblMovement.BackColor = System.Drawing.Color.Transparent
        Me.lblMovement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMovement.Location = New System.Drawing.Point(8, 184)
        Me.lblMovement.Name = "lblMovement"
        Me.lblMovement.Size = New System.Drawing.Size(65, 15)
        Me.lblMovement.TabIndex = 28
        Me.lblMovement.Text = "Movement"
        '
        'txtMovementTempDiff
        '
        Me.txtMovementTempDiff.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtMovementTempDiff.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtMovementTempDiff.DecimalPoint = 0
        Me.txtMovementTempDiff.Enabled = False
        Me.txtMovementTempDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMovementTempDiff.Location = New System.Drawing.Point(452, 181)
        Me.txtMovementTempDiff.Name = "txtMovementTempDiff"
        Me.txtMovementTempDiff.ReadOnly = True
        Me.txtMovementTempDiff.Size = New System.Drawing.Size(100, 21)
        Me.txtMovementTempDiff.TabIndex = 29
        Me.txtMovementTempDiff.Text = "0"
        Me.txtMovementTempDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCFLiabilities
        '
        Me.txtCFLiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCFLiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCFLiabilities.DecimalPoint = 0
        Me.txtCFLiabilities.Enabled = False
        Me.txtCFLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFLiabilities.Location = New System.Drawing.Point(680, 154)
        Me.txtCFLiabilities.Name = "txtCFLiabilities"
        Me.txtCFLiabilities.ReadOnly = True
        Me.txtCFLiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtCFLiabilities.TabIndex = 27
        Me.txtCFLiabilities.Text = "0"
        Me.txtCFLiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCFTaxRateSign
        '
        Me.lblCFTaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblCFTaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCFTaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCFTaxRateSign.Location = New System.Drawing.Point(653, 154)
        Me.lblCFTaxRateSign.Name = "lblCFTaxRateSign"
        Me.lblCFTaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblCFTaxRateSign.TabIndex = 26
        Me.lblCFTaxRateSign.Text = "%"
        Me.lblCFTaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCFTaxRate
        '
        Me.txtCFTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCFTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCFTaxRate.DecimalPoint = 0
        Me.txtCFTaxRate.Enabled = False
        Me.txtCFTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFTaxRate.Location = New System.Drawing.Point(572, 154)
        Me.txtCFTaxRate.Name = "txtCFTaxRate"
        Me.txtCFTaxRate.ReadOnly = True
        Me.txtCFTaxRate.Size = New System.Drawing.Size(75, 21)
        Me.txtCFTaxRate.TabIndex = 25
        Me.txtCFTaxRate.Text = "0"
        Me.txtCFTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceCF
        '
        Me.lblBalanceCF.AutoSize = True
        Me.lblBalanceCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceCF.Location = New System.Drawing.Point(8, 157)
        Me.lblBalanceCF.Name = "lblBalanceCF"
        Me.lblBalanceCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceCF.TabIndex = 23
        Me.lblBalanceCF.Text = "Balance C/F"
        '
        'txtCFCarryAmount
        '
        Me.txtCFCarryAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCFCarryAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCFCarryAmount.DecimalPoint = 0
        Me.txtCFCarryAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFCarryAmount.Location = New System.Drawing.Point(452, 154)
        Me.txtCFCarryAmount.Name = "txtCFCarryAmount"
        Me.txtCFCarryAmount.Size = New System.Drawing.Size(100, 21)
        Me.txtCFCarryAmount.TabIndex = 24
        Me.txtCFCarryAmount.Text = "0"
        Me.txtCFCarryAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFLiabilities
        '
        Me.txtBFLiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFLiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFLiabilities.DecimalPoint = 0
        Me.txtBFLiabilities.Enabled = False
        Me.txtBFLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFLiabilities.Location = New System.Drawing.Point(680, 127)
        Me.txtBFLiabilities.Name = "txtBFLiabilities"
        Me.txtBFLiabilities.ReadOnly = True
        Me.txtBFLiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtBFLiabilities.TabIndex = 22
        Me.txtBFLiabilities.Text = "0"
        Me.txtBFLiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBFTaxRateSign
        '
        Me.lblBFTaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblBFTaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBFTaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBFTaxRateSign.Location = New System.Drawing.Point(653, 127)
        Me.lblBFTaxRateSign.Name = "lblBFTaxRateSign"
        Me.lblBFTaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblBFTaxRateSign.TabIndex = 21
        Me.lblBFTaxRateSign.Text = "%"
        Me.lblBFTaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBFTaxRate
        '
        Me.txtBFTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFTaxRate.DecimalPoint = 0
        Me.txtBFTaxRate.Enabled = False
        Me.txtBFTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFTaxRate.Location = New System.Drawing.Point(572, 127)
        Me.txtBFTaxRate.Name = "txtBFTaxRate"
        Me.txtBFTaxRate.ReadOnly = True
        Me.txtBFTaxRate.Size = New System.Drawing.Size(75, 21)
        Me.txtBFTaxRate.TabIndex = 20
        Me.txtBFTaxRate.Text = "0"
        Me.txtBFTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceBF
        '
        Me.lblBalanceBF.AutoSize = True
        Me.lblBalanceBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceBF.Location = New System.Drawing.Point(8, 131)
        Me.lblBalanceBF.Name = "lblBalanceBF"
        Me.lblBalanceBF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceBF.TabIndex = 18
        Me.lblBalanceBF.Text = "Balance B/F"
        '
        'txtBFCarryingAmount
        '
        Me.txtBFCarryingAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFCarryingAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCarryingAmount.DecimalPoint = 0
        Me.txtBFCarryingAmount.Enabled = False
        Me.txtBFCarryingAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCarryingAmount.Location = New System.Drawing.Point(452, 127)
        Me.txtBFCarryingAmount.Name = "txtBFCarryingAmount"
        Me.txtBFCarryingAmount.ReadOnly = True
        Me.txtBFCarryingAmount.Size = New System.Drawing.Size(100, 21)
        Me.txtBFCarryingAmount.TabIndex = 19
        Me.txtBFCarryingAmount.Text = "0"
        Me.txtBFCarryingAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHALiabilities
        '
        Me.txtHALiabilities.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtHALiabilities.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHALiabilities.DecimalPoint = 0
        Me.txtHALiabilities.Enabled = False
        Me.txtHALiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHALiabilities.Location = New System.Drawing.Point(680, 100)
        Me.txtHALiabilities.Name = "txtHALiabilities"
        Me.txtHALiabilities.ReadOnly = True
        Me.txtHALiabilities.Size = New System.Drawing.Size(100, 21)
        Me.txtHALiabilities.TabIndex = 17
        Me.txtHALiabilities.Text = "0"
        Me.txtHALiabilities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHATaxRateSign
        '
        Me.lblHATaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblHATaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHATaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHATaxRateSign.Location = New System.Drawing.Point(653, 100)
        Me.lblHATaxRateSign.Name = "lblHATaxRateSign"
        Me.lblHATaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblHATaxRateSign.TabIndex = 16
        Me.lblHATaxRateSign.Text = "%"
        Me.lblHATaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHATaxRate
        '
        Me.txtHATaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtHATaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHATaxRate.DecimalPoint = 0
        Me.txtHATaxRate.Enabled = False
        Me.txtHATaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHATaxRate.Location = New System.Drawing.Point(572, 100)
        Me.txtHATaxRate.Name = "txtHATaxRate"
        Me.txtHATaxRate.ReadOnly = True
        Me.txtHATaxRate.Size = New System.Drawing.Size(75, 21)
        Me.txtHATaxRate.TabIndex = 15
        Me.txtHATaxRate.Text = "0"
        Me.txtHATaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCarryAmount
        '
        Me.lblCarryAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblCarryAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarryAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCarryAmount.Location = New System.Drawing.Point(437, 59)
        Me.lblCarryAmount.Name = "lblCarryAmount"
        Me.lblCarryAmount.Size = New System.Drawing.Size(133, 38)
        Me.lblCarryAmount.TabIndex = 9
        Me.lblCarryAmount.Text = "Carrying Amount" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Revaluation Portion)"
        Me.lblCarryAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaxRate
        '
        Me.lblTaxRate.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTaxRate.Location = New System.Drawing.Point(576, 59)
        Me.lblTaxRate.Name = "lblTaxRate"
        Me.lblTaxRate.Size = New System.Drawing.Size(67, 35)
        Me.lblTaxRate.TabIndex = 10
        Me.lblTaxRate.Text = "Tax Rate"
        Me.lblTaxRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaxRateDiff
        '
        Me.lblTaxRateDiff.BackColor = System.Drawing.Color.Transparent
        Me.lblTaxRateDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxRateDiff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTaxRateDiff.Location = New System.Drawing.Point(786, 59)
        Me.lblTaxRateDiff.Name = "lblTaxRateDiff"
        Me.lblTaxRateDiff.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblTaxRateDiff.Size = New System.Drawing.Size(103, 35)
        Me.lblTaxRateDiff.TabIndex = 12
        Me.lblTaxRateDiff.Text = "Tax Rate Differences"
        Me.lblTaxRateDiff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeffTaxLiabilities
        '
        Me.lblDeffTaxLiabilities.BackColor = System.Drawing.Color.Transparent
        Me.lblDeffTaxLiabilities.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeffTaxLiabilities.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeffTaxLiabilities.Location = New System.Drawing.Point(666, 59)
        Me.lblDeffTaxLiabilities.Name = "lblDeffTaxLiabilities"
        Me.lblDeffTaxLiabilities.Size = New System.Drawing.Size(129, 35)
        Me.lblDeffTaxLiabilities.TabIndex = 11
        Me.lblDeffTaxLiabilities.Text = "Deferred Tax Liabilities/(Assets)"
        Me.lblDeffTaxLiabilities.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentTaxRateSign
        '
        Me.lblCurrentTaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentTaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentTaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentTaxRateSign.Location = New System.Drawing.Point(434, 31)
        Me.lblCurrentTaxRateSign.Name = "lblCurrentTaxRateSign"
        Me.lblCurrentTaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblCurrentTaxRateSign.TabIndex = 6
        Me.lblCurrentTaxRateSign.Text = "%"
        Me.lblCurrentTaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrevTaxRateSign
        '
        Me.lblPrevTaxRateSign.BackColor = System.Drawing.Color.Transparent
        Me.lblPrevTaxRateSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevTaxRateSign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrevTaxRateSign.Location = New System.Drawing.Point(435, 7)
        Me.lblPrevTaxRateSign.Name = "lblPrevTaxRateSign"
        Me.lblPrevTaxRateSign.Size = New System.Drawing.Size(21, 21)
        Me.lblPrevTaxRateSign.TabIndex = 3
        Me.lblPrevTaxRateSign.Text = "%"
        Me.lblPrevTaxRateSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCurrentTaxRate
        '
        Me.txtCurrentTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCurrentTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtCurrentTaxRate.DecimalPoint = 2
        Me.txtCurrentTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentTaxRate.Location = New System.Drawing.Point(198, 31)
        Me.txtCurrentTaxRate.Name = "txtCurrentTaxRate"
        Me.txtCurrentTaxRate.Size = New System.Drawing.Size(231, 21)
        Me.txtCurrentTaxRate.TabIndex = 5
        Me.txtCurrentTaxRate.Text = "0"
        Me.txtCurrentTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevTaxRate
        '
        Me.txtPrevTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrevTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtPrevTaxRate.DecimalPoint = 2
        Me.txtPrevTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrevTaxRate.Location = New System.Drawing.Point(198, 7)
        Me.txtPrevTaxRate.Name = "txtPrevTaxRate"
        Me.txtPrevTaxRate.Size = New System.Drawing.Size(232, 21)
        Me.txtPrevTaxRate.TabIndex = 2
        Me.txtPrevTaxRate.Text = "0"
        Me.txtPrevTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrevTaxRate
        '
        Me.lblPrevTaxRate.AutoSize = True
        Me.lblPrevTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevTaxRate.Location = New System.Drawing.Point(23, 10)
        Me.lblPrevTaxRate.Name = "lblPrevTaxRate"
        Me.lblPrevTaxRate.Size = New System.Drawing.Size(159, 15)
        Me.lblPrevTaxRate.TabIndex = 1
        Me.lblPrevTaxRate.Text = "Previous Year Tax Rate (Y1)"
        '
        'lblCurrentTaxRate
        '
        Me.lblCurrentTaxRate.AutoSize = True
        Me.lblCurrentTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentTaxRate.Location = New System.Drawing.Point(23, 35)
        Me.lblCurrentTaxRate.Name = "lblCurrentTaxRate"
        Me.lblCurrentTaxRate.Size = New System.Drawing.Size(152, 15)
        Me.lblCurrentTaxRate.TabIndex = 4
        Me.lblCurrentTaxRate.Text = "Current Year Tax Rate (Y2)"
        '
        'lblHistoricalAdj
        '
        Me.lblHistoricalAdj.AutoSize = True
        Me.lblHistoricalAdj.BackColor = System.Drawing.Color.Transparent
        Me.lblHistoricalAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblHistoricalAdj.Location = New System.Drawing.Point(8, 103)
        Me.lblHistoricalAdj.Name = "lblHistoricalAdj"
        Me.lblHistoricalAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblHistoricalAdj.TabIndex = 13
        Me.lblHistoricalAdj.Text = "Historical Adjustment"
        '
        'txtHACarryingAmount
        '
        Me.txtHACarryingAmount.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtHACarryingAmount.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHACarryingAmount.DecimalPoint = 0
        Me.txtHACarryingAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHACarryingAmount.Location = New System.Drawing.Point(452, 100)
        Me.txtHACarryingAmount.Name = "txtHACarryingAmount"
        Me.txtHACarryingAmount.Size = New System.Drawing.Size(100, 21)
        Me.txtHACarryingAmount.TabIndex = 14
        Me.txtHACarryingAmount.Text = "0"
        Me.txtHACarryingAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(465, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 15)
        Me.Label10.TabIndex = 119
        Me.Label10.Text = "Statutory Tax Rate"
        Me.Label10.Visible = False
        '
        'txtStatutoryTaxRate
        '
        Me.txtStatutoryTaxRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtStatutoryTaxRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtStatutoryTaxRate.DecimalPoint = 0
        Me.txtStatutoryTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatutoryTaxRate.Location = New System.Drawing.Point(577, 124)
        Me.txtStatutoryTaxRate.Name = "txtStatutoryTaxRate"
        Me.txtStatutoryTaxRate.Size = New System.Drawing.Size(100, 21)
        Me.txtStatutoryTaxRate.TabIndex = 120
        Me.txtStatutoryTaxRate.TabStop = False
        Me.txtStatutoryTaxRate.Text = "0"
        Me.txtStatutoryTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatutoryTaxRate.Visible = False
        '
        'Trx_AR_EquityComponent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 522)
        Me.Name = "Trx_AR_EquityComponent"
        Me.Text = "Trx_AR_EquityComponent"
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
End Class
