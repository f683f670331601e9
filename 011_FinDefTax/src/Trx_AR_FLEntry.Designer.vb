Partial Class Trx_AR_FLEntry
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
        Me.TabControlDetail = New System.Windows.Forms.TabControl
        Me.tabpPrincipal = New System.Windows.Forms.TabPage
        Me.txtPrincipleTotalBalCF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleTotalSettlement = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingSettlement = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleTotalAddition = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleTotalRepayment = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingSettlement = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingRepayment = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleTotalHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleTotalBalBF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifyingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleQualifyingRepayment = New DrateTix.FMerge_NumberBox
        Me.lblPrincipleTotal = New System.Windows.Forms.Label
        Me.lblPrincipleNonQualifying = New System.Windows.Forms.Label
        Me.lblPrincipleQualifying = New System.Windows.Forms.Label
        Me.lblPrincipleSettlement = New System.Windows.Forms.Label
        Me.lblPrincipleBalCf = New System.Windows.Forms.Label
        Me.lblPrincipleAddition = New System.Windows.Forms.Label
        Me.lblPrincipleBalBf = New System.Windows.Forms.Label
        Me.lblPrincipleRepayment = New System.Windows.Forms.Label
        Me.lblPrincipleHistAdj = New System.Windows.Forms.Label
        Me.tabpInterest = New System.Windows.Forms.TabPage
        Me.txtInterestTotalBalCF = New DrateTix.FMerge_NumberBox
        Me.txtInterestTotalSettlement = New DrateTix.FMerge_NumberBox
        Me.txtInterestTotalRepayment = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifyingSettlement = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifyingRepayment = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtInterestTotalAddition = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifyingRepayment = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifyingSettlement = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtInterestTotalHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifyingHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifyingHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtInterestTotalBalBF = New DrateTix.FMerge_NumberBox
        Me.txtInterestNonQualifingBalBF = New DrateTix.FMerge_NumberBox
        Me.lblInterestTotal = New System.Windows.Forms.Label
        Me.lblInterestNonQualifying = New System.Windows.Forms.Label
        Me.lblInterestQualifying = New System.Windows.Forms.Label
        Me.lblInterestRepayment = New System.Windows.Forms.Label
        Me.lblInterestSettlement = New System.Windows.Forms.Label
        Me.lblInterestAddition = New System.Windows.Forms.Label
        Me.lblInterestBalBf = New System.Windows.Forms.Label
        Me.lblInterestBalCf = New System.Windows.Forms.Label
        Me.lblInterestHisAdj = New System.Windows.Forms.Label
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.TabControlDetail.SuspendLayout()
        Me.tabpPrincipal.SuspendLayout()
        Me.tabpInterest.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(784, 492)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(776, 466)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(776, 466)
        '
        'bpnlTabPage
        '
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
        Me.bpnlTabPage.Controls.Add(Me.TabControlDetail)
        Me.bpnlTabPage.Size = New System.Drawing.Size(770, 460)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.TabControlDetail, 0)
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
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(770, 25)
        Me.tlbBsForm.TabIndex = 17
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(784, 492)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Finance Lease Data Entry"
        Me.dgvSummary.AddFormName = "Finance Lease Data Entry"
        Me.dgvSummary.DGVTitle = "Finance Lease Data Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(770, 460)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(177, 32)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(565, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_____________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 32)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(171, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Finance Lease Data Entry"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(138, 52)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(403, 148)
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
        Me.cboAssetItem.Location = New System.Drawing.Point(138, 147)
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
        Me.cboSubCat.Location = New System.Drawing.Point(138, 123)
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
        Me.cboMainCat.Location = New System.Drawing.Point(138, 99)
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
        Me.cboAssetType.Location = New System.Drawing.Point(138, 75)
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
        Me.cboPeriod.Location = New System.Drawing.Point(513, 51)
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
        Me.lblSubCat.Location = New System.Drawing.Point(20, 126)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(20, 79)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(20, 150)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(20, 103)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(400, 54)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(20, 54)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'TabControlDetail
        '
        Me.TabControlDetail.Controls.Add(Me.tabpPrincipal)
        Me.TabControlDetail.Controls.Add(Me.tabpInterest)
        Me.TabControlDetail.Location = New System.Drawing.Point(6, 176)
        Me.TabControlDetail.Name = "TabControlDetail"
        Me.TabControlDetail.SelectedIndex = 0
        Me.TabControlDetail.Size = New System.Drawing.Size(760, 280)
        Me.TabControlDetail.TabIndex = 16
        '
        'tabpPrincipal
        '
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalBalCF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalSettlement)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingBalCF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingSettlement)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingAddition)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingAddition)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalAddition)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalRepayment)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingSettlement)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingBalCF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingRepayment)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingBalBF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalHistAdj)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingHistAdj)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingHistAdj)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleTotalBalBF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleNonQualifyingBalBF)
        Me.tabpPrincipal.Controls.Add(Me.txtPrincipleQualifyingRepayment)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleTotal)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleNonQualifying)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleQualifying)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleSettlement)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleBalCf)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleAddition)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleBalBf)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleRepayment)
        Me.tabpPrincipal.Controls.Add(Me.lblPrincipleHistAdj)
        Me.tabpPrincipal.Location = New System.Drawing.Point(4, 22)
        Me.tabpPrincipal.Name = "tabpPrincipal"
        Me.tabpPrincipal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpPrincipal.Size = New System.Drawing.Size(752, 254)
        Me.tabpPrincipal.TabIndex = 0
        Me.tabpPrincipal.Text = "Principle Portion"
        Me.tabpPrincipal.UseVisualStyleBackColor = True
        '
        'txtPrincipleTotalBalCF
        '
        Me.txtPrincipleTotalBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalBalCF.DecimalPoint = 0
        Me.txtPrincipleTotalBalCF.Enabled = False
        Me.txtPrincipleTotalBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalBalCF.Location = New System.Drawing.Point(574, 204)
        Me.txtPrincipleTotalBalCF.Name = "txtPrincipleTotalBalCF"
        Me.txtPrincipleTotalBalCF.ReadOnly = True
        Me.txtPrincipleTotalBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalBalCF.TabIndex = 27
        Me.txtPrincipleTotalBalCF.Text = "0"
        Me.txtPrincipleTotalBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleTotalSettlement
        '
        Me.txtPrincipleTotalSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalSettlement.DecimalPoint = 0
        Me.txtPrincipleTotalSettlement.Enabled = False
        Me.txtPrincipleTotalSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalSettlement.Location = New System.Drawing.Point(574, 178)
        Me.txtPrincipleTotalSettlement.Name = "txtPrincipleTotalSettlement"
        Me.txtPrincipleTotalSettlement.ReadOnly = True
        Me.txtPrincipleTotalSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalSettlement.TabIndex = 23
        Me.txtPrincipleTotalSettlement.Text = "0"
        Me.txtPrincipleTotalSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingBalCF
        '
        Me.txtPrincipleNonQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleNonQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingBalCF.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingBalCF.Enabled = False
        Me.txtPrincipleNonQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingBalCF.Location = New System.Drawing.Point(411, 204)
        Me.txtPrincipleNonQualifyingBalCF.Name = "txtPrincipleNonQualifyingBalCF"
        Me.txtPrincipleNonQualifyingBalCF.ReadOnly = True
        Me.txtPrincipleNonQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingBalCF.TabIndex = 26
        Me.txtPrincipleNonQualifyingBalCF.Text = "0"
        Me.txtPrincipleNonQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingSettlement
        '
        Me.txtPrincipleNonQualifyingSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleNonQualifyingSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingSettlement.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingSettlement.Enabled = False
        Me.txtPrincipleNonQualifyingSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingSettlement.Location = New System.Drawing.Point(411, 178)
        Me.txtPrincipleNonQualifyingSettlement.Name = "txtPrincipleNonQualifyingSettlement"
        Me.txtPrincipleNonQualifyingSettlement.ReadOnly = True
        Me.txtPrincipleNonQualifyingSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingSettlement.TabIndex = 22
        Me.txtPrincipleNonQualifyingSettlement.Text = "0"
        Me.txtPrincipleNonQualifyingSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingAddition
        '
        Me.txtPrincipleQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingAddition.DecimalPoint = 0
        Me.txtPrincipleQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingAddition.Location = New System.Drawing.Point(244, 126)
        Me.txtPrincipleQualifyingAddition.Name = "txtPrincipleQualifyingAddition"
        Me.txtPrincipleQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifyingAddition.TabIndex = 13
        Me.txtPrincipleQualifyingAddition.Text = "0"
        Me.txtPrincipleQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingAddition
        '
        Me.txtPrincipleNonQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleNonQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingAddition.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingAddition.Location = New System.Drawing.Point(411, 126)
        Me.txtPrincipleNonQualifyingAddition.Name = "txtPrincipleNonQualifyingAddition"
        Me.txtPrincipleNonQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingAddition.TabIndex = 14
        Me.txtPrincipleNonQualifyingAddition.Text = "0"
        Me.txtPrincipleNonQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleTotalAddition
        '
        Me.txtPrincipleTotalAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalAddition.DecimalPoint = 0
        Me.txtPrincipleTotalAddition.Enabled = False
        Me.txtPrincipleTotalAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalAddition.Location = New System.Drawing.Point(574, 126)
        Me.txtPrincipleTotalAddition.Name = "txtPrincipleTotalAddition"
        Me.txtPrincipleTotalAddition.ReadOnly = True
        Me.txtPrincipleTotalAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalAddition.TabIndex = 15
        Me.txtPrincipleTotalAddition.Text = "0"
        Me.txtPrincipleTotalAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleTotalRepayment
        '
        Me.txtPrincipleTotalRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalRepayment.DecimalPoint = 0
        Me.txtPrincipleTotalRepayment.Enabled = False
        Me.txtPrincipleTotalRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalRepayment.Location = New System.Drawing.Point(574, 152)
        Me.txtPrincipleTotalRepayment.Name = "txtPrincipleTotalRepayment"
        Me.txtPrincipleTotalRepayment.ReadOnly = True
        Me.txtPrincipleTotalRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalRepayment.TabIndex = 19
        Me.txtPrincipleTotalRepayment.Text = "0"
        Me.txtPrincipleTotalRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingSettlement
        '
        Me.txtPrincipleQualifyingSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleQualifyingSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingSettlement.DecimalPoint = 0
        Me.txtPrincipleQualifyingSettlement.Enabled = False
        Me.txtPrincipleQualifyingSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingSettlement.Location = New System.Drawing.Point(244, 178)
        Me.txtPrincipleQualifyingSettlement.Name = "txtPrincipleQualifyingSettlement"
        Me.txtPrincipleQualifyingSettlement.ReadOnly = True
        Me.txtPrincipleQualifyingSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifyingSettlement.TabIndex = 21
        Me.txtPrincipleQualifyingSettlement.Text = "0"
        Me.txtPrincipleQualifyingSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingBalCF
        '
        Me.txtPrincipleQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingBalCF.DecimalPoint = 0
        Me.txtPrincipleQualifyingBalCF.Enabled = False
        Me.txtPrincipleQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingBalCF.Location = New System.Drawing.Point(244, 204)
        Me.txtPrincipleQualifyingBalCF.Name = "txtPrincipleQualifyingBalCF"
        Me.txtPrincipleQualifyingBalCF.ReadOnly = True
        Me.txtPrincipleQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifyingBalCF.TabIndex = 25
        Me.txtPrincipleQualifyingBalCF.Text = "0"
        Me.txtPrincipleQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingRepayment
        '
        Me.txtPrincipleNonQualifyingRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleNonQualifyingRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingRepayment.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingRepayment.Enabled = False
        Me.txtPrincipleNonQualifyingRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingRepayment.Location = New System.Drawing.Point(411, 152)
        Me.txtPrincipleNonQualifyingRepayment.Name = "txtPrincipleNonQualifyingRepayment"
        Me.txtPrincipleNonQualifyingRepayment.ReadOnly = True
        Me.txtPrincipleNonQualifyingRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingRepayment.TabIndex = 18
        Me.txtPrincipleNonQualifyingRepayment.Text = "0"
        Me.txtPrincipleNonQualifyingRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingBalBF
        '
        Me.txtPrincipleQualifyingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleQualifyingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingBalBF.DecimalPoint = 0
        Me.txtPrincipleQualifyingBalBF.Enabled = False
        Me.txtPrincipleQualifyingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingBalBF.Location = New System.Drawing.Point(243, 100)
        Me.txtPrincipleQualifyingBalBF.Name = "txtPrincipleQualifyingBalBF"
        Me.txtPrincipleQualifyingBalBF.ReadOnly = True
        Me.txtPrincipleQualifyingBalBF.Size = New System.Drawing.Size(99, 21)
        Me.txtPrincipleQualifyingBalBF.TabIndex = 9
        Me.txtPrincipleQualifyingBalBF.Text = "0"
        Me.txtPrincipleQualifyingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleTotalHistAdj
        '
        Me.txtPrincipleTotalHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalHistAdj.DecimalPoint = 0
        Me.txtPrincipleTotalHistAdj.Enabled = False
        Me.txtPrincipleTotalHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalHistAdj.Location = New System.Drawing.Point(574, 74)
        Me.txtPrincipleTotalHistAdj.Name = "txtPrincipleTotalHistAdj"
        Me.txtPrincipleTotalHistAdj.ReadOnly = True
        Me.txtPrincipleTotalHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalHistAdj.TabIndex = 7
        Me.txtPrincipleTotalHistAdj.Text = "0"
        Me.txtPrincipleTotalHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingHistAdj
        '
        Me.txtPrincipleNonQualifyingHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleNonQualifyingHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingHistAdj.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingHistAdj.Location = New System.Drawing.Point(411, 74)
        Me.txtPrincipleNonQualifyingHistAdj.Name = "txtPrincipleNonQualifyingHistAdj"
        Me.txtPrincipleNonQualifyingHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingHistAdj.TabIndex = 6
        Me.txtPrincipleNonQualifyingHistAdj.Text = "0"
        Me.txtPrincipleNonQualifyingHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingHistAdj
        '
        Me.txtPrincipleQualifyingHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleQualifyingHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingHistAdj.DecimalPoint = 0
        Me.txtPrincipleQualifyingHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingHistAdj.Location = New System.Drawing.Point(244, 74)
        Me.txtPrincipleQualifyingHistAdj.Name = "txtPrincipleQualifyingHistAdj"
        Me.txtPrincipleQualifyingHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifyingHistAdj.TabIndex = 5
        Me.txtPrincipleQualifyingHistAdj.Text = "0"
        Me.txtPrincipleQualifyingHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleTotalBalBF
        '
        Me.txtPrincipleTotalBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotalBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotalBalBF.DecimalPoint = 0
        Me.txtPrincipleTotalBalBF.Enabled = False
        Me.txtPrincipleTotalBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleTotalBalBF.Location = New System.Drawing.Point(574, 100)
        Me.txtPrincipleTotalBalBF.Name = "txtPrincipleTotalBalBF"
        Me.txtPrincipleTotalBalBF.ReadOnly = True
        Me.txtPrincipleTotalBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotalBalBF.TabIndex = 11
        Me.txtPrincipleTotalBalBF.Text = "0"
        Me.txtPrincipleTotalBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifyingBalBF
        '
        Me.txtPrincipleNonQualifyingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleNonQualifyingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifyingBalBF.DecimalPoint = 0
        Me.txtPrincipleNonQualifyingBalBF.Enabled = False
        Me.txtPrincipleNonQualifyingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifyingBalBF.Location = New System.Drawing.Point(411, 100)
        Me.txtPrincipleNonQualifyingBalBF.Name = "txtPrincipleNonQualifyingBalBF"
        Me.txtPrincipleNonQualifyingBalBF.ReadOnly = True
        Me.txtPrincipleNonQualifyingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifyingBalBF.TabIndex = 10
        Me.txtPrincipleNonQualifyingBalBF.Text = "0"
        Me.txtPrincipleNonQualifyingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifyingRepayment
        '
        Me.txtPrincipleQualifyingRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleQualifyingRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifyingRepayment.DecimalPoint = 0
        Me.txtPrincipleQualifyingRepayment.Enabled = False
        Me.txtPrincipleQualifyingRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifyingRepayment.Location = New System.Drawing.Point(244, 152)
        Me.txtPrincipleQualifyingRepayment.Name = "txtPrincipleQualifyingRepayment"
        Me.txtPrincipleQualifyingRepayment.ReadOnly = True
        Me.txtPrincipleQualifyingRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifyingRepayment.TabIndex = 17
        Me.txtPrincipleQualifyingRepayment.Text = "0"
        Me.txtPrincipleQualifyingRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrincipleTotal
        '
        Me.lblPrincipleTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblPrincipleTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrincipleTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblPrincipleTotal.Location = New System.Drawing.Point(559, 42)
        Me.lblPrincipleTotal.Name = "lblPrincipleTotal"
        Me.lblPrincipleTotal.Size = New System.Drawing.Size(130, 23)
        Me.lblPrincipleTotal.TabIndex = 3
        Me.lblPrincipleTotal.Text = "Total"
        Me.lblPrincipleTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrincipleNonQualifying
        '
        Me.lblPrincipleNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblPrincipleNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrincipleNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblPrincipleNonQualifying.Location = New System.Drawing.Point(394, 42)
        Me.lblPrincipleNonQualifying.Name = "lblPrincipleNonQualifying"
        Me.lblPrincipleNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblPrincipleNonQualifying.TabIndex = 2
        Me.lblPrincipleNonQualifying.Text = "Non Qualifying"
        Me.lblPrincipleNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrincipleQualifying
        '
        Me.lblPrincipleQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblPrincipleQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrincipleQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblPrincipleQualifying.Location = New System.Drawing.Point(231, 42)
        Me.lblPrincipleQualifying.Name = "lblPrincipleQualifying"
        Me.lblPrincipleQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblPrincipleQualifying.TabIndex = 1
        Me.lblPrincipleQualifying.Text = "Qualifying"
        Me.lblPrincipleQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrincipleSettlement
        '
        Me.lblPrincipleSettlement.AutoSize = True
        Me.lblPrincipleSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleSettlement.Location = New System.Drawing.Point(20, 181)
        Me.lblPrincipleSettlement.Name = "lblPrincipleSettlement"
        Me.lblPrincipleSettlement.Size = New System.Drawing.Size(66, 15)
        Me.lblPrincipleSettlement.TabIndex = 20
        Me.lblPrincipleSettlement.Text = "Settlement"
        '
        'lblPrincipleBalCf
        '
        Me.lblPrincipleBalCf.AutoSize = True
        Me.lblPrincipleBalCf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleBalCf.Location = New System.Drawing.Point(20, 207)
        Me.lblPrincipleBalCf.Name = "lblPrincipleBalCf"
        Me.lblPrincipleBalCf.Size = New System.Drawing.Size(73, 15)
        Me.lblPrincipleBalCf.TabIndex = 24
        Me.lblPrincipleBalCf.Text = "Balance C/F"
        '
        'lblPrincipleAddition
        '
        Me.lblPrincipleAddition.AutoSize = True
        Me.lblPrincipleAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleAddition.Location = New System.Drawing.Point(20, 129)
        Me.lblPrincipleAddition.Name = "lblPrincipleAddition"
        Me.lblPrincipleAddition.Size = New System.Drawing.Size(57, 15)
        Me.lblPrincipleAddition.TabIndex = 12
        Me.lblPrincipleAddition.Text = "Additions"
        '
        'lblPrincipleBalBf
        '
        Me.lblPrincipleBalBf.AutoSize = True
        Me.lblPrincipleBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleBalBf.Location = New System.Drawing.Point(20, 103)
        Me.lblPrincipleBalBf.Name = "lblPrincipleBalBf"
        Me.lblPrincipleBalBf.Size = New System.Drawing.Size(73, 15)
        Me.lblPrincipleBalBf.TabIndex = 8
        Me.lblPrincipleBalBf.Text = "Balance B/F"
        '
        'lblPrincipleRepayment
        '
        Me.lblPrincipleRepayment.AutoSize = True
        Me.lblPrincipleRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleRepayment.Location = New System.Drawing.Point(20, 155)
        Me.lblPrincipleRepayment.Name = "lblPrincipleRepayment"
        Me.lblPrincipleRepayment.Size = New System.Drawing.Size(70, 15)
        Me.lblPrincipleRepayment.TabIndex = 16
        Me.lblPrincipleRepayment.Text = "Repayment"
        '
        'lblPrincipleHistAdj
        '
        Me.lblPrincipleHistAdj.AutoSize = True
        Me.lblPrincipleHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrincipleHistAdj.Location = New System.Drawing.Point(20, 77)
        Me.lblPrincipleHistAdj.Name = "lblPrincipleHistAdj"
        Me.lblPrincipleHistAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblPrincipleHistAdj.TabIndex = 4
        Me.lblPrincipleHistAdj.Text = "Historical Adjustment"
        '
        'tabpInterest
        '
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalBalCF)
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalSettlement)
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalRepayment)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifyingBalCF)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifyingSettlement)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifyingRepayment)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifyingAddition)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifyingAddition)
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalAddition)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifyingRepayment)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifyingSettlement)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifyingBalCF)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifingBalBF)
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalHisAdj)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifyingHisAdj)
        Me.tabpInterest.Controls.Add(Me.txtInterestQualifyingHisAdj)
        Me.tabpInterest.Controls.Add(Me.txtInterestTotalBalBF)
        Me.tabpInterest.Controls.Add(Me.txtInterestNonQualifingBalBF)
        Me.tabpInterest.Controls.Add(Me.lblInterestTotal)
        Me.tabpInterest.Controls.Add(Me.lblInterestNonQualifying)
        Me.tabpInterest.Controls.Add(Me.lblInterestQualifying)
        Me.tabpInterest.Controls.Add(Me.lblInterestRepayment)
        Me.tabpInterest.Controls.Add(Me.lblInterestSettlement)
        Me.tabpInterest.Controls.Add(Me.lblInterestAddition)
        Me.tabpInterest.Controls.Add(Me.lblInterestBalBf)
        Me.tabpInterest.Controls.Add(Me.lblInterestBalCf)
        Me.tabpInterest.Controls.Add(Me.lblInterestHisAdj)
        Me.tabpInterest.Location = New System.Drawing.Point(4, 22)
        Me.tabpInterest.Name = "tabpInterest"
        Me.tabpInterest.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpInterest.Size = New System.Drawing.Size(752, 254)
        Me.tabpInterest.TabIndex = 1
        Me.tabpInterest.Text = "Interest In Suspense"
        Me.tabpInterest.UseVisualStyleBackColor = True
        '
        'txtInterestTotalBalCF
        '
        Me.txtInterestTotalBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalBalCF.DecimalPoint = 0
        Me.txtInterestTotalBalCF.Enabled = False
        Me.txtInterestTotalBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalBalCF.Location = New System.Drawing.Point(574, 204)
        Me.txtInterestTotalBalCF.Name = "txtInterestTotalBalCF"
        Me.txtInterestTotalBalCF.ReadOnly = True
        Me.txtInterestTotalBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalBalCF.TabIndex = 27
        Me.txtInterestTotalBalCF.Text = "0"
        Me.txtInterestTotalBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestTotalSettlement
        '
        Me.txtInterestTotalSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalSettlement.DecimalPoint = 0
        Me.txtInterestTotalSettlement.Enabled = False
        Me.txtInterestTotalSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalSettlement.Location = New System.Drawing.Point(574, 178)
        Me.txtInterestTotalSettlement.Name = "txtInterestTotalSettlement"
        Me.txtInterestTotalSettlement.ReadOnly = True
        Me.txtInterestTotalSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalSettlement.TabIndex = 23
        Me.txtInterestTotalSettlement.Text = "0"
        Me.txtInterestTotalSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestTotalRepayment
        '
        Me.txtInterestTotalRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalRepayment.DecimalPoint = 0
        Me.txtInterestTotalRepayment.Enabled = False
        Me.txtInterestTotalRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalRepayment.Location = New System.Drawing.Point(574, 152)
        Me.txtInterestTotalRepayment.Name = "txtInterestTotalRepayment"
        Me.txtInterestTotalRepayment.ReadOnly = True
        Me.txtInterestTotalRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalRepayment.TabIndex = 19
        Me.txtInterestTotalRepayment.Text = "0"
        Me.txtInterestTotalRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifyingBalCF
        '
        Me.txtInterestNonQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestNonQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifyingBalCF.DecimalPoint = 0
        Me.txtInterestNonQualifyingBalCF.Enabled = False
        Me.txtInterestNonQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifyingBalCF.Location = New System.Drawing.Point(411, 204)
        Me.txtInterestNonQualifyingBalCF.Name = "txtInterestNonQualifyingBalCF"
        Me.txtInterestNonQualifyingBalCF.ReadOnly = True
        Me.txtInterestNonQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifyingBalCF.TabIndex = 26
        Me.txtInterestNonQualifyingBalCF.Text = "0"
        Me.txtInterestNonQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifyingSettlement
        '
        Me.txtInterestNonQualifyingSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestNonQualifyingSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifyingSettlement.DecimalPoint = 0
        Me.txtInterestNonQualifyingSettlement.Enabled = False
        Me.txtInterestNonQualifyingSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifyingSettlement.Location = New System.Drawing.Point(411, 178)
        Me.txtInterestNonQualifyingSettlement.Name = "txtInterestNonQualifyingSettlement"
        Me.txtInterestNonQualifyingSettlement.ReadOnly = True
        Me.txtInterestNonQualifyingSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifyingSettlement.TabIndex = 22
        Me.txtInterestNonQualifyingSettlement.Text = "0"
        Me.txtInterestNonQualifyingSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifyingRepayment
        '
        Me.txtInterestNonQualifyingRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestNonQualifyingRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifyingRepayment.DecimalPoint = 0
        Me.txtInterestNonQualifyingRepayment.Enabled = False
        Me.txtInterestNonQualifyingRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifyingRepayment.Location = New System.Drawing.Point(411, 152)
        Me.txtInterestNonQualifyingRepayment.Name = "txtInterestNonQualifyingRepayment"
        Me.txtInterestNonQualifyingRepayment.ReadOnly = True
        Me.txtInterestNonQualifyingRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifyingRepayment.TabIndex = 18
        Me.txtInterestNonQualifyingRepayment.Text = "0"
        Me.txtInterestNonQualifyingRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifyingAddition
        '
        Me.txtInterestQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifyingAddition.DecimalPoint = 0
        Me.txtInterestQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifyingAddition.Location = New System.Drawing.Point(244, 126)
        Me.txtInterestQualifyingAddition.Name = "txtInterestQualifyingAddition"
        Me.txtInterestQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifyingAddition.TabIndex = 13
        Me.txtInterestQualifyingAddition.Text = "0"
        Me.txtInterestQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifyingAddition
        '
        Me.txtInterestNonQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestNonQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifyingAddition.DecimalPoint = 0
        Me.txtInterestNonQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifyingAddition.Location = New System.Drawing.Point(411, 126)
        Me.txtInterestNonQualifyingAddition.Name = "txtInterestNonQualifyingAddition"
        Me.txtInterestNonQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifyingAddition.TabIndex = 14
        Me.txtInterestNonQualifyingAddition.Text = "0"
        Me.txtInterestNonQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestTotalAddition
        '
        Me.txtInterestTotalAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalAddition.DecimalPoint = 0
        Me.txtInterestTotalAddition.Enabled = False
        Me.txtInterestTotalAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalAddition.Location = New System.Drawing.Point(574, 126)
        Me.txtInterestTotalAddition.Name = "txtInterestTotalAddition"
        Me.txtInterestTotalAddition.ReadOnly = True
        Me.txtInterestTotalAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalAddition.TabIndex = 15
        Me.txtInterestTotalAddition.Text = "0"
        Me.txtInterestTotalAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifyingRepayment
        '
        Me.txtInterestQualifyingRepayment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestQualifyingRepayment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifyingRepayment.DecimalPoint = 0
        Me.txtInterestQualifyingRepayment.Enabled = False
        Me.txtInterestQualifyingRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifyingRepayment.Location = New System.Drawing.Point(244, 152)
        Me.txtInterestQualifyingRepayment.Name = "txtInterestQualifyingRepayment"
        Me.txtInterestQualifyingRepayment.ReadOnly = True
        Me.txtInterestQualifyingRepayment.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifyingRepayment.TabIndex = 17
        Me.txtInterestQualifyingRepayment.Text = "0"
        Me.txtInterestQualifyingRepayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifyingSettlement
        '
        Me.txtInterestQualifyingSettlement.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestQualifyingSettlement.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifyingSettlement.DecimalPoint = 0
        Me.txtInterestQualifyingSettlement.Enabled = False
        Me.txtInterestQualifyingSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifyingSettlement.Location = New System.Drawing.Point(244, 178)
        Me.txtInterestQualifyingSettlement.Name = "txtInterestQualifyingSettlement"
        Me.txtInterestQualifyingSettlement.ReadOnly = True
        Me.txtInterestQualifyingSettlement.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifyingSettlement.TabIndex = 21
        Me.txtInterestQualifyingSettlement.Text = "0"
        Me.txtInterestQualifyingSettlement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifyingBalCF
        '
        Me.txtInterestQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifyingBalCF.DecimalPoint = 0
        Me.txtInterestQualifyingBalCF.Enabled = False
        Me.txtInterestQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifyingBalCF.Location = New System.Drawing.Point(244, 204)
        Me.txtInterestQualifyingBalCF.Name = "txtInterestQualifyingBalCF"
        Me.txtInterestQualifyingBalCF.ReadOnly = True
        Me.txtInterestQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifyingBalCF.TabIndex = 25
        Me.txtInterestQualifyingBalCF.Text = "0"
        Me.txtInterestQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifingBalBF
        '
        Me.txtInterestQualifingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestQualifingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifingBalBF.DecimalPoint = 0
        Me.txtInterestQualifingBalBF.Enabled = False
        Me.txtInterestQualifingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifingBalBF.Location = New System.Drawing.Point(244, 100)
        Me.txtInterestQualifingBalBF.Name = "txtInterestQualifingBalBF"
        Me.txtInterestQualifingBalBF.ReadOnly = True
        Me.txtInterestQualifingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifingBalBF.TabIndex = 9
        Me.txtInterestQualifingBalBF.Text = "0"
        Me.txtInterestQualifingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestTotalHisAdj
        '
        Me.txtInterestTotalHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalHisAdj.DecimalPoint = 0
        Me.txtInterestTotalHisAdj.Enabled = False
        Me.txtInterestTotalHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalHisAdj.Location = New System.Drawing.Point(574, 74)
        Me.txtInterestTotalHisAdj.Name = "txtInterestTotalHisAdj"
        Me.txtInterestTotalHisAdj.ReadOnly = True
        Me.txtInterestTotalHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalHisAdj.TabIndex = 7
        Me.txtInterestTotalHisAdj.Text = "0"
        Me.txtInterestTotalHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifyingHisAdj
        '
        Me.txtInterestNonQualifyingHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestNonQualifyingHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifyingHisAdj.DecimalPoint = 0
        Me.txtInterestNonQualifyingHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifyingHisAdj.Location = New System.Drawing.Point(411, 74)
        Me.txtInterestNonQualifyingHisAdj.Name = "txtInterestNonQualifyingHisAdj"
        Me.txtInterestNonQualifyingHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifyingHisAdj.TabIndex = 6
        Me.txtInterestNonQualifyingHisAdj.Text = "0"
        Me.txtInterestNonQualifyingHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifyingHisAdj
        '
        Me.txtInterestQualifyingHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestQualifyingHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifyingHisAdj.DecimalPoint = 0
        Me.txtInterestQualifyingHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifyingHisAdj.Location = New System.Drawing.Point(244, 74)
        Me.txtInterestQualifyingHisAdj.Name = "txtInterestQualifyingHisAdj"
        Me.txtInterestQualifyingHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifyingHisAdj.TabIndex = 5
        Me.txtInterestQualifyingHisAdj.Text = "0"
        Me.txtInterestQualifyingHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestTotalBalBF
        '
        Me.txtInterestTotalBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestTotalBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestTotalBalBF.DecimalPoint = 0
        Me.txtInterestTotalBalBF.Enabled = False
        Me.txtInterestTotalBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestTotalBalBF.Location = New System.Drawing.Point(574, 100)
        Me.txtInterestTotalBalBF.Name = "txtInterestTotalBalBF"
        Me.txtInterestTotalBalBF.ReadOnly = True
        Me.txtInterestTotalBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestTotalBalBF.TabIndex = 11
        Me.txtInterestTotalBalBF.Text = "0"
        Me.txtInterestTotalBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestNonQualifingBalBF
        '
        Me.txtInterestNonQualifingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestNonQualifingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifingBalBF.DecimalPoint = 0
        Me.txtInterestNonQualifingBalBF.Enabled = False
        Me.txtInterestNonQualifingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifingBalBF.Location = New System.Drawing.Point(411, 100)
        Me.txtInterestNonQualifingBalBF.Name = "txtInterestNonQualifingBalBF"
        Me.txtInterestNonQualifingBalBF.ReadOnly = True
        Me.txtInterestNonQualifingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifingBalBF.TabIndex = 10
        Me.txtInterestNonQualifingBalBF.Text = "0"
        Me.txtInterestNonQualifingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInterestTotal
        '
        Me.lblInterestTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblInterestTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterestTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblInterestTotal.Location = New System.Drawing.Point(559, 42)
        Me.lblInterestTotal.Name = "lblInterestTotal"
        Me.lblInterestTotal.Size = New System.Drawing.Size(130, 23)
        Me.lblInterestTotal.TabIndex = 3
        Me.lblInterestTotal.Text = "Total"
        Me.lblInterestTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterestNonQualifying
        '
        Me.lblInterestNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblInterestNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterestNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblInterestNonQualifying.Location = New System.Drawing.Point(394, 42)
        Me.lblInterestNonQualifying.Name = "lblInterestNonQualifying"
        Me.lblInterestNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblInterestNonQualifying.TabIndex = 2
        Me.lblInterestNonQualifying.Text = "Non Qualifying"
        Me.lblInterestNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterestQualifying
        '
        Me.lblInterestQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblInterestQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterestQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblInterestQualifying.Location = New System.Drawing.Point(231, 42)
        Me.lblInterestQualifying.Name = "lblInterestQualifying"
        Me.lblInterestQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblInterestQualifying.TabIndex = 1
        Me.lblInterestQualifying.Text = "Qualifying"
        Me.lblInterestQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterestRepayment
        '
        Me.lblInterestRepayment.AutoSize = True
        Me.lblInterestRepayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestRepayment.Location = New System.Drawing.Point(20, 155)
        Me.lblInterestRepayment.Name = "lblInterestRepayment"
        Me.lblInterestRepayment.Size = New System.Drawing.Size(70, 15)
        Me.lblInterestRepayment.TabIndex = 16
        Me.lblInterestRepayment.Text = "Repayment"
        '
        'lblInterestSettlement
        '
        Me.lblInterestSettlement.AutoSize = True
        Me.lblInterestSettlement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestSettlement.Location = New System.Drawing.Point(20, 181)
        Me.lblInterestSettlement.Name = "lblInterestSettlement"
        Me.lblInterestSettlement.Size = New System.Drawing.Size(66, 15)
        Me.lblInterestSettlement.TabIndex = 20
        Me.lblInterestSettlement.Text = "Settlement"
        '
        'lblInterestAddition
        '
        Me.lblInterestAddition.AutoSize = True
        Me.lblInterestAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestAddition.Location = New System.Drawing.Point(20, 129)
        Me.lblInterestAddition.Name = "lblInterestAddition"
        Me.lblInterestAddition.Size = New System.Drawing.Size(57, 15)
        Me.lblInterestAddition.TabIndex = 12
        Me.lblInterestAddition.Text = "Additions"
        '
        'lblInterestBalBf
        '
        Me.lblInterestBalBf.AutoSize = True
        Me.lblInterestBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestBalBf.Location = New System.Drawing.Point(20, 103)
        Me.lblInterestBalBf.Name = "lblInterestBalBf"
        Me.lblInterestBalBf.Size = New System.Drawing.Size(73, 15)
        Me.lblInterestBalBf.TabIndex = 8
        Me.lblInterestBalBf.Text = "Balance B/F"
        '
        'lblInterestBalCf
        '
        Me.lblInterestBalCf.AutoSize = True
        Me.lblInterestBalCf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestBalCf.Location = New System.Drawing.Point(20, 207)
        Me.lblInterestBalCf.Name = "lblInterestBalCf"
        Me.lblInterestBalCf.Size = New System.Drawing.Size(73, 15)
        Me.lblInterestBalCf.TabIndex = 24
        Me.lblInterestBalCf.Text = "Balance C/F"
        '
        'lblInterestHisAdj
        '
        Me.lblInterestHisAdj.AutoSize = True
        Me.lblInterestHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblInterestHisAdj.Location = New System.Drawing.Point(20, 77)
        Me.lblInterestHisAdj.Name = "lblInterestHisAdj"
        Me.lblInterestHisAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblInterestHisAdj.TabIndex = 4
        Me.lblInterestHisAdj.Text = "Historical Adjustment"
        '
        'Trx_AR_FLEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 492)
        Me.Name = "Trx_AR_FLEntry"
        Me.Text = "Trx_AR_FLEntry"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.TabControlDetail.ResumeLayout(False)
        Me.tabpPrincipal.ResumeLayout(False)
        Me.tabpPrincipal.PerformLayout()
        Me.tabpInterest.ResumeLayout(False)
        Me.tabpInterest.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
