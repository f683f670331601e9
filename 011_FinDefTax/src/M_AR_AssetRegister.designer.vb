<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_AssetRegister
    Inherits FinDefTax.bsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtAssetCode = New DrateTix.FMerge_TextBox
        Me.lblAssetCode = New System.Windows.Forms.Label
        Me.lblMainCategoryLine = New System.Windows.Forms.Label
        Me.lblMainCategory = New System.Windows.Forms.Label
        Me.txtDescription = New DrateTix.FMerge_TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.cboMainCat = New DrateTix.FMerge_LookUp
        Me.cboSubCat = New DrateTix.FMerge_LookUp
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.cboLocation = New DrateTix.FMerge_LookUp
        Me.cboDepartment = New DrateTix.FMerge_LookUp
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblDiv = New System.Windows.Forms.Label
        Me.rbtnDenominator = New System.Windows.Forms.RadioButton
        Me.rbtnPercentage = New System.Windows.Forms.RadioButton
        Me.txtDenominator = New DrateTix.FMerge_NumberBox
        Me.txtNumerator = New DrateTix.FMerge_NumberBox
        Me.txtDepreciationRate = New DrateTix.FMerge_NumberBox
        Me.txtThreshold = New DrateTix.FMerge_NumberBox
        Me.lblDepreciation = New System.Windows.Forms.Label
        Me.cboTypeofFinance = New DrateTix.FMerge_LookUp
        Me.lblTypeofFinance = New System.Windows.Forms.Label
        Me.lblThreshold = New System.Windows.Forms.Label
        Me.chkNetBookValueRetriction = New System.Windows.Forms.CheckBox
        Me.chkRetrictCF = New System.Windows.Forms.CheckBox
        Me.chkUseThreshold = New System.Windows.Forms.CheckBox
        Me.cboNetBookValueRestriction = New DrateTix.FMerge_LookUp
        Me.numNetBookValueRestriction = New DrateTix.FMerge_NumberBox
        Me.chkIsDisposalItem = New System.Windows.Forms.CheckBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(784, 547)
        Me.tabInfomation.TabStop = False
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(776, 521)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(776, 521)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.chkIsDisposalItem)
        Me.bpnlTabPage.Controls.Add(Me.numNetBookValueRestriction)
        Me.bpnlTabPage.Controls.Add(Me.cboNetBookValueRestriction)
        Me.bpnlTabPage.Controls.Add(Me.chkNetBookValueRetriction)
        Me.bpnlTabPage.Controls.Add(Me.chkRetrictCF)
        Me.bpnlTabPage.Controls.Add(Me.chkUseThreshold)
        Me.bpnlTabPage.Controls.Add(Me.lblThreshold)
        Me.bpnlTabPage.Controls.Add(Me.lblTypeofFinance)
        Me.bpnlTabPage.Controls.Add(Me.cboTypeofFinance)
        Me.bpnlTabPage.Controls.Add(Me.lblDepreciation)
        Me.bpnlTabPage.Controls.Add(Me.txtThreshold)
        Me.bpnlTabPage.Controls.Add(Me.txtDepreciationRate)
        Me.bpnlTabPage.Controls.Add(Me.txtNumerator)
        Me.bpnlTabPage.Controls.Add(Me.txtDenominator)
        Me.bpnlTabPage.Controls.Add(Me.lblPercent)
        Me.bpnlTabPage.Controls.Add(Me.lblDiv)
        Me.bpnlTabPage.Controls.Add(Me.rbtnDenominator)
        Me.bpnlTabPage.Controls.Add(Me.rbtnPercentage)
        Me.bpnlTabPage.Controls.Add(Me.cboDepartment)
        Me.bpnlTabPage.Controls.Add(Me.cboLocation)
        Me.bpnlTabPage.Controls.Add(Me.cboBizSource)
        Me.bpnlTabPage.Controls.Add(Me.cboSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblLocation)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCat)
        Me.bpnlTabPage.Controls.Add(Me.lblBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblDepartment)
        Me.bpnlTabPage.Controls.Add(Me.txtDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblDescription)
        Me.bpnlTabPage.Controls.Add(Me.txtAssetCode)
        Me.bpnlTabPage.Controls.Add(Me.lblAssetCode)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCategoryLine)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCategory)
        Me.bpnlTabPage.Size = New System.Drawing.Size(770, 515)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCategory, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCategoryLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAssetCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtAssetCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDepartment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblLocation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboLocation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboDepartment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.rbtnPercentage, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.rbtnDenominator, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDiv, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPercent, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDenominator, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtNumerator, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDepreciationRate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtThreshold, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDepreciation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboTypeofFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblTypeofFinance, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblThreshold, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkUseThreshold, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkRetrictCF, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkNetBookValueRetriction, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboNetBookValueRestriction, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.numNetBookValueRestriction, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkIsDisposalItem, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(770, 25)
        Me.tlbBsForm.TabIndex = 37
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(784, 547)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "AR Item"
        Me.dgvSummary.AddFormName = "AR Item"
        Me.dgvSummary.DGVTitle = "Asset Register (AR)"
        Me.dgvSummary.Size = New System.Drawing.Size(770, 515)
        '
        'txtAssetCode
        '
        Me.txtAssetCode.BackColor = System.Drawing.Color.LightYellow
        Me.txtAssetCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtAssetCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAssetCode.Location = New System.Drawing.Point(218, 138)
        Me.txtAssetCode.MaxLength = 20
        Me.txtAssetCode.Name = "txtAssetCode"
        Me.txtAssetCode.Size = New System.Drawing.Size(370, 20)
        Me.txtAssetCode.TabIndex = 10
        Me.txtAssetCode.Tag = My.Resources.errorMessage.MissingTBWorksheet
        '
        'lblAssetCode
        '
        Me.lblAssetCode.AutoSize = True
        Me.lblAssetCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetCode.Location = New System.Drawing.Point(80, 140)
        Me.lblAssetCode.Name = "lblAssetCode"
        Me.lblAssetCode.Size = New System.Drawing.Size(68, 15)
        Me.lblAssetCode.TabIndex = 9
        Me.lblAssetCode.Text = "Asset Code"
        '
        'lblMainCategoryLine
        '
        Me.lblMainCategoryLine.AutoSize = True
        Me.lblMainCategoryLine.ForeColor = System.Drawing.Color.Gray
        Me.lblMainCategoryLine.Location = New System.Drawing.Point(170, 33)
        Me.lblMainCategoryLine.Name = "lblMainCategoryLine"
        Me.lblMainCategoryLine.Size = New System.Drawing.Size(547, 13)
        Me.lblMainCategoryLine.TabIndex = 2
        Me.lblMainCategoryLine.Text = "__________________________________________________________________________________________"
        '
        'lblMainCategory
        '
        Me.lblMainCategory.AutoSize = True
        Me.lblMainCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCategory.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblMainCategory.Location = New System.Drawing.Point(44, 33)
        Me.lblMainCategory.Name = "lblMainCategory"
        Me.lblMainCategory.Size = New System.Drawing.Size(121, 15)
        Me.lblMainCategory.TabIndex = 1
        Me.lblMainCategory.Text = "AR Asset Register"
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.LightYellow
        Me.txtDescription.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDescription.Location = New System.Drawing.Point(218, 164)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(370, 20)
        Me.txtDescription.TabIndex = 12
        Me.txtDescription.Tag = My.Resources.errorMessage.MissingTBWorksheet
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(80, 167)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(101, 15)
        Me.lblDescription.TabIndex = 11
        Me.lblDescription.Text = "Asset Description"
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepartment.Location = New System.Drawing.Point(80, 247)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(114, 15)
        Me.lblDepartment.TabIndex = 17
        Me.lblDepartment.Text = "Department Source"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(80, 60)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 3
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(80, 193)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 13
        Me.lblBizSource.Text = "Business Source"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(80, 88)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 5
        Me.lblMainCat.Text = "Main Category"
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(80, 220)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(96, 15)
        Me.lblLocation.TabIndex = 15
        Me.lblLocation.Text = "Location Source"
        '
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(80, 114)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 7
        Me.lblSubCat.Text = "Sub Category"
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
        Me.cboAssetType.Location = New System.Drawing.Point(218, 57)
        Me.cboAssetType.LookupDataBinding = Nothing
        Me.cboAssetType.MaxLength = Nothing
        Me.cboAssetType.Name = "cboAssetType"
        Me.cboAssetType.OrderBy = Nothing
        Me.cboAssetType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboAssetType.ReturnValue = Nothing
        Me.cboAssetType.RowsPerPage = 0
        Me.cboAssetType.SetQuerry = Nothing
        Me.cboAssetType.Size = New System.Drawing.Size(370, 21)
        Me.cboAssetType.StarRankingField = Nothing
        Me.cboAssetType.TabIndex = 4
        Me.cboAssetType.WhereClause = Nothing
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
        Me.cboMainCat.IncludeField = Nothing
        Me.cboMainCat.IncludeID = False
        Me.cboMainCat.Location = New System.Drawing.Point(218, 84)
        Me.cboMainCat.LookupDataBinding = Nothing
        Me.cboMainCat.MaxLength = Nothing
        Me.cboMainCat.Name = "cboMainCat"
        Me.cboMainCat.OrderBy = Nothing
        Me.cboMainCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboMainCat.ReturnValue = Nothing
        Me.cboMainCat.RowsPerPage = 0
        Me.cboMainCat.SetQuerry = Nothing
        Me.cboMainCat.Size = New System.Drawing.Size(370, 21)
        Me.cboMainCat.StarRankingField = Nothing
        Me.cboMainCat.TabIndex = 6
        Me.cboMainCat.WhereClause = Nothing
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
        Me.cboSubCat.IncludeField = Nothing
        Me.cboSubCat.IncludeID = False
        Me.cboSubCat.Location = New System.Drawing.Point(218, 111)
        Me.cboSubCat.LookupDataBinding = Nothing
        Me.cboSubCat.MaxLength = Nothing
        Me.cboSubCat.Name = "cboSubCat"
        Me.cboSubCat.OrderBy = Nothing
        Me.cboSubCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboSubCat.ReturnValue = Nothing
        Me.cboSubCat.RowsPerPage = 0
        Me.cboSubCat.SetQuerry = Nothing
        Me.cboSubCat.Size = New System.Drawing.Size(370, 21)
        Me.cboSubCat.StarRankingField = Nothing
        Me.cboSubCat.TabIndex = 8
        Me.cboSubCat.WhereClause = Nothing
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
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(218, 190)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(370, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 14
        Me.cboBizSource.WhereClause = Nothing
        '
        'cboLocation
        '
        Me.cboLocation.AddFormDescription = Nothing
        Me.cboLocation.AddFormName = Nothing
        Me.cboLocation.AllowTextValidating = True
        Me.cboLocation.assemblyName = Nothing
        Me.cboLocation.BackColor = System.Drawing.Color.Transparent
        Me.cboLocation.ConnectionString = Nothing
        Me.cboLocation.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboLocation.DecimalPoint = 0
        Me.cboLocation.IncludeField = Nothing
        Me.cboLocation.IncludeID = False
        Me.cboLocation.Location = New System.Drawing.Point(218, 217)
        Me.cboLocation.LookupDataBinding = Nothing
        Me.cboLocation.MaxLength = Nothing
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.OrderBy = Nothing
        Me.cboLocation.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboLocation.ReturnValue = Nothing
        Me.cboLocation.RowsPerPage = 0
        Me.cboLocation.SetQuerry = Nothing
        Me.cboLocation.Size = New System.Drawing.Size(370, 21)
        Me.cboLocation.StarRankingField = Nothing
        Me.cboLocation.TabIndex = 16
        Me.cboLocation.WhereClause = Nothing
        '
        'cboDepartment
        '
        Me.cboDepartment.AddFormDescription = Nothing
        Me.cboDepartment.AddFormName = Nothing
        Me.cboDepartment.AllowTextValidating = True
        Me.cboDepartment.assemblyName = Nothing
        Me.cboDepartment.BackColor = System.Drawing.Color.Transparent
        Me.cboDepartment.ConnectionString = Nothing
        Me.cboDepartment.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboDepartment.DecimalPoint = 0
        Me.cboDepartment.IncludeField = Nothing
        Me.cboDepartment.IncludeID = False
        Me.cboDepartment.Location = New System.Drawing.Point(218, 244)
        Me.cboDepartment.LookupDataBinding = Nothing
        Me.cboDepartment.MaxLength = Nothing
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.OrderBy = Nothing
        Me.cboDepartment.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboDepartment.ReturnValue = Nothing
        Me.cboDepartment.RowsPerPage = 0
        Me.cboDepartment.SetQuerry = Nothing
        Me.cboDepartment.Size = New System.Drawing.Size(370, 21)
        Me.cboDepartment.StarRankingField = Nothing
        Me.cboDepartment.TabIndex = 18
        Me.cboDepartment.WhereClause = Nothing
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.Location = New System.Drawing.Point(353, 274)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(19, 15)
        Me.lblPercent.TabIndex = 22
        Me.lblPercent.Text = "%"
        '
        'lblDiv
        '
        Me.lblDiv.AutoSize = True
        Me.lblDiv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiv.Location = New System.Drawing.Point(354, 301)
        Me.lblDiv.Name = "lblDiv"
        Me.lblDiv.Size = New System.Drawing.Size(11, 15)
        Me.lblDiv.TabIndex = 25
        Me.lblDiv.Text = "/"
        '
        'rbtnDenominator
        '
        Me.rbtnDenominator.AutoSize = True
        Me.rbtnDenominator.Location = New System.Drawing.Point(220, 301)
        Me.rbtnDenominator.Name = "rbtnDenominator"
        Me.rbtnDenominator.Size = New System.Drawing.Size(14, 13)
        Me.rbtnDenominator.TabIndex = 23
        Me.rbtnDenominator.TabStop = True
        Me.rbtnDenominator.UseVisualStyleBackColor = True
        '
        'rbtnPercentage
        '
        Me.rbtnPercentage.AutoSize = True
        Me.rbtnPercentage.Checked = True
        Me.rbtnPercentage.Location = New System.Drawing.Point(220, 276)
        Me.rbtnPercentage.Name = "rbtnPercentage"
        Me.rbtnPercentage.Size = New System.Drawing.Size(14, 13)
        Me.rbtnPercentage.TabIndex = 20
        Me.rbtnPercentage.TabStop = True
        Me.rbtnPercentage.UseVisualStyleBackColor = True
        '
        'txtDenominator
        '
        Me.txtDenominator.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtDenominator.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDenominator.DecimalPoint = 0
        Me.txtDenominator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDenominator.Location = New System.Drawing.Point(252, 298)
        Me.txtDenominator.Name = "txtDenominator"
        Me.txtDenominator.Size = New System.Drawing.Size(100, 21)
        Me.txtDenominator.TabIndex = 24
        Me.txtDenominator.Text = "0"
        Me.txtDenominator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumerator
        '
        Me.txtNumerator.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtNumerator.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNumerator.DecimalPoint = 0
        Me.txtNumerator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumerator.Location = New System.Drawing.Point(371, 298)
        Me.txtNumerator.Name = "txtNumerator"
        Me.txtNumerator.Size = New System.Drawing.Size(100, 21)
        Me.txtNumerator.TabIndex = 26
        Me.txtNumerator.Text = "0"
        Me.txtNumerator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDepreciationRate
        '
        Me.txtDepreciationRate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtDepreciationRate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtDepreciationRate.DecimalPoint = 2
        Me.txtDepreciationRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDepreciationRate.Location = New System.Drawing.Point(252, 271)
        Me.txtDepreciationRate.Name = "txtDepreciationRate"
        Me.txtDepreciationRate.Size = New System.Drawing.Size(100, 21)
        Me.txtDepreciationRate.TabIndex = 21
        Me.txtDepreciationRate.Text = "0"
        Me.txtDepreciationRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtThreshold
        '
        Me.txtThreshold.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtThreshold.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtThreshold.DecimalPoint = 0
        Me.txtThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThreshold.Location = New System.Drawing.Point(218, 352)
        Me.txtThreshold.Name = "txtThreshold"
        Me.txtThreshold.Size = New System.Drawing.Size(149, 21)
        Me.txtThreshold.TabIndex = 30
        Me.txtThreshold.Text = "0"
        Me.txtThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDepreciation
        '
        Me.lblDepreciation.AutoSize = True
        Me.lblDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepreciation.Location = New System.Drawing.Point(80, 274)
        Me.lblDepreciation.Name = "lblDepreciation"
        Me.lblDepreciation.Size = New System.Drawing.Size(106, 15)
        Me.lblDepreciation.TabIndex = 19
        Me.lblDepreciation.Text = "Depreciation Rate"
        '
        'cboTypeofFinance
        '
        Me.cboTypeofFinance.AddFormDescription = Nothing
        Me.cboTypeofFinance.AddFormName = Nothing
        Me.cboTypeofFinance.AllowTextValidating = True
        Me.cboTypeofFinance.assemblyName = Nothing
        Me.cboTypeofFinance.BackColor = System.Drawing.Color.Transparent
        Me.cboTypeofFinance.ConnectionString = Nothing
        Me.cboTypeofFinance.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboTypeofFinance.DecimalPoint = 0
        Me.cboTypeofFinance.IncludeField = Nothing
        Me.cboTypeofFinance.IncludeID = False
        Me.cboTypeofFinance.Location = New System.Drawing.Point(218, 325)
        Me.cboTypeofFinance.LookupDataBinding = Nothing
        Me.cboTypeofFinance.MaxLength = Nothing
        Me.cboTypeofFinance.Name = "cboTypeofFinance"
        Me.cboTypeofFinance.OrderBy = Nothing
        Me.cboTypeofFinance.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboTypeofFinance.ReturnValue = Nothing
        Me.cboTypeofFinance.RowsPerPage = 0
        Me.cboTypeofFinance.SetQuerry = Nothing
        Me.cboTypeofFinance.Size = New System.Drawing.Size(370, 21)
        Me.cboTypeofFinance.StarRankingField = Nothing
        Me.cboTypeofFinance.TabIndex = 28
        Me.cboTypeofFinance.WhereClause = Nothing
        '
        'lblTypeofFinance
        '
        Me.lblTypeofFinance.AutoSize = True
        Me.lblTypeofFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeofFinance.Location = New System.Drawing.Point(80, 328)
        Me.lblTypeofFinance.Name = "lblTypeofFinance"
        Me.lblTypeofFinance.Size = New System.Drawing.Size(103, 15)
        Me.lblTypeofFinance.TabIndex = 27
        Me.lblTypeofFinance.Text = "Type of Financing"
        '
        'lblThreshold
        '
        Me.lblThreshold.AutoSize = True
        Me.lblThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblThreshold.Location = New System.Drawing.Point(80, 355)
        Me.lblThreshold.Name = "lblThreshold"
        Me.lblThreshold.Size = New System.Drawing.Size(107, 15)
        Me.lblThreshold.TabIndex = 29
        Me.lblThreshold.Text = "Threshold Amount"
        '
        'chkNetBookValueRetriction
        '
        Me.chkNetBookValueRetriction.AutoSize = True
        Me.chkNetBookValueRetriction.Location = New System.Drawing.Point(83, 451)
        Me.chkNetBookValueRetriction.Name = "chkNetBookValueRetriction"
        Me.chkNetBookValueRetriction.Size = New System.Drawing.Size(198, 17)
        Me.chkNetBookValueRetriction.TabIndex = 34
        Me.chkNetBookValueRetriction.Text = "Minimum Net Book Value Restriction"
        Me.chkNetBookValueRetriction.UseVisualStyleBackColor = True
        '
        'chkRetrictCF
        '
        Me.chkRetrictCF.AutoSize = True
        Me.chkRetrictCF.Checked = True
        Me.chkRetrictCF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRetrictCF.Location = New System.Drawing.Point(83, 405)
        Me.chkRetrictCF.Name = "chkRetrictCF"
        Me.chkRetrictCF.Size = New System.Drawing.Size(236, 17)
        Me.chkRetrictCF.TabIndex = 32
        Me.chkRetrictCF.Text = "Restrict balance carried forward by threshold"
        Me.chkRetrictCF.UseVisualStyleBackColor = True
        '
        'chkUseThreshold
        '
        Me.chkUseThreshold.AutoSize = True
        Me.chkUseThreshold.Checked = True
        Me.chkUseThreshold.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseThreshold.Location = New System.Drawing.Point(83, 382)
        Me.chkUseThreshold.Name = "chkUseThreshold"
        Me.chkUseThreshold.Size = New System.Drawing.Size(167, 17)
        Me.chkUseThreshold.TabIndex = 31
        Me.chkUseThreshold.Text = "Use threshold for depreciation"
        Me.chkUseThreshold.UseVisualStyleBackColor = True
        '
        'cboNetBookValueRestriction
        '
        Me.cboNetBookValueRestriction.AddFormDescription = Nothing
        Me.cboNetBookValueRestriction.AddFormName = Nothing
        Me.cboNetBookValueRestriction.AllowTextValidating = True
        Me.cboNetBookValueRestriction.assemblyName = Nothing
        Me.cboNetBookValueRestriction.BackColor = System.Drawing.Color.Transparent
        Me.cboNetBookValueRestriction.ConnectionString = Nothing
        Me.cboNetBookValueRestriction.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboNetBookValueRestriction.DecimalPoint = 0
        Me.cboNetBookValueRestriction.IncludeField = Nothing
        Me.cboNetBookValueRestriction.IncludeID = False
        Me.cboNetBookValueRestriction.Location = New System.Drawing.Point(139, 476)
        Me.cboNetBookValueRestriction.LookupDataBinding = Nothing
        Me.cboNetBookValueRestriction.MaxLength = Nothing
        Me.cboNetBookValueRestriction.Name = "cboNetBookValueRestriction"
        Me.cboNetBookValueRestriction.OrderBy = Nothing
        Me.cboNetBookValueRestriction.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboNetBookValueRestriction.ReturnValue = Nothing
        Me.cboNetBookValueRestriction.RowsPerPage = 0
        Me.cboNetBookValueRestriction.SetQuerry = Nothing
        Me.cboNetBookValueRestriction.Size = New System.Drawing.Size(194, 21)
        Me.cboNetBookValueRestriction.StarRankingField = Nothing
        Me.cboNetBookValueRestriction.TabIndex = 35
        Me.cboNetBookValueRestriction.Visible = False
        Me.cboNetBookValueRestriction.WhereClause = Nothing
        '
        'numNetBookValueRestriction
        '
        Me.numNetBookValueRestriction.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.numNetBookValueRestriction.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.numNetBookValueRestriction.DecimalPoint = 0
        Me.numNetBookValueRestriction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numNetBookValueRestriction.Location = New System.Drawing.Point(357, 476)
        Me.numNetBookValueRestriction.Name = "numNetBookValueRestriction"
        Me.numNetBookValueRestriction.Size = New System.Drawing.Size(100, 21)
        Me.numNetBookValueRestriction.TabIndex = 36
        Me.numNetBookValueRestriction.Text = "0"
        Me.numNetBookValueRestriction.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numNetBookValueRestriction.Visible = False
        '
        'chkIsDisposalItem
        '
        Me.chkIsDisposalItem.AutoSize = True
        Me.chkIsDisposalItem.Location = New System.Drawing.Point(83, 428)
        Me.chkIsDisposalItem.Name = "chkIsDisposalItem"
        Me.chkIsDisposalItem.Size = New System.Drawing.Size(93, 17)
        Me.chkIsDisposalItem.TabIndex = 33
        Me.chkIsDisposalItem.Text = "Disposed Item"
        Me.chkIsDisposalItem.UseVisualStyleBackColor = True
        '
        'M_AR_AssetRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 547)
        Me.Name = "M_AR_AssetRegister"
        Me.Text = "M_AR_AssetRegister"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtAssetCode As DrateTix.FMerge_TextBox
    Friend WithEvents lblAssetCode As System.Windows.Forms.Label
    Friend WithEvents lblMainCategoryLine As System.Windows.Forms.Label
    Friend WithEvents lblMainCategory As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DrateTix.FMerge_TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboDepartment As DrateTix.FMerge_LookUp
    Friend WithEvents cboLocation As DrateTix.FMerge_LookUp
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents txtDepreciationRate As DrateTix.FMerge_NumberBox
    Friend WithEvents txtNumerator As DrateTix.FMerge_NumberBox
    Friend WithEvents txtDenominator As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents lblDiv As System.Windows.Forms.Label
    Friend WithEvents rbtnDenominator As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents txtThreshold As DrateTix.FMerge_NumberBox
    Friend WithEvents lblDepreciation As System.Windows.Forms.Label
    Friend WithEvents cboTypeofFinance As DrateTix.FMerge_LookUp
    Friend WithEvents lblThreshold As System.Windows.Forms.Label
    Friend WithEvents lblTypeofFinance As System.Windows.Forms.Label
    Friend WithEvents chkNetBookValueRetriction As System.Windows.Forms.CheckBox
    Friend WithEvents chkRetrictCF As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseThreshold As System.Windows.Forms.CheckBox
    Friend WithEvents numNetBookValueRestriction As DrateTix.FMerge_NumberBox
    Friend WithEvents cboNetBookValueRestriction As DrateTix.FMerge_LookUp
    Friend WithEvents chkIsDisposalItem As System.Windows.Forms.CheckBox
End Class
