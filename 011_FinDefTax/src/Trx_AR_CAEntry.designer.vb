<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_CAEntry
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
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.txtCAClass = New DrateTix.FMerge_TextBox
        Me.txtAA = New DrateTix.FMerge_NumberBox
        Me.txtIA = New DrateTix.FMerge_NumberBox
        Me.lblAA = New System.Windows.Forms.Label
        Me.chkFilterOption = New System.Windows.Forms.CheckBox
        Me.lblIA = New System.Windows.Forms.Label
        Me.lblClassCA = New System.Windows.Forms.Label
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
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.cboCAItem = New DrateTix.FMerge_LookUp
        Me.lblCAItem = New System.Windows.Forms.Label
        Me.chkAARateFactor = New System.Windows.Forms.CheckBox
        Me.lblCAAA = New System.Windows.Forms.Label
        Me.lblCAIA = New System.Windows.Forms.Label
        Me.txtCAAA = New DrateTix.FMerge_NumberBox
        Me.txtCAIA = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureAddition = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualTransfer = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualDisp = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualAdj = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualAddition = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualHPInstall = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureAdj = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureDisp = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureTransfer = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureHPInstall = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualBalBf = New DrateTix.FMerge_NumberBox
        Me.txtCAExpdentireBalBf = New DrateTix.FMerge_NumberBox
        Me.txtCAResidualHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtCAExpenditureHistAdj = New DrateTix.FMerge_NumberBox
        Me.lblCATransfer = New System.Windows.Forms.Label
        Me.lblCADisposal = New System.Windows.Forms.Label
        Me.lblCAAdditions = New System.Windows.Forms.Label
        Me.lblCABalBf = New System.Windows.Forms.Label
        Me.lblCAHPInstall = New System.Windows.Forms.Label
        Me.lblCAAdjustment = New System.Windows.Forms.Label
        Me.lblCAHistAdj = New System.Windows.Forms.Label
        Me.lblCAResidual = New System.Windows.Forms.Label
        Me.lblCAExpenditure = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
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
        Me.tabInfomation.Size = New System.Drawing.Size(829, 552)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 526)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 526)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.chkAARateFactor)
        Me.bpnlTabPage.Controls.Add(Me.cboCAItem)
        Me.bpnlTabPage.Controls.Add(Me.lblCAItem)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.txtCAClass)
        Me.bpnlTabPage.Controls.Add(Me.txtAA)
        Me.bpnlTabPage.Controls.Add(Me.txtIA)
        Me.bpnlTabPage.Controls.Add(Me.lblAA)
        Me.bpnlTabPage.Controls.Add(Me.chkFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.lblIA)
        Me.bpnlTabPage.Controls.Add(Me.lblClassCA)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 520)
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
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblClassCA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblIA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtIA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtAA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtCAClass, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboCAItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkAARateFactor, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(815, 25)
        Me.tlbBsForm.TabIndex = 26
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 552)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Capital Allowance Entry"
        Me.dgvSummary.AddFormName = "Capital Allowance Entry"
        Me.dgvSummary.DGVTitle = "Capital Allowance Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 520)
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(163, 51)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'txtCAClass
        '
        Me.txtCAClass.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtCAClass.Enabled = False
        Me.txtCAClass.Location = New System.Drawing.Point(163, 194)
        Me.txtCAClass.Name = "txtCAClass"
        Me.txtCAClass.ReadOnly = True
        Me.txtCAClass.Size = New System.Drawing.Size(233, 20)
        Me.txtCAClass.TabIndex = 20
        '
        'txtAA
        '
        Me.txtAA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAA.DecimalPoint = 0
        Me.txtAA.Enabled = False
        Me.txtAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAA.Location = New System.Drawing.Point(627, 194)
        Me.txtAA.Name = "txtAA"
        Me.txtAA.ReadOnly = True
        Me.txtAA.Size = New System.Drawing.Size(100, 21)
        Me.txtAA.TabIndex = 24
        Me.txtAA.Text = "0"
        Me.txtAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIA
        '
        Me.txtIA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtIA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIA.DecimalPoint = 0
        Me.txtIA.Enabled = False
        Me.txtIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIA.Location = New System.Drawing.Point(463, 194)
        Me.txtIA.Name = "txtIA"
        Me.txtIA.ReadOnly = True
        Me.txtIA.Size = New System.Drawing.Size(100, 21)
        Me.txtIA.TabIndex = 22
        Me.txtIA.Text = "0"
        Me.txtIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAA
        '
        Me.lblAA.AutoSize = True
        Me.lblAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAA.Location = New System.Drawing.Point(598, 197)
        Me.lblAA.Name = "lblAA"
        Me.lblAA.Size = New System.Drawing.Size(24, 15)
        Me.lblAA.TabIndex = 23
        Me.lblAA.Text = "AA:"
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(425, 148)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 15
        Me.chkFilterOption.Text = "Enable direct selection of Asset Item"
        Me.chkFilterOption.UseVisualStyleBackColor = True
        '
        'lblIA
        '
        Me.lblIA.AutoSize = True
        Me.lblIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIA.Location = New System.Drawing.Point(425, 197)
        Me.lblIA.Name = "lblIA"
        Me.lblIA.Size = New System.Drawing.Size(20, 15)
        Me.lblIA.TabIndex = 21
        Me.lblIA.Text = "IA:"
        '
        'lblClassCA
        '
        Me.lblClassCA.AutoSize = True
        Me.lblClassCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblClassCA.Location = New System.Drawing.Point(27, 197)
        Me.lblClassCA.Name = "lblClassCA"
        Me.lblClassCA.Size = New System.Drawing.Size(68, 15)
        Me.lblClassCA.TabIndex = 19
        Me.lblClassCA.Text = "Class of CA"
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
        Me.cboAssetItem.Location = New System.Drawing.Point(163, 146)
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
        Me.cboSubCat.Location = New System.Drawing.Point(163, 122)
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
        Me.cboMainCat.Location = New System.Drawing.Point(163, 98)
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
        Me.cboAssetType.Location = New System.Drawing.Point(163, 74)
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
        Me.cboPeriod.Location = New System.Drawing.Point(537, 51)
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
        Me.lblSubCat.Location = New System.Drawing.Point(27, 124)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(27, 77)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(27, 149)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(27, 101)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(424, 54)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(27, 54)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(206, 31)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(589, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(15, 31)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(191, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Capital Allowance Data Entry"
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
        Me.cboCAItem.Location = New System.Drawing.Point(163, 170)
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
        Me.lblCAItem.AutoSize = True
        Me.lblCAItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAItem.Location = New System.Drawing.Point(27, 172)
        Me.lblCAItem.Name = "lblCAItem"
        Me.lblCAItem.Size = New System.Drawing.Size(131, 15)
        Me.lblCAItem.TabIndex = 16
        Me.lblCAItem.Text = "Capital Allowance Item"
        '
        'chkAARateFactor
        '
        Me.chkAARateFactor.AutoSize = True
        Me.chkAARateFactor.Enabled = False
        Me.chkAARateFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAARateFactor.Location = New System.Drawing.Point(425, 172)
        Me.chkAARateFactor.Name = "chkAARateFactor"
        Me.chkAARateFactor.Size = New System.Drawing.Size(189, 19)
        Me.chkAARateFactor.TabIndex = 18
        Me.chkAARateFactor.TabStop = False
        Me.chkAARateFactor.Text = "Annual Allowance Rate Factor"
        Me.chkAARateFactor.UseVisualStyleBackColor = True
        '
        'lblCAAA
        '
        Me.lblCAAA.AutoSize = True
        Me.lblCAAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAAA.Location = New System.Drawing.Point(48, 263)
        Me.lblCAAA.Name = "lblCAAA"
        Me.lblCAAA.Size = New System.Drawing.Size(104, 15)
        Me.lblCAAA.TabIndex = 26
        Me.lblCAAA.Text = "Annual Allowance"
        '
        'lblCAIA
        '
        Me.lblCAIA.AutoSize = True
        Me.lblCAIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAIA.Location = New System.Drawing.Point(48, 238)
        Me.lblCAIA.Name = "lblCAIA"
        Me.lblCAIA.Size = New System.Drawing.Size(95, 15)
        Me.lblCAIA.TabIndex = 24
        Me.lblCAIA.Text = "Initial Allowance"
        '
        'txtCAAA
        '
        Me.txtCAAA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAAA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAAA.DecimalPoint = 0
        Me.txtCAAA.Enabled = False
        Me.txtCAAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAAA.Location = New System.Drawing.Point(405, 259)
        Me.txtCAAA.Name = "txtCAAA"
        Me.txtCAAA.ReadOnly = True
        Me.txtCAAA.Size = New System.Drawing.Size(100, 21)
        Me.txtCAAA.TabIndex = 27
        Me.txtCAAA.Text = "0"
        Me.txtCAAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAIA
        '
        Me.txtCAIA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAIA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAIA.DecimalPoint = 0
        Me.txtCAIA.Enabled = False
        Me.txtCAIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAIA.Location = New System.Drawing.Point(405, 234)
        Me.txtCAIA.Name = "txtCAIA"
        Me.txtCAIA.ReadOnly = True
        Me.txtCAIA.Size = New System.Drawing.Size(100, 21)
        Me.txtCAIA.TabIndex = 25
        Me.txtCAIA.Text = "0"
        Me.txtCAIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureAddition
        '
        Me.txtCAExpenditureAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCAExpenditureAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureAddition.DecimalPoint = 0
        Me.txtCAExpenditureAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureAddition.Location = New System.Drawing.Point(249, 95)
        Me.txtCAExpenditureAddition.Name = "txtCAExpenditureAddition"
        Me.txtCAExpenditureAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureAddition.TabIndex = 10
        Me.txtCAExpenditureAddition.Text = "0"
        Me.txtCAExpenditureAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualTransfer
        '
        Me.txtCAResidualTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualTransfer.DecimalPoint = 0
        Me.txtCAResidualTransfer.Enabled = False
        Me.txtCAResidualTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualTransfer.Location = New System.Drawing.Point(405, 145)
        Me.txtCAResidualTransfer.Name = "txtCAResidualTransfer"
        Me.txtCAResidualTransfer.ReadOnly = True
        Me.txtCAResidualTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualTransfer.TabIndex = 17
        Me.txtCAResidualTransfer.Text = "0"
        Me.txtCAResidualTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualDisp
        '
        Me.txtCAResidualDisp.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualDisp.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualDisp.DecimalPoint = 0
        Me.txtCAResidualDisp.Enabled = False
        Me.txtCAResidualDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualDisp.Location = New System.Drawing.Point(405, 170)
        Me.txtCAResidualDisp.Name = "txtCAResidualDisp"
        Me.txtCAResidualDisp.ReadOnly = True
        Me.txtCAResidualDisp.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualDisp.TabIndex = 20
        Me.txtCAResidualDisp.Text = "0"
        Me.txtCAResidualDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualAdj
        '
        Me.txtCAResidualAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualAdj.DecimalPoint = 0
        Me.txtCAResidualAdj.Enabled = False
        Me.txtCAResidualAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualAdj.Location = New System.Drawing.Point(405, 195)
        Me.txtCAResidualAdj.Name = "txtCAResidualAdj"
        Me.txtCAResidualAdj.ReadOnly = True
        Me.txtCAResidualAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualAdj.TabIndex = 23
        Me.txtCAResidualAdj.Text = "0"
        Me.txtCAResidualAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualAddition
        '
        Me.txtCAResidualAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualAddition.DecimalPoint = 0
        Me.txtCAResidualAddition.Enabled = False
        Me.txtCAResidualAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualAddition.Location = New System.Drawing.Point(405, 95)
        Me.txtCAResidualAddition.Name = "txtCAResidualAddition"
        Me.txtCAResidualAddition.ReadOnly = True
        Me.txtCAResidualAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualAddition.TabIndex = 11
        Me.txtCAResidualAddition.Text = "0"
        Me.txtCAResidualAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualHPInstall
        '
        Me.txtCAResidualHPInstall.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualHPInstall.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualHPInstall.DecimalPoint = 0
        Me.txtCAResidualHPInstall.Enabled = False
        Me.txtCAResidualHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualHPInstall.Location = New System.Drawing.Point(405, 120)
        Me.txtCAResidualHPInstall.Name = "txtCAResidualHPInstall"
        Me.txtCAResidualHPInstall.ReadOnly = True
        Me.txtCAResidualHPInstall.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualHPInstall.TabIndex = 14
        Me.txtCAResidualHPInstall.Text = "0"
        Me.txtCAResidualHPInstall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureAdj
        '
        Me.txtCAExpenditureAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpenditureAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureAdj.DecimalPoint = 0
        Me.txtCAExpenditureAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureAdj.Location = New System.Drawing.Point(249, 195)
        Me.txtCAExpenditureAdj.Name = "txtCAExpenditureAdj"
        Me.txtCAExpenditureAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureAdj.TabIndex = 22
        Me.txtCAExpenditureAdj.Text = "0"
        Me.txtCAExpenditureAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureDisp
        '
        Me.txtCAExpenditureDisp.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpenditureDisp.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureDisp.DecimalPoint = 0
        Me.txtCAExpenditureDisp.Enabled = False
        Me.txtCAExpenditureDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureDisp.Location = New System.Drawing.Point(249, 170)
        Me.txtCAExpenditureDisp.Name = "txtCAExpenditureDisp"
        Me.txtCAExpenditureDisp.ReadOnly = True
        Me.txtCAExpenditureDisp.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureDisp.TabIndex = 19
        Me.txtCAExpenditureDisp.Text = "0"
        Me.txtCAExpenditureDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureTransfer
        '
        Me.txtCAExpenditureTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpenditureTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureTransfer.DecimalPoint = 0
        Me.txtCAExpenditureTransfer.Enabled = False
        Me.txtCAExpenditureTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureTransfer.Location = New System.Drawing.Point(249, 145)
        Me.txtCAExpenditureTransfer.Name = "txtCAExpenditureTransfer"
        Me.txtCAExpenditureTransfer.ReadOnly = True
        Me.txtCAExpenditureTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureTransfer.TabIndex = 16
        Me.txtCAExpenditureTransfer.Text = "0"
        Me.txtCAExpenditureTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureHPInstall
        '
        Me.txtCAExpenditureHPInstall.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpenditureHPInstall.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureHPInstall.DecimalPoint = 0
        Me.txtCAExpenditureHPInstall.Enabled = False
        Me.txtCAExpenditureHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureHPInstall.Location = New System.Drawing.Point(249, 120)
        Me.txtCAExpenditureHPInstall.Name = "txtCAExpenditureHPInstall"
        Me.txtCAExpenditureHPInstall.ReadOnly = True
        Me.txtCAExpenditureHPInstall.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureHPInstall.TabIndex = 1
        Me.txtCAExpenditureHPInstall.Text = "0"
        Me.txtCAExpenditureHPInstall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualBalBf
        '
        Me.txtCAResidualBalBf.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualBalBf.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualBalBf.DecimalPoint = 0
        Me.txtCAResidualBalBf.Enabled = False
        Me.txtCAResidualBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualBalBf.Location = New System.Drawing.Point(405, 70)
        Me.txtCAResidualBalBf.Name = "txtCAResidualBalBf"
        Me.txtCAResidualBalBf.ReadOnly = True
        Me.txtCAResidualBalBf.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualBalBf.TabIndex = 8
        Me.txtCAResidualBalBf.Text = "0"
        Me.txtCAResidualBalBf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpdentireBalBf
        '
        Me.txtCAExpdentireBalBf.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpdentireBalBf.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpdentireBalBf.DecimalPoint = 0
        Me.txtCAExpdentireBalBf.Enabled = False
        Me.txtCAExpdentireBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpdentireBalBf.Location = New System.Drawing.Point(249, 70)
        Me.txtCAExpdentireBalBf.Name = "txtCAExpdentireBalBf"
        Me.txtCAExpdentireBalBf.ReadOnly = True
        Me.txtCAExpdentireBalBf.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpdentireBalBf.TabIndex = 7
        Me.txtCAExpdentireBalBf.Text = "0"
        Me.txtCAExpdentireBalBf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAResidualHistAdj
        '
        Me.txtCAResidualHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAResidualHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAResidualHistAdj.DecimalPoint = 0
        Me.txtCAResidualHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAResidualHistAdj.Location = New System.Drawing.Point(405, 45)
        Me.txtCAResidualHistAdj.Name = "txtCAResidualHistAdj"
        Me.txtCAResidualHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtCAResidualHistAdj.TabIndex = 5
        Me.txtCAResidualHistAdj.Text = "0"
        Me.txtCAResidualHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCAExpenditureHistAdj
        '
        Me.txtCAExpenditureHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCAExpenditureHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCAExpenditureHistAdj.DecimalPoint = 0
        Me.txtCAExpenditureHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCAExpenditureHistAdj.Location = New System.Drawing.Point(249, 45)
        Me.txtCAExpenditureHistAdj.Name = "txtCAExpenditureHistAdj"
        Me.txtCAExpenditureHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtCAExpenditureHistAdj.TabIndex = 4
        Me.txtCAExpenditureHistAdj.Text = "0"
        Me.txtCAExpenditureHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCATransfer
        '
        Me.lblCATransfer.AutoSize = True
        Me.lblCATransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCATransfer.Location = New System.Drawing.Point(48, 148)
        Me.lblCATransfer.Name = "lblCATransfer"
        Me.lblCATransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblCATransfer.TabIndex = 15
        Me.lblCATransfer.Text = "Transfer"
        '
        'lblCADisposal
        '
        Me.lblCADisposal.AutoSize = True
        Me.lblCADisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCADisposal.Location = New System.Drawing.Point(48, 173)
        Me.lblCADisposal.Name = "lblCADisposal"
        Me.lblCADisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblCADisposal.TabIndex = 18
        Me.lblCADisposal.Text = "Disposal"
        '
        'lblCAAdditions
        '
        Me.lblCAAdditions.AutoSize = True
        Me.lblCAAdditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAAdditions.Location = New System.Drawing.Point(48, 99)
        Me.lblCAAdditions.Name = "lblCAAdditions"
        Me.lblCAAdditions.Size = New System.Drawing.Size(57, 15)
        Me.lblCAAdditions.TabIndex = 9
        Me.lblCAAdditions.Text = "Additions"
        '
        'lblCABalBf
        '
        Me.lblCABalBf.AutoSize = True
        Me.lblCABalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCABalBf.Location = New System.Drawing.Point(48, 74)
        Me.lblCABalBf.Name = "lblCABalBf"
        Me.lblCABalBf.Size = New System.Drawing.Size(73, 15)
        Me.lblCABalBf.TabIndex = 6
        Me.lblCABalBf.Text = "Balance B/F"
        '
        'lblCAHPInstall
        '
        Me.lblCAHPInstall.AutoSize = True
        Me.lblCAHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAHPInstall.Location = New System.Drawing.Point(48, 124)
        Me.lblCAHPInstall.Name = "lblCAHPInstall"
        Me.lblCAHPInstall.Size = New System.Drawing.Size(87, 15)
        Me.lblCAHPInstall.TabIndex = 12
        Me.lblCAHPInstall.Text = "HP Installment"
        '
        'lblCAAdjustment
        '
        Me.lblCAAdjustment.AutoSize = True
        Me.lblCAAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAAdjustment.Location = New System.Drawing.Point(48, 198)
        Me.lblCAAdjustment.Name = "lblCAAdjustment"
        Me.lblCAAdjustment.Size = New System.Drawing.Size(68, 15)
        Me.lblCAAdjustment.TabIndex = 21
        Me.lblCAAdjustment.Text = "Adjustment"
        '
        'lblCAHistAdj
        '
        Me.lblCAHistAdj.AutoSize = True
        Me.lblCAHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAHistAdj.Location = New System.Drawing.Point(48, 49)
        Me.lblCAHistAdj.Name = "lblCAHistAdj"
        Me.lblCAHistAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblCAHistAdj.TabIndex = 3
        Me.lblCAHistAdj.Text = "Historical Adjustment"
        '
        'lblCAResidual
        '
        Me.lblCAResidual.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCAResidual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAResidual.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblCAResidual.Location = New System.Drawing.Point(385, 7)
        Me.lblCAResidual.Name = "lblCAResidual"
        Me.lblCAResidual.Size = New System.Drawing.Size(130, 35)
        Me.lblCAResidual.TabIndex = 2
        Me.lblCAResidual.Text = "Residual Expenditure"
        Me.lblCAResidual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCAExpenditure
        '
        Me.lblCAExpenditure.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCAExpenditure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAExpenditure.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblCAExpenditure.Location = New System.Drawing.Point(233, 7)
        Me.lblCAExpenditure.Name = "lblCAExpenditure"
        Me.lblCAExpenditure.Size = New System.Drawing.Size(130, 35)
        Me.lblCAExpenditure.TabIndex = 1
        Me.lblCAExpenditure.Text = "Qualifying Expenditure"
        Me.lblCAExpenditure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblCAExpenditure)
        Me.pnlData.Controls.Add(Me.lblCAAA)
        Me.pnlData.Controls.Add(Me.lblCAResidual)
        Me.pnlData.Controls.Add(Me.lblCAIA)
        Me.pnlData.Controls.Add(Me.lblCAHistAdj)
        Me.pnlData.Controls.Add(Me.txtCAAA)
        Me.pnlData.Controls.Add(Me.lblCAAdjustment)
        Me.pnlData.Controls.Add(Me.txtCAIA)
        Me.pnlData.Controls.Add(Me.lblCAHPInstall)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureAddition)
        Me.pnlData.Controls.Add(Me.lblCABalBf)
        Me.pnlData.Controls.Add(Me.txtCAResidualTransfer)
        Me.pnlData.Controls.Add(Me.lblCAAdditions)
        Me.pnlData.Controls.Add(Me.txtCAResidualDisp)
        Me.pnlData.Controls.Add(Me.lblCADisposal)
        Me.pnlData.Controls.Add(Me.txtCAResidualAdj)
        Me.pnlData.Controls.Add(Me.lblCATransfer)
        Me.pnlData.Controls.Add(Me.txtCAResidualAddition)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureHistAdj)
        Me.pnlData.Controls.Add(Me.txtCAResidualHPInstall)
        Me.pnlData.Controls.Add(Me.txtCAResidualHistAdj)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureAdj)
        Me.pnlData.Controls.Add(Me.txtCAExpdentireBalBf)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureDisp)
        Me.pnlData.Controls.Add(Me.txtCAResidualBalBf)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureTransfer)
        Me.pnlData.Controls.Add(Me.txtCAExpenditureHPInstall)
        Me.pnlData.Location = New System.Drawing.Point(18, 225)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(604, 290)
        Me.pnlData.TabIndex = 25
        '
        'Trx_AR_CAEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 552)
        Me.Name = "Trx_AR_CAEntry"
        Me.Text = "Trx_AR_CAEntry"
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
    Friend WithEvents cboCAItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblCAItem As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents txtCAClass As DrateTix.FMerge_TextBox
    Friend WithEvents txtAA As DrateTix.FMerge_NumberBox
    Friend WithEvents txtIA As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAA As System.Windows.Forms.Label
    Friend WithEvents chkFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents lblIA As System.Windows.Forms.Label
    Friend WithEvents lblClassCA As System.Windows.Forms.Label
    Friend WithEvents cboAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents chkAARateFactor As System.Windows.Forms.CheckBox
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblCAExpenditure As System.Windows.Forms.Label
    Friend WithEvents lblCAAA As System.Windows.Forms.Label
    Friend WithEvents lblCAResidual As System.Windows.Forms.Label
    Friend WithEvents lblCAIA As System.Windows.Forms.Label
    Friend WithEvents lblCAHistAdj As System.Windows.Forms.Label
    Friend WithEvents txtCAAA As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCAAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtCAIA As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCAHPInstall As System.Windows.Forms.Label
    Friend WithEvents txtCAExpenditureAddition As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCABalBf As System.Windows.Forms.Label
    Friend WithEvents txtCAResidualTransfer As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCAAdditions As System.Windows.Forms.Label
    Friend WithEvents txtCAResidualDisp As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCADisposal As System.Windows.Forms.Label
    Friend WithEvents txtCAResidualAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCATransfer As System.Windows.Forms.Label
    Friend WithEvents txtCAResidualAddition As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpenditureHistAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAResidualHPInstall As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAResidualHistAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpenditureAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpdentireBalBf As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpenditureDisp As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAResidualBalBf As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpenditureTransfer As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCAExpenditureHPInstall As DrateTix.FMerge_NumberBox
End Class
