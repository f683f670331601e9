Partial Class Trx_AR_Transfer
    Inherits FinDefTax.bsForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.chkFromFilterOption = New System.Windows.Forms.CheckBox
        Me.cboFromAssetItem = New DrateTix.FMerge_LookUp
        Me.cboFromSubCat = New DrateTix.FMerge_LookUp
        Me.cboFromMainCat = New DrateTix.FMerge_LookUp
        Me.cboFromAssetType = New DrateTix.FMerge_LookUp
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblFromSubCat = New System.Windows.Forms.Label
        Me.lblFromAssetType = New System.Windows.Forms.Label
        Me.lblFromItem = New System.Windows.Forms.Label
        Me.lblFromMainCat = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.chkToFilterOption = New System.Windows.Forms.CheckBox
        Me.cboToAssetItem = New DrateTix.FMerge_LookUp
        Me.cboToSubCat = New DrateTix.FMerge_LookUp
        Me.cboToMainCat = New DrateTix.FMerge_LookUp
        Me.cboToAssetType = New DrateTix.FMerge_LookUp
        Me.lblToSubCat = New System.Windows.Forms.Label
        Me.lblToAssetType = New System.Windows.Forms.Label
        Me.lblToItem = New System.Windows.Forms.Label
        Me.lblToMainCat = New System.Windows.Forms.Label
        Me.lblNonQualifying = New System.Windows.Forms.Label
        Me.lblQualifying = New System.Windows.Forms.Label
        Me.txtCVNonQualifying = New DrateTix.FMerge_NumberBox
        Me.txtCVQualifying = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifying = New DrateTix.FMerge_NumberBox
        Me.txtADQualifying = New DrateTix.FMerge_NumberBox
        Me.txtExpenditure = New DrateTix.FMerge_NumberBox
        Me.txtResidual = New DrateTix.FMerge_NumberBox
        Me.lblCV = New System.Windows.Forms.Label
        Me.lblAD = New System.Windows.Forms.Label
        Me.lblExpenditure = New System.Windows.Forms.Label
        Me.lblResidual = New System.Windows.Forms.Label
        Me.txtRemarks = New DrateTix.FMerge_TextBox
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.txtFromTypeFinance = New DrateTix.FMerge_TextBox
        Me.lblFromTypeFinance = New System.Windows.Forms.Label
        Me.txtToTypeFinance = New DrateTix.FMerge_TextBox
        Me.lblToTypeFinance = New System.Windows.Forms.Label
        Me.cboFromCAItem = New DrateTix.FMerge_LookUp
        Me.lblFromCAItem = New System.Windows.Forms.Label
        Me.cboToCAItem = New DrateTix.FMerge_LookUp
        Me.lblToCAItem = New System.Windows.Forms.Label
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
        Me.tabInfomation.Size = New System.Drawing.Size(914, 517)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(906, 491)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.cboToCAItem)
        Me.bpnlTabPage.Controls.Add(Me.lblToCAItem)
        Me.bpnlTabPage.Controls.Add(Me.cboFromCAItem)
        Me.bpnlTabPage.Controls.Add(Me.lblFromCAItem)
        Me.bpnlTabPage.Controls.Add(Me.txtToTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.lblToTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.txtFromTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.lblFromTypeFinance)
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.txtRemarks)
        Me.bpnlTabPage.Controls.Add(Me.lblRemarks)
        Me.bpnlTabPage.Controls.Add(Me.chkToFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.cboToAssetItem)
        Me.bpnlTabPage.Controls.Add(Me.cboToSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboToMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboToAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblToSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblToAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblToItem)
        Me.bpnlTabPage.Controls.Add(Me.lblToMainCat)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.chkFromFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.cboFromAssetItem)
        Me.bpnlTabPage.Controls.Add(Me.cboFromSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboFromMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboFromAssetType)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFromSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblFromAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblFromItem)
        Me.bpnlTabPage.Controls.Add(Me.lblFromMainCat)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromAssetItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkFromFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToAssetItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkToFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRemarks, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtRemarks, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtFromTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtToTypeFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFromCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboFromCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblToCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboToCAItem, 0)
        Me.tlbBsForm.TabIndex = 36
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(914, 517)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "AR Transfer"
        Me.dgvSummary.AddFormName = "AR Transfer"
        Me.dgvSummary.DGVTitle = "AR Transfer"
        Me.dgvSummary.Size = New System.Drawing.Size(900, 485)
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(220, 54)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFromFilterOption
        '
        Me.chkFromFilterOption.AutoSize = True
        Me.chkFromFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFromFilterOption.Location = New System.Drawing.Point(220, 178)
        Me.chkFromFilterOption.Name = "chkFromFilterOption"
        Me.chkFromFilterOption.Size = New System.Drawing.Size(254, 19)
        Me.chkFromFilterOption.TabIndex = 23
        Me.chkFromFilterOption.Text = "Enable direct selection of From Asset Item"
        Me.chkFromFilterOption.UseVisualStyleBackColor = True
        '
        'cboFromAssetItem
        '
        Me.cboFromAssetItem.AddFormDescription = Nothing
        Me.cboFromAssetItem.AddFormName = Nothing
        Me.cboFromAssetItem.AllowTextValidating = True
        Me.cboFromAssetItem.assemblyName = Nothing
        Me.cboFromAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboFromAssetItem.ConnectionString = Nothing
        Me.cboFromAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboFromAssetItem.DecimalPoint = 0
        Me.cboFromAssetItem.Enabled = False
        Me.cboFromAssetItem.IncludeField = Nothing
        Me.cboFromAssetItem.IncludeID = False
        Me.cboFromAssetItem.Location = New System.Drawing.Point(220, 153)
        Me.cboFromAssetItem.LookupDataBinding = Nothing
        Me.cboFromAssetItem.MaxLength = Nothing
        Me.cboFromAssetItem.Name = "cboFromAssetItem"
        Me.cboFromAssetItem.OrderBy = Nothing
        Me.cboFromAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromAssetItem.ReturnValue = Nothing
        Me.cboFromAssetItem.RowsPerPage = 0
        Me.cboFromAssetItem.SetQuerry = Nothing
        Me.cboFromAssetItem.Size = New System.Drawing.Size(232, 21)
        Me.cboFromAssetItem.StarRankingField = Nothing
        Me.cboFromAssetItem.TabIndex = 20
        Me.cboFromAssetItem.WhereClause = Nothing
        '
        'cboFromSubCat
        '
        Me.cboFromSubCat.AddFormDescription = Nothing
        Me.cboFromSubCat.AddFormName = Nothing
        Me.cboFromSubCat.AllowTextValidating = True
        Me.cboFromSubCat.assemblyName = Nothing
        Me.cboFromSubCat.BackColor = System.Drawing.Color.Transparent
        Me.cboFromSubCat.ConnectionString = Nothing
        Me.cboFromSubCat.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboFromSubCat.DecimalPoint = 0
        Me.cboFromSubCat.Enabled = False
        Me.cboFromSubCat.IncludeField = Nothing
        Me.cboFromSubCat.IncludeID = False
        Me.cboFromSubCat.Location = New System.Drawing.Point(220, 128)
        Me.cboFromSubCat.LookupDataBinding = Nothing
        Me.cboFromSubCat.MaxLength = Nothing
        Me.cboFromSubCat.Name = "cboFromSubCat"
        Me.cboFromSubCat.OrderBy = Nothing
        Me.cboFromSubCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromSubCat.ReturnValue = Nothing
        Me.cboFromSubCat.RowsPerPage = 0
        Me.cboFromSubCat.SetQuerry = Nothing
        Me.cboFromSubCat.Size = New System.Drawing.Size(232, 21)
        Me.cboFromSubCat.StarRankingField = Nothing
        Me.cboFromSubCat.TabIndex = 16
        Me.cboFromSubCat.WhereClause = Nothing
        '
        'cboFromMainCat
        '
        Me.cboFromMainCat.AddFormDescription = Nothing
        Me.cboFromMainCat.AddFormName = Nothing
        Me.cboFromMainCat.AllowTextValidating = True
        Me.cboFromMainCat.assemblyName = Nothing
        Me.cboFromMainCat.BackColor = System.Drawing.Color.Transparent
        Me.cboFromMainCat.ConnectionString = Nothing
        Me.cboFromMainCat.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboFromMainCat.DecimalPoint = 0
        Me.cboFromMainCat.Enabled = False
        Me.cboFromMainCat.IncludeField = Nothing
        Me.cboFromMainCat.IncludeID = False
        Me.cboFromMainCat.Location = New System.Drawing.Point(220, 103)
        Me.cboFromMainCat.LookupDataBinding = Nothing
        Me.cboFromMainCat.MaxLength = Nothing
        Me.cboFromMainCat.Name = "cboFromMainCat"
        Me.cboFromMainCat.OrderBy = Nothing
        Me.cboFromMainCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromMainCat.ReturnValue = Nothing
        Me.cboFromMainCat.RowsPerPage = 0
        Me.cboFromMainCat.SetQuerry = Nothing
        Me.cboFromMainCat.Size = New System.Drawing.Size(232, 21)
        Me.cboFromMainCat.StarRankingField = Nothing
        Me.cboFromMainCat.TabIndex = 12
        Me.cboFromMainCat.WhereClause = Nothing
        '
        'cboFromAssetType
        '
        Me.cboFromAssetType.AddFormDescription = Nothing
        Me.cboFromAssetType.AddFormName = Nothing
        Me.cboFromAssetType.AllowTextValidating = True
        Me.cboFromAssetType.assemblyName = Nothing
        Me.cboFromAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboFromAssetType.ConnectionString = Nothing
        Me.cboFromAssetType.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboFromAssetType.DecimalPoint = 0
        Me.cboFromAssetType.IncludeField = Nothing
        Me.cboFromAssetType.IncludeID = False
        Me.cboFromAssetType.Location = New System.Drawing.Point(220, 78)
        Me.cboFromAssetType.LookupDataBinding = Nothing
        Me.cboFromAssetType.MaxLength = Nothing
        Me.cboFromAssetType.Name = "cboFromAssetType"
        Me.cboFromAssetType.OrderBy = Nothing
        Me.cboFromAssetType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromAssetType.ReturnValue = Nothing
        Me.cboFromAssetType.RowsPerPage = 0
        Me.cboFromAssetType.SetQuerry = Nothing
        Me.cboFromAssetType.Size = New System.Drawing.Size(232, 21)
        Me.cboFromAssetType.StarRankingField = Nothing
        Me.cboFromAssetType.TabIndex = 8
        Me.cboFromAssetType.WhereClause = Nothing
        '
        'cboPeriod
        '
        Me.cboPeriod.AddFormDescription = Nothing
        Me.cboPeriod.AddFormName = Nothing
        Me.cboPeriod.AllowTextValidating = True
        Me.cboPeriod.assemblyName = Nothing
        Me.cboPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriod.ConnectionString = Nothing
        Me.cboPeriod.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(631, 54)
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
        'lblFromSubCat
        '
        Me.lblFromSubCat.AutoSize = True
        Me.lblFromSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromSubCat.Location = New System.Drawing.Point(50, 131)
        Me.lblFromSubCat.Name = "lblFromSubCat"
        Me.lblFromSubCat.Size = New System.Drawing.Size(112, 15)
        Me.lblFromSubCat.TabIndex = 15
        Me.lblFromSubCat.Text = "From Sub Category"
        '
        'lblFromAssetType
        '
        Me.lblFromAssetType.AutoSize = True
        Me.lblFromAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromAssetType.Location = New System.Drawing.Point(50, 81)
        Me.lblFromAssetType.Name = "lblFromAssetType"
        Me.lblFromAssetType.Size = New System.Drawing.Size(97, 15)
        Me.lblFromAssetType.TabIndex = 7
        Me.lblFromAssetType.Text = "From Asset Type"
        '
        'lblFromItem
        '
        Me.lblFromItem.AutoSize = True
        Me.lblFromItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromItem.Location = New System.Drawing.Point(50, 156)
        Me.lblFromItem.Name = "lblFromItem"
        Me.lblFromItem.Size = New System.Drawing.Size(95, 15)
        Me.lblFromItem.TabIndex = 19
        Me.lblFromItem.Text = "From Asset Item"
        '
        'lblFromMainCat
        '
        Me.lblFromMainCat.AutoSize = True
        Me.lblFromMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromMainCat.Location = New System.Drawing.Point(50, 107)
        Me.lblFromMainCat.Name = "lblFromMainCat"
        Me.lblFromMainCat.Size = New System.Drawing.Size(118, 15)
        Me.lblFromMainCat.TabIndex = 11
        Me.lblFromMainCat.Text = "From Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(481, 57)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(50, 57)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(236, 34)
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
        Me.lblRule.Location = New System.Drawing.Point(5, 34)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(226, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Asset Register Transfer Data Entry"
        '
        'chkToFilterOption
        '
        Me.chkToFilterOption.AutoSize = True
        Me.chkToFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkToFilterOption.Location = New System.Drawing.Point(631, 178)
        Me.chkToFilterOption.Name = "chkToFilterOption"
        Me.chkToFilterOption.Size = New System.Drawing.Size(239, 19)
        Me.chkToFilterOption.TabIndex = 24
        Me.chkToFilterOption.Text = "Enable direct selection of To Asset Item"
        Me.chkToFilterOption.UseVisualStyleBackColor = True
        '
        'cboToAssetItem
        '
        Me.cboToAssetItem.AddFormDescription = Nothing
        Me.cboToAssetItem.AddFormName = Nothing
        Me.cboToAssetItem.AllowTextValidating = True
        Me.cboToAssetItem.assemblyName = Nothing
        Me.cboToAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboToAssetItem.ConnectionString = Nothing
        Me.cboToAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboToAssetItem.DecimalPoint = 0
        Me.cboToAssetItem.Enabled = False
        Me.cboToAssetItem.IncludeField = Nothing
        Me.cboToAssetItem.IncludeID = False
        Me.cboToAssetItem.Location = New System.Drawing.Point(631, 153)
        Me.cboToAssetItem.LookupDataBinding = Nothing
        Me.cboToAssetItem.MaxLength = Nothing
        Me.cboToAssetItem.Name = "cboToAssetItem"
        Me.cboToAssetItem.OrderBy = Nothing
        Me.cboToAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToAssetItem.ReturnValue = Nothing
        Me.cboToAssetItem.RowsPerPage = 0
        Me.cboToAssetItem.SetQuerry = Nothing
        Me.cboToAssetItem.Size = New System.Drawing.Size(232, 21)
        Me.cboToAssetItem.StarRankingField = Nothing
        Me.cboToAssetItem.TabIndex = 22
        Me.cboToAssetItem.WhereClause = Nothing
        '
        'cboToSubCat
        '
        Me.cboToSubCat.AddFormDescription = Nothing
        Me.cboToSubCat.AddFormName = Nothing
        Me.cboToSubCat.AllowTextValidating = True
        Me.cboToSubCat.assemblyName = Nothing
        Me.cboToSubCat.BackColor = System.Drawing.Color.Transparent
        Me.cboToSubCat.ConnectionString = Nothing
        Me.cboToSubCat.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboToSubCat.DecimalPoint = 0
        Me.cboToSubCat.Enabled = False
        Me.cboToSubCat.IncludeField = Nothing
        Me.cboToSubCat.IncludeID = False
        Me.cboToSubCat.Location = New System.Drawing.Point(631, 128)
        Me.cboToSubCat.LookupDataBinding = Nothing
        Me.cboToSubCat.MaxLength = Nothing
        Me.cboToSubCat.Name = "cboToSubCat"
        Me.cboToSubCat.OrderBy = Nothing
        Me.cboToSubCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToSubCat.ReturnValue = Nothing
        Me.cboToSubCat.RowsPerPage = 0
        Me.cboToSubCat.SetQuerry = Nothing
        Me.cboToSubCat.Size = New System.Drawing.Size(232, 21)
        Me.cboToSubCat.StarRankingField = Nothing
        Me.cboToSubCat.TabIndex = 18
        Me.cboToSubCat.WhereClause = Nothing
        '
        'cboToMainCat
        '
        Me.cboToMainCat.AddFormDescription = Nothing
        Me.cboToMainCat.AddFormName = Nothing
        Me.cboToMainCat.AllowTextValidating = True
        Me.cboToMainCat.assemblyName = Nothing
        Me.cboToMainCat.BackColor = System.Drawing.Color.Transparent
        Me.cboToMainCat.ConnectionString = Nothing
        Me.cboToMainCat.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboToMainCat.DecimalPoint = 0
        Me.cboToMainCat.Enabled = False
        Me.cboToMainCat.IncludeField = Nothing
        Me.cboToMainCat.IncludeID = False
        Me.cboToMainCat.Location = New System.Drawing.Point(631, 103)
        Me.cboToMainCat.LookupDataBinding = Nothing
        Me.cboToMainCat.MaxLength = Nothing
        Me.cboToMainCat.Name = "cboToMainCat"
        Me.cboToMainCat.OrderBy = Nothing
        Me.cboToMainCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToMainCat.ReturnValue = Nothing
        Me.cboToMainCat.RowsPerPage = 0
        Me.cboToMainCat.SetQuerry = Nothing
        Me.cboToMainCat.Size = New System.Drawing.Size(232, 21)
        Me.cboToMainCat.StarRankingField = Nothing
        Me.cboToMainCat.TabIndex = 14
        Me.cboToMainCat.WhereClause = Nothing
        '
        'cboToAssetType
        '
        Me.cboToAssetType.AddFormDescription = Nothing
        Me.cboToAssetType.AddFormName = Nothing
        Me.cboToAssetType.AllowTextValidating = True
        Me.cboToAssetType.assemblyName = Nothing
        Me.cboToAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboToAssetType.ConnectionString = Nothing
        Me.cboToAssetType.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboToAssetType.DecimalPoint = 0
        Me.cboToAssetType.IncludeField = Nothing
        Me.cboToAssetType.IncludeID = False
        Me.cboToAssetType.Location = New System.Drawing.Point(631, 78)
        Me.cboToAssetType.LookupDataBinding = Nothing
        Me.cboToAssetType.MaxLength = Nothing
        Me.cboToAssetType.Name = "cboToAssetType"
        Me.cboToAssetType.OrderBy = Nothing
        Me.cboToAssetType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToAssetType.ReturnValue = Nothing
        Me.cboToAssetType.RowsPerPage = 0
        Me.cboToAssetType.SetQuerry = Nothing
        Me.cboToAssetType.Size = New System.Drawing.Size(232, 21)
        Me.cboToAssetType.StarRankingField = Nothing
        Me.cboToAssetType.TabIndex = 10
        Me.cboToAssetType.WhereClause = Nothing
        '
        'lblToSubCat
        '
        Me.lblToSubCat.AutoSize = True
        Me.lblToSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToSubCat.Location = New System.Drawing.Point(481, 131)
        Me.lblToSubCat.Name = "lblToSubCat"
        Me.lblToSubCat.Size = New System.Drawing.Size(97, 15)
        Me.lblToSubCat.TabIndex = 17
        Me.lblToSubCat.Text = "To Sub Category"
        '
        'lblToAssetType
        '
        Me.lblToAssetType.AutoSize = True
        Me.lblToAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToAssetType.Location = New System.Drawing.Point(481, 81)
        Me.lblToAssetType.Name = "lblToAssetType"
        Me.lblToAssetType.Size = New System.Drawing.Size(82, 15)
        Me.lblToAssetType.TabIndex = 9
        Me.lblToAssetType.Text = "To Asset Type"
        '
        'lblToItem
        '
        Me.lblToItem.AutoSize = True
        Me.lblToItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToItem.Location = New System.Drawing.Point(481, 156)
        Me.lblToItem.Name = "lblToItem"
        Me.lblToItem.Size = New System.Drawing.Size(80, 15)
        Me.lblToItem.TabIndex = 21
        Me.lblToItem.Text = "To Asset Item"
        '
        'lblToMainCat
        '
        Me.lblToMainCat.AutoSize = True
        Me.lblToMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToMainCat.Location = New System.Drawing.Point(481, 107)
        Me.lblToMainCat.Name = "lblToMainCat"
        Me.lblToMainCat.Size = New System.Drawing.Size(103, 15)
        Me.lblToMainCat.TabIndex = 13
        Me.lblToMainCat.Text = "To Main Category"
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNonQualifying.Location = New System.Drawing.Point(355, 12)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblNonQualifying.TabIndex = 2
        Me.lblNonQualifying.Text = "Non Qualifying"
        Me.lblNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQualifying
        '
        Me.lblQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblQualifying.Location = New System.Drawing.Point(192, 12)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblQualifying.TabIndex = 1
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCVNonQualifying
        '
        Me.txtCVNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCVNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCVNonQualifying.DecimalPoint = 0
        Me.txtCVNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCVNonQualifying.Location = New System.Drawing.Point(369, 38)
        Me.txtCVNonQualifying.Name = "txtCVNonQualifying"
        Me.txtCVNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtCVNonQualifying.TabIndex = 5
        Me.txtCVNonQualifying.Text = "0"
        Me.txtCVNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCVQualifying
        '
        Me.txtCVQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCVQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCVQualifying.DecimalPoint = 0
        Me.txtCVQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCVQualifying.Location = New System.Drawing.Point(202, 38)
        Me.txtCVQualifying.Name = "txtCVQualifying"
        Me.txtCVQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtCVQualifying.TabIndex = 4
        Me.txtCVQualifying.Text = "0"
        Me.txtCVQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifying
        '
        Me.txtADNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifying.DecimalPoint = 0
        Me.txtADNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifying.Location = New System.Drawing.Point(369, 65)
        Me.txtADNonQualifying.Name = "txtADNonQualifying"
        Me.txtADNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifying.TabIndex = 8
        Me.txtADNonQualifying.Text = "0"
        Me.txtADNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifying
        '
        Me.txtADQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifying.DecimalPoint = 0
        Me.txtADQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifying.Location = New System.Drawing.Point(202, 65)
        Me.txtADQualifying.Name = "txtADQualifying"
        Me.txtADQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifying.TabIndex = 7
        Me.txtADQualifying.Text = "0"
        Me.txtADQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtExpenditure
        '
        Me.txtExpenditure.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtExpenditure.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtExpenditure.DecimalPoint = 0
        Me.txtExpenditure.Enabled = False
        Me.txtExpenditure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpenditure.Location = New System.Drawing.Point(202, 92)
        Me.txtExpenditure.Name = "txtExpenditure"
        Me.txtExpenditure.ReadOnly = True
        Me.txtExpenditure.Size = New System.Drawing.Size(100, 21)
        Me.txtExpenditure.TabIndex = 10
        Me.txtExpenditure.Text = "0"
        Me.txtExpenditure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidual
        '
        Me.txtResidual.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtResidual.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtResidual.DecimalPoint = 0
        Me.txtResidual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResidual.Location = New System.Drawing.Point(202, 119)
        Me.txtResidual.Name = "txtResidual"
        Me.txtResidual.Size = New System.Drawing.Size(100, 21)
        Me.txtResidual.TabIndex = 12
        Me.txtResidual.Text = "0"
        Me.txtResidual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCV
        '
        Me.lblCV.AutoSize = True
        Me.lblCV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCV.Location = New System.Drawing.Point(9, 41)
        Me.lblCV.Name = "lblCV"
        Me.lblCV.Size = New System.Drawing.Size(91, 15)
        Me.lblCV.TabIndex = 3
        Me.lblCV.Text = "Cost / Valuation"
        '
        'lblAD
        '
        Me.lblAD.AutoSize = True
        Me.lblAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAD.Location = New System.Drawing.Point(9, 68)
        Me.lblAD.Name = "lblAD"
        Me.lblAD.Size = New System.Drawing.Size(151, 15)
        Me.lblAD.TabIndex = 6
        Me.lblAD.Text = "Accumulated Depreciation"
        '
        'lblExpenditure
        '
        Me.lblExpenditure.AutoSize = True
        Me.lblExpenditure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblExpenditure.Location = New System.Drawing.Point(9, 95)
        Me.lblExpenditure.Name = "lblExpenditure"
        Me.lblExpenditure.Size = New System.Drawing.Size(130, 15)
        Me.lblExpenditure.TabIndex = 9
        Me.lblExpenditure.Text = "Qualifying Expenditure"
        '
        'lblResidual
        '
        Me.lblResidual.AutoSize = True
        Me.lblResidual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblResidual.Location = New System.Drawing.Point(9, 123)
        Me.lblResidual.Name = "lblResidual"
        Me.lblResidual.Size = New System.Drawing.Size(125, 15)
        Me.lblResidual.TabIndex = 11
        Me.lblResidual.Text = "Residual Expenditure"
        '
        'txtRemarks
        '
        Me.txtRemarks.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(169, 419)
        Me.txtRemarks.MaxLength = 500
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(532, 56)
        Me.txtRemarks.TabIndex = 35
        Me.txtRemarks.Tag = ""
        '
        'lblRemarks
        '
        Me.lblRemarks.AutoSize = True
        Me.lblRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(47, 419)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(57, 15)
        Me.lblRemarks.TabIndex = 34
        Me.lblRemarks.Text = "Remarks"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblQualifying)
        Me.pnlData.Controls.Add(Me.lblNonQualifying)
        Me.pnlData.Controls.Add(Me.txtCVQualifying)
        Me.pnlData.Controls.Add(Me.lblResidual)
        Me.pnlData.Controls.Add(Me.txtCVNonQualifying)
        Me.pnlData.Controls.Add(Me.lblExpenditure)
        Me.pnlData.Controls.Add(Me.txtADQualifying)
        Me.pnlData.Controls.Add(Me.lblAD)
        Me.pnlData.Controls.Add(Me.txtADNonQualifying)
        Me.pnlData.Controls.Add(Me.lblCV)
        Me.pnlData.Controls.Add(Me.txtExpenditure)
        Me.pnlData.Controls.Add(Me.txtResidual)
        Me.pnlData.Location = New System.Drawing.Point(38, 255)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(588, 157)
        Me.pnlData.TabIndex = 33
        '
        'txtFromTypeFinance
        '
        Me.txtFromTypeFinance.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtFromTypeFinance.Enabled = False
        Me.txtFromTypeFinance.Location = New System.Drawing.Point(220, 226)
        Me.txtFromTypeFinance.Name = "txtFromTypeFinance"
        Me.txtFromTypeFinance.ReadOnly = True
        Me.txtFromTypeFinance.Size = New System.Drawing.Size(232, 20)
        Me.txtFromTypeFinance.TabIndex = 30
        '
        'lblFromTypeFinance
        '
        Me.lblFromTypeFinance.AutoSize = True
        Me.lblFromTypeFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromTypeFinance.Location = New System.Drawing.Point(50, 229)
        Me.lblFromTypeFinance.Name = "lblFromTypeFinance"
        Me.lblFromTypeFinance.Size = New System.Drawing.Size(103, 15)
        Me.lblFromTypeFinance.TabIndex = 29
        Me.lblFromTypeFinance.Text = "Type of Financing"
        '
        'txtToTypeFinance
        '
        Me.txtToTypeFinance.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtToTypeFinance.Enabled = False
        Me.txtToTypeFinance.Location = New System.Drawing.Point(631, 226)
        Me.txtToTypeFinance.Name = "txtToTypeFinance"
        Me.txtToTypeFinance.ReadOnly = True
        Me.txtToTypeFinance.Size = New System.Drawing.Size(232, 20)
        Me.txtToTypeFinance.TabIndex = 32
        '
        'lblToTypeFinance
        '
        Me.lblToTypeFinance.AutoSize = True
        Me.lblToTypeFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToTypeFinance.Location = New System.Drawing.Point(481, 229)
        Me.lblToTypeFinance.Name = "lblToTypeFinance"
        Me.lblToTypeFinance.Size = New System.Drawing.Size(103, 15)
        Me.lblToTypeFinance.TabIndex = 31
        Me.lblToTypeFinance.Text = "Type of Financing"
        '
        'cboFromCAItem
        '
        Me.cboFromCAItem.AddFormDescription = Nothing
        Me.cboFromCAItem.AddFormName = Nothing
        Me.cboFromCAItem.AllowTextValidating = True
        Me.cboFromCAItem.assemblyName = Nothing
        Me.cboFromCAItem.BackColor = System.Drawing.Color.Transparent
        Me.cboFromCAItem.ConnectionString = Nothing
        Me.cboFromCAItem.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboFromCAItem.DecimalPoint = 0
        Me.cboFromCAItem.Enabled = False
        Me.cboFromCAItem.IncludeField = Nothing
        Me.cboFromCAItem.IncludeID = False
        Me.cboFromCAItem.Location = New System.Drawing.Point(220, 201)
        Me.cboFromCAItem.LookupDataBinding = Nothing
        Me.cboFromCAItem.MaxLength = Nothing
        Me.cboFromCAItem.Name = "cboFromCAItem"
        Me.cboFromCAItem.OrderBy = Nothing
        Me.cboFromCAItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFromCAItem.ReturnValue = Nothing
        Me.cboFromCAItem.RowsPerPage = 0
        Me.cboFromCAItem.SetQuerry = Nothing
        Me.cboFromCAItem.Size = New System.Drawing.Size(232, 21)
        Me.cboFromCAItem.StarRankingField = Nothing
        Me.cboFromCAItem.TabIndex = 26
        Me.cboFromCAItem.WhereClause = Nothing
        '
        'lblFromCAItem
        '
        Me.lblFromCAItem.AutoSize = True
        Me.lblFromCAItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFromCAItem.Location = New System.Drawing.Point(50, 203)
        Me.lblFromCAItem.Name = "lblFromCAItem"
        Me.lblFromCAItem.Size = New System.Drawing.Size(163, 15)
        Me.lblFromCAItem.TabIndex = 25
        Me.lblFromCAItem.Text = "From Capital Allowance Item"
        '
        'cboToCAItem
        '
        Me.cboToCAItem.AddFormDescription = Nothing
        Me.cboToCAItem.AddFormName = Nothing
        Me.cboToCAItem.AllowTextValidating = True
        Me.cboToCAItem.assemblyName = Nothing
        Me.cboToCAItem.BackColor = System.Drawing.Color.Transparent
        Me.cboToCAItem.ConnectionString = Nothing
        Me.cboToCAItem.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboToCAItem.DecimalPoint = 0
        Me.cboToCAItem.Enabled = False
        Me.cboToCAItem.IncludeField = Nothing
        Me.cboToCAItem.IncludeID = False
        Me.cboToCAItem.Location = New System.Drawing.Point(631, 201)
        Me.cboToCAItem.LookupDataBinding = Nothing
        Me.cboToCAItem.MaxLength = Nothing
        Me.cboToCAItem.Name = "cboToCAItem"
        Me.cboToCAItem.OrderBy = Nothing
        Me.cboToCAItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboToCAItem.ReturnValue = Nothing
        Me.cboToCAItem.RowsPerPage = 0
        Me.cboToCAItem.SetQuerry = Nothing
        Me.cboToCAItem.Size = New System.Drawing.Size(232, 21)
        Me.cboToCAItem.StarRankingField = Nothing
        Me.cboToCAItem.TabIndex = 28
        Me.cboToCAItem.WhereClause = Nothing
        '
        'lblToCAItem
        '
        Me.lblToCAItem.AutoSize = True
        Me.lblToCAItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblToCAItem.Location = New System.Drawing.Point(481, 203)
        Me.lblToCAItem.Name = "lblToCAItem"
        Me.lblToCAItem.Size = New System.Drawing.Size(148, 15)
        Me.lblToCAItem.TabIndex = 27
        Me.lblToCAItem.Text = "To Capital Allowance Item"
        '
        'Trx_AR_Transfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 517)
        Me.Name = "Trx_AR_Transfer"
        Me.Text = "Trx_AR_Transfer"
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
