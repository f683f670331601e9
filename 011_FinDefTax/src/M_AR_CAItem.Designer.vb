<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_CAItem
    Inherits bsForm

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
        Me.lblSubCategoryLine = New System.Windows.Forms.Label
        Me.lblSubCategory = New System.Windows.Forms.Label
        Me.txtDescription = New DrateTix.FMerge_TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtCAItemCode = New DrateTix.FMerge_TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.chkFilterOption = New System.Windows.Forms.CheckBox
        Me.cboAssetItem = New DrateTix.FMerge_LookUp
        Me.cboSubCat = New DrateTix.FMerge_LookUp
        Me.cboMainCat = New DrateTix.FMerge_LookUp
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.lblItem = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblCAClass = New System.Windows.Forms.Label
        Me.lblDatePurchase = New System.Windows.Forms.Label
        Me.cboCAClass = New DrateTix.FMerge_LookUp
        Me.dpDate = New FMergeControl.FMerge_DatePicker
        Me.chkAARateFactor = New System.Windows.Forms.CheckBox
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
        Me.tabInfomation.Size = New System.Drawing.Size(784, 361)
        Me.tabInfomation.TabStop = False
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(776, 335)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(776, 335)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.chkIsDisposalItem)
        Me.bpnlTabPage.Controls.Add(Me.chkAARateFactor)
        Me.bpnlTabPage.Controls.Add(Me.lblCAClass)
        Me.bpnlTabPage.Controls.Add(Me.lblDatePurchase)
        Me.bpnlTabPage.Controls.Add(Me.cboCAClass)
        Me.bpnlTabPage.Controls.Add(Me.dpDate)
        Me.bpnlTabPage.Controls.Add(Me.chkFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetItem)
        Me.bpnlTabPage.Controls.Add(Me.cboSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblItem)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCat)
        Me.bpnlTabPage.Controls.Add(Me.txtDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblDescription)
        Me.bpnlTabPage.Controls.Add(Me.txtCAItemCode)
        Me.bpnlTabPage.Controls.Add(Me.lblCode)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCategoryLine)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCategory)
        Me.bpnlTabPage.Size = New System.Drawing.Size(770, 329)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCategory, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCategoryLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtCAItemCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.dpDate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboCAClass, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDatePurchase, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCAClass, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkAARateFactor, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkIsDisposalItem, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(770, 25)
        Me.tlbBsForm.TabIndex = 22
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(784, 361)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Capital Allowance Item"
        Me.dgvSummary.AddFormName = "Capital Allowance Item"
        Me.dgvSummary.DGVTitle = "Capital Allowance Item"
        Me.dgvSummary.Size = New System.Drawing.Size(770, 329)
        '
        'lblSubCategoryLine
        '
        Me.lblSubCategoryLine.AutoSize = True
        Me.lblSubCategoryLine.ForeColor = System.Drawing.Color.Gray
        Me.lblSubCategoryLine.Location = New System.Drawing.Point(201, 39)
        Me.lblSubCategoryLine.Name = "lblSubCategoryLine"
        Me.lblSubCategoryLine.Size = New System.Drawing.Size(535, 13)
        Me.lblSubCategoryLine.TabIndex = 2
        Me.lblSubCategoryLine.Text = "________________________________________________________________________________________"
        '
        'lblSubCategory
        '
        Me.lblSubCategory.AutoSize = True
        Me.lblSubCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCategory.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSubCategory.Location = New System.Drawing.Point(18, 39)
        Me.lblSubCategory.Name = "lblSubCategory"
        Me.lblSubCategory.Size = New System.Drawing.Size(179, 15)
        Me.lblSubCategory.TabIndex = 1
        Me.lblSubCategory.Text = "AR Capital Allowance Item "
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.LightYellow
        Me.txtDescription.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDescription.Location = New System.Drawing.Point(190, 190)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(370, 20)
        Me.txtDescription.TabIndex = 15
        Me.txtDescription.Tag = ""
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(42, 194)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(114, 15)
        Me.lblDescription.TabIndex = 14
        Me.lblDescription.Text = "CA Item Description"
        '
        'txtCAItemCode
        '
        Me.txtCAItemCode.BackColor = System.Drawing.Color.LightYellow
        Me.txtCAItemCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtCAItemCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCAItemCode.Location = New System.Drawing.Point(190, 166)
        Me.txtCAItemCode.MaxLength = 20
        Me.txtCAItemCode.Name = "txtCAItemCode"
        Me.txtCAItemCode.Size = New System.Drawing.Size(370, 20)
        Me.txtCAItemCode.TabIndex = 13
        Me.txtCAItemCode.Tag = ""
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCode.Location = New System.Drawing.Point(42, 170)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(81, 15)
        Me.lblCode.TabIndex = 12
        Me.lblCode.Text = "CA Item Code"
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(436, 143)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 11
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
        Me.cboAssetItem.Location = New System.Drawing.Point(190, 141)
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
        Me.cboAssetItem.TabIndex = 10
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
        Me.cboSubCat.Location = New System.Drawing.Point(190, 116)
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
        Me.cboSubCat.TabIndex = 8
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
        Me.cboMainCat.Location = New System.Drawing.Point(190, 91)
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
        Me.cboMainCat.TabIndex = 6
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
        Me.cboAssetType.Location = New System.Drawing.Point(190, 66)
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
        Me.cboAssetType.TabIndex = 4
        Me.cboAssetType.WhereClause = Nothing
        '
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(42, 118)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 7
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(42, 70)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 3
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(42, 143)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 9
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(42, 93)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 5
        Me.lblMainCat.Text = "Main Category"
        '
        'lblCAClass
        '
        Me.lblCAClass.AutoSize = True
        Me.lblCAClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAClass.Location = New System.Drawing.Point(42, 241)
        Me.lblCAClass.Name = "lblCAClass"
        Me.lblCAClass.Size = New System.Drawing.Size(55, 15)
        Me.lblCAClass.TabIndex = 18
        Me.lblCAClass.Text = "CA Class"
        '
        'lblDatePurchase
        '
        Me.lblDatePurchase.AutoSize = True
        Me.lblDatePurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDatePurchase.Location = New System.Drawing.Point(42, 216)
        Me.lblDatePurchase.Name = "lblDatePurchase"
        Me.lblDatePurchase.Size = New System.Drawing.Size(101, 15)
        Me.lblDatePurchase.TabIndex = 16
        Me.lblDatePurchase.Text = "Date of Purchase"
        '
        'cboCAClass
        '
        Me.cboCAClass.AddFormDescription = Nothing
        Me.cboCAClass.AddFormName = Nothing
        Me.cboCAClass.AllowTextValidating = True
        Me.cboCAClass.assemblyName = Nothing
        Me.cboCAClass.BackColor = System.Drawing.Color.Transparent
        Me.cboCAClass.ConnectionString = Nothing
        Me.cboCAClass.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboCAClass.DecimalPoint = 0
        Me.cboCAClass.IncludeField = Nothing
        Me.cboCAClass.IncludeID = False
        Me.cboCAClass.Location = New System.Drawing.Point(190, 238)
        Me.cboCAClass.LookupDataBinding = Nothing
        Me.cboCAClass.MaxLength = Nothing
        Me.cboCAClass.Name = "cboCAClass"
        Me.cboCAClass.OrderBy = Nothing
        Me.cboCAClass.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboCAClass.ReturnValue = Nothing
        Me.cboCAClass.RowsPerPage = 0
        Me.cboCAClass.SetQuerry = Nothing
        Me.cboCAClass.Size = New System.Drawing.Size(370, 21)
        Me.cboCAClass.StarRankingField = Nothing
        Me.cboCAClass.TabIndex = 19
        Me.cboCAClass.WhereClause = Nothing
        '
        'dpDate
        '
        Me.dpDate.CustomFormat = "dd MMM yyyy"
        Me.dpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpDate.Location = New System.Drawing.Point(190, 214)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Size = New System.Drawing.Size(151, 20)
        Me.dpDate.TabIndex = 17
        '
        'chkAARateFactor
        '
        Me.chkAARateFactor.AutoSize = True
        Me.chkAARateFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAARateFactor.Location = New System.Drawing.Point(42, 265)
        Me.chkAARateFactor.Name = "chkAARateFactor"
        Me.chkAARateFactor.Size = New System.Drawing.Size(189, 19)
        Me.chkAARateFactor.TabIndex = 20
        Me.chkAARateFactor.Text = "Annual Allowance Rate Factor"
        Me.chkAARateFactor.UseVisualStyleBackColor = True
        '
        'chkIsDisposalItem
        '
        Me.chkIsDisposalItem.AutoSize = True
        Me.chkIsDisposalItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIsDisposalItem.Location = New System.Drawing.Point(42, 290)
        Me.chkIsDisposalItem.Name = "chkIsDisposalItem"
        Me.chkIsDisposalItem.Size = New System.Drawing.Size(105, 19)
        Me.chkIsDisposalItem.TabIndex = 21
        Me.chkIsDisposalItem.Text = "Disposed Item"
        Me.chkIsDisposalItem.UseVisualStyleBackColor = True
        '
        'M_AR_CAItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 361)
        Me.Name = "M_AR_CAItem"
        Me.Text = "M_AR_CAItem"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSubCategoryLine As System.Windows.Forms.Label
    Friend WithEvents lblSubCategory As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DrateTix.FMerge_TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtCAItemCode As DrateTix.FMerge_TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents chkFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblCAClass As System.Windows.Forms.Label
    Friend WithEvents lblDatePurchase As System.Windows.Forms.Label
    Friend WithEvents cboCAClass As DrateTix.FMerge_LookUp
    Friend WithEvents dpDate As FMergeControl.FMerge_DatePicker
    Friend WithEvents chkAARateFactor As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsDisposalItem As System.Windows.Forms.CheckBox
End Class
