<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_HirePurchase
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
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblRuleLine = New System.Windows.Forms.Label()
        Me.lblRule = New System.Windows.Forms.Label()
        Me.cboCAItem = New DrateTix.FMerge_LookUp()
        Me.lblCAItem = New System.Windows.Forms.Label()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.chkFilterOption = New System.Windows.Forms.CheckBox()
        Me.cboAssetItem = New DrateTix.FMerge_LookUp()
        Me.cboSubCat = New DrateTix.FMerge_LookUp()
        Me.cboMainCat = New DrateTix.FMerge_LookUp()
        Me.cboAssetType = New DrateTix.FMerge_LookUp()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblSubCat = New System.Windows.Forms.Label()
        Me.lblAssetType = New System.Windows.Forms.Label()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.lblMainCat = New System.Windows.Forms.Label()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtTotal = New DrateTix.FMerge_NumberBox()
        Me.lblQualifying = New System.Windows.Forms.Label()
        Me.lblNonQualifying = New System.Windows.Forms.Label()
        Me.lblPrinciple = New System.Windows.Forms.Label()
        Me.txtTotalQualifying = New DrateTix.FMerge_NumberBox()
        Me.lblInterestSuspense = New System.Windows.Forms.Label()
        Me.txtPrincipleTotal = New DrateTix.FMerge_NumberBox()
        Me.txtInterestSuspenseTotal = New DrateTix.FMerge_NumberBox()
        Me.txtTotalNonQualifying = New DrateTix.FMerge_NumberBox()
        Me.txtPrincipleQualifying = New DrateTix.FMerge_NumberBox()
        Me.txtPrincipleNonQualifying = New DrateTix.FMerge_NumberBox()
        Me.txtInterestSuspenseQuali = New DrateTix.FMerge_NumberBox()
        Me.txtInterestSuspenseNonQuali = New DrateTix.FMerge_NumberBox()
        Me.tabInfomation.SuspendLayout
        Me.tabpSummary.SuspendLayout
        Me.tabpDetails.SuspendLayout
        Me.bpnlTabPage.SuspendLayout
        Me.bpnlBsForm.SuspendLayout
        Me.pnlData.SuspendLayout
        Me.SuspendLayout
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(834, 432)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(826, 406)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(826, 406)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboCAItem)
        Me.bpnlTabPage.Controls.Add(Me.lblCAItem)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(820, 400)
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
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(820, 25)
        Me.tlbBsForm.TabIndex = 19
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(834, 432)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Hire Purchase Payment"
        Me.dgvSummary.AddFormName = "Hire Purchase Payment"
        Me.dgvSummary.DGVTitle = "Hire Purchase Payment"
        Me.dgvSummary.Size = New System.Drawing.Size(820, 400)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = true
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(168, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(631, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "________________________________________________________________________________" & _
            "________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = true
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(157, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Hire Purchase Payment"
        '
        'cboCAItem
        '
        Me.cboCAItem.AddFormDescription = Nothing
        Me.cboCAItem.AddFormName = Nothing
        Me.cboCAItem.AllowTextValidating = true
        Me.cboCAItem.assemblyName = Nothing
        Me.cboCAItem.BackColor = System.Drawing.Color.Transparent
        Me.cboCAItem.ConnectionString = Nothing
        Me.cboCAItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboCAItem.DecimalPoint = 0
        Me.cboCAItem.Enabled = false
        Me.cboCAItem.IncludeField = Nothing
        Me.cboCAItem.IncludeID = false
        Me.cboCAItem.Location = New System.Drawing.Point(167, 175)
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
        Me.cboCAItem.TabIndex = 17
        Me.cboCAItem.WhereClause = Nothing
        '
        'lblCAItem
        '
        Me.lblCAItem.AutoSize = true
        Me.lblCAItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblCAItem.Location = New System.Drawing.Point(31, 177)
        Me.lblCAItem.Name = "lblCAItem"
        Me.lblCAItem.Size = New System.Drawing.Size(131, 15)
        Me.lblCAItem.TabIndex = 16
        Me.lblCAItem.Text = "Capital Allowance Item"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = false
        Me.txtYear.Location = New System.Drawing.Point(167, 56)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = true
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = true
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(429, 153)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 15
        Me.chkFilterOption.Text = "Enable direct selection of Asset Item"
        Me.chkFilterOption.UseVisualStyleBackColor = true
        '
        'cboAssetItem
        '
        Me.cboAssetItem.AddFormDescription = Nothing
        Me.cboAssetItem.AddFormName = Nothing
        Me.cboAssetItem.AllowTextValidating = true
        Me.cboAssetItem.assemblyName = Nothing
        Me.cboAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetItem.ConnectionString = Nothing
        Me.cboAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetItem.DecimalPoint = 0
        Me.cboAssetItem.Enabled = false
        Me.cboAssetItem.IncludeField = Nothing
        Me.cboAssetItem.IncludeID = false
        Me.cboAssetItem.Location = New System.Drawing.Point(167, 151)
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
        Me.cboSubCat.AllowTextValidating = true
        Me.cboSubCat.assemblyName = Nothing
        Me.cboSubCat.BackColor = System.Drawing.Color.Transparent
        Me.cboSubCat.ConnectionString = Nothing
        Me.cboSubCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboSubCat.DecimalPoint = 0
        Me.cboSubCat.Enabled = false
        Me.cboSubCat.IncludeField = Nothing
        Me.cboSubCat.IncludeID = false
        Me.cboSubCat.Location = New System.Drawing.Point(167, 127)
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
        Me.cboMainCat.AllowTextValidating = true
        Me.cboMainCat.assemblyName = Nothing
        Me.cboMainCat.BackColor = System.Drawing.Color.Transparent
        Me.cboMainCat.ConnectionString = Nothing
        Me.cboMainCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboMainCat.DecimalPoint = 0
        Me.cboMainCat.Enabled = false
        Me.cboMainCat.IncludeField = Nothing
        Me.cboMainCat.IncludeID = false
        Me.cboMainCat.Location = New System.Drawing.Point(167, 103)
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
        Me.cboAssetType.AllowTextValidating = true
        Me.cboAssetType.assemblyName = Nothing
        Me.cboAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetType.ConnectionString = Nothing
        Me.cboAssetType.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetType.DecimalPoint = 0
        Me.cboAssetType.IncludeField = Nothing
        Me.cboAssetType.IncludeID = false
        Me.cboAssetType.Location = New System.Drawing.Point(167, 79)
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
        Me.cboPeriod.AllowTextValidating = true
        Me.cboPeriod.assemblyName = Nothing
        Me.cboPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriod.ConnectionString = Nothing
        Me.cboPeriod.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = false
        Me.cboPeriod.Location = New System.Drawing.Point(541, 56)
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
        Me.lblSubCat.AutoSize = true
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(31, 129)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = true
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(31, 82)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = true
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblItem.Location = New System.Drawing.Point(31, 154)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = true
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(31, 106)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = true
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(428, 59)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = true
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(31, 59)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.lblQualifying)
        Me.pnlData.Controls.Add(Me.lblNonQualifying)
        Me.pnlData.Controls.Add(Me.lblPrinciple)
        Me.pnlData.Controls.Add(Me.txtTotalQualifying)
        Me.pnlData.Controls.Add(Me.lblInterestSuspense)
        Me.pnlData.Controls.Add(Me.txtPrincipleTotal)
        Me.pnlData.Controls.Add(Me.txtInterestSuspenseTotal)
        Me.pnlData.Controls.Add(Me.txtTotalNonQualifying)
        Me.pnlData.Controls.Add(Me.txtPrincipleQualifying)
        Me.pnlData.Controls.Add(Me.txtPrincipleNonQualifying)
        Me.pnlData.Controls.Add(Me.txtInterestSuspenseQuali)
        Me.pnlData.Controls.Add(Me.txtInterestSuspenseNonQuali)
        Me.pnlData.Location = New System.Drawing.Point(34, 216)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(604, 145)
        Me.pnlData.TabIndex = 18
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = true
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblTotal.Location = New System.Drawing.Point(26, 98)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTotal.TabIndex = 11
        Me.lblTotal.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal.DecimalPoint = 0
        Me.txtTotal.Enabled = false
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtTotal.Location = New System.Drawing.Point(489, 95)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = true
        Me.txtTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtTotal.TabIndex = 14
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualifying
        '
        Me.lblQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblQualifying.Location = New System.Drawing.Point(184, 7)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(130, 35)
        Me.lblQualifying.TabIndex = 1
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNonQualifying.Location = New System.Drawing.Point(336, 7)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(130, 35)
        Me.lblNonQualifying.TabIndex = 2
        Me.lblNonQualifying.Text = "Non-Qualifying"
        Me.lblNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrinciple
        '
        Me.lblPrinciple.AutoSize = true
        Me.lblPrinciple.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblPrinciple.Location = New System.Drawing.Point(26, 49)
        Me.lblPrinciple.Name = "lblPrinciple"
        Me.lblPrinciple.Size = New System.Drawing.Size(55, 15)
        Me.lblPrinciple.TabIndex = 3
        Me.lblPrinciple.Text = "Principle"
        '
        'txtTotalQualifying
        '
        Me.txtTotalQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalQualifying.DecimalPoint = 0
        Me.txtTotalQualifying.Enabled = false
        Me.txtTotalQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtTotalQualifying.Location = New System.Drawing.Point(200, 95)
        Me.txtTotalQualifying.Name = "txtTotalQualifying"
        Me.txtTotalQualifying.ReadOnly = true
        Me.txtTotalQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalQualifying.TabIndex = 12
        Me.txtTotalQualifying.Text = "0"
        Me.txtTotalQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInterestSuspense
        '
        Me.lblInterestSuspense.AutoSize = true
        Me.lblInterestSuspense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.lblInterestSuspense.Location = New System.Drawing.Point(26, 74)
        Me.lblInterestSuspense.Name = "lblInterestSuspense"
        Me.lblInterestSuspense.Size = New System.Drawing.Size(118, 15)
        Me.lblInterestSuspense.TabIndex = 7
        Me.lblInterestSuspense.Text = "Interest in Suspense"
        '
        'txtPrincipleTotal
        '
        Me.txtPrincipleTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPrincipleTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleTotal.DecimalPoint = 0
        Me.txtPrincipleTotal.Enabled = false
        Me.txtPrincipleTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtPrincipleTotal.Location = New System.Drawing.Point(489, 45)
        Me.txtPrincipleTotal.Name = "txtPrincipleTotal"
        Me.txtPrincipleTotal.ReadOnly = true
        Me.txtPrincipleTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleTotal.TabIndex = 6
        Me.txtPrincipleTotal.Text = "0"
        Me.txtPrincipleTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestSuspenseTotal
        '
        Me.txtInterestSuspenseTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtInterestSuspenseTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestSuspenseTotal.DecimalPoint = 0
        Me.txtInterestSuspenseTotal.Enabled = false
        Me.txtInterestSuspenseTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtInterestSuspenseTotal.Location = New System.Drawing.Point(489, 70)
        Me.txtInterestSuspenseTotal.Name = "txtInterestSuspenseTotal"
        Me.txtInterestSuspenseTotal.ReadOnly = true
        Me.txtInterestSuspenseTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestSuspenseTotal.TabIndex = 10
        Me.txtInterestSuspenseTotal.Text = "0"
        Me.txtInterestSuspenseTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalNonQualifying
        '
        Me.txtTotalNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotalNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalNonQualifying.DecimalPoint = 0
        Me.txtTotalNonQualifying.Enabled = false
        Me.txtTotalNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtTotalNonQualifying.Location = New System.Drawing.Point(356, 95)
        Me.txtTotalNonQualifying.Name = "txtTotalNonQualifying"
        Me.txtTotalNonQualifying.ReadOnly = true
        Me.txtTotalNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalNonQualifying.TabIndex = 13
        Me.txtTotalNonQualifying.Text = "0"
        Me.txtTotalNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleQualifying
        '
        Me.txtPrincipleQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifying.DecimalPoint = 0
        Me.txtPrincipleQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtPrincipleQualifying.Location = New System.Drawing.Point(200, 45)
        Me.txtPrincipleQualifying.Name = "txtPrincipleQualifying"
        Me.txtPrincipleQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifying.TabIndex = 4
        Me.txtPrincipleQualifying.Text = "0"
        Me.txtPrincipleQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifying
        '
        Me.txtPrincipleNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifying.DecimalPoint = 0
        Me.txtPrincipleNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtPrincipleNonQualifying.Location = New System.Drawing.Point(356, 45)
        Me.txtPrincipleNonQualifying.Name = "txtPrincipleNonQualifying"
        Me.txtPrincipleNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifying.TabIndex = 5
        Me.txtPrincipleNonQualifying.Text = "0"
        Me.txtPrincipleNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestSuspenseQuali
        '
        Me.txtInterestSuspenseQuali.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestSuspenseQuali.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestSuspenseQuali.DecimalPoint = 0
        Me.txtInterestSuspenseQuali.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtInterestSuspenseQuali.Location = New System.Drawing.Point(200, 70)
        Me.txtInterestSuspenseQuali.Name = "txtInterestSuspenseQuali"
        Me.txtInterestSuspenseQuali.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestSuspenseQuali.TabIndex = 8
        Me.txtInterestSuspenseQuali.Text = "0"
        Me.txtInterestSuspenseQuali.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestSuspenseNonQuali
        '
        Me.txtInterestSuspenseNonQuali.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestSuspenseNonQuali.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestSuspenseNonQuali.DecimalPoint = 0
        Me.txtInterestSuspenseNonQuali.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtInterestSuspenseNonQuali.Location = New System.Drawing.Point(356, 70)
        Me.txtInterestSuspenseNonQuali.Name = "txtInterestSuspenseNonQuali"
        Me.txtInterestSuspenseNonQuali.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestSuspenseNonQuali.TabIndex = 9
        Me.txtInterestSuspenseNonQuali.Text = "0"
        Me.txtInterestSuspenseNonQuali.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_AR_HirePurchase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 432)
        Me.Name = "Trx_AR_HirePurchase"
        Me.Text = "Trx_AR_HirePurchase"
        Me.tabInfomation.ResumeLayout(false)
        Me.tabpSummary.ResumeLayout(false)
        Me.tabpDetails.ResumeLayout(false)
        Me.bpnlTabPage.ResumeLayout(false)
        Me.bpnlTabPage.PerformLayout
        Me.bpnlBsForm.ResumeLayout(false)
        Me.pnlData.ResumeLayout(false)
        Me.pnlData.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents cboCAItem As Global.DrateTix.FMerge_LookUp
    Friend WithEvents lblCAItem As System.Windows.Forms.Label
    Friend WithEvents txtYear As Global.DrateTix.FMerge_TextBox
    Friend WithEvents chkFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboAssetItem As Global.DrateTix.FMerge_LookUp
    Friend WithEvents cboSubCat As Global.DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As Global.DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As Global.DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As Global.DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblQualifying As System.Windows.Forms.Label
    Friend WithEvents lblNonQualifying As System.Windows.Forms.Label
    Friend WithEvents lblPrinciple As System.Windows.Forms.Label
    Friend WithEvents txtTotalQualifying As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents lblInterestSuspense As System.Windows.Forms.Label
    Friend WithEvents txtPrincipleTotal As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestSuspenseTotal As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalNonQualifying As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtPrincipleQualifying As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtPrincipleNonQualifying As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestSuspenseQuali As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestSuspenseNonQuali As Global.DrateTix.FMerge_NumberBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As Global.DrateTix.FMerge_NumberBox
End Class
