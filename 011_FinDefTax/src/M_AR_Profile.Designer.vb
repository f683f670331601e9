<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_Profile
    Inherits FinDefTax.bsFormSingle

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
        Me.lblDetailLine = New System.Windows.Forms.Label
        Me.lblDetail = New System.Windows.Forms.Label
        Me.lblCompany = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtGroupName = New DrateTix.FMerge_TextBox
        Me.lblGroupName = New System.Windows.Forms.Label
        Me.tabpSegment = New System.Windows.Forms.TabPage
        Me.bpnlSegment = New VbPowerPack.BlendPanel
        Me.lblDefaultSegmentLine = New System.Windows.Forms.Label
        Me.lblDefaultSegment = New System.Windows.Forms.Label
        Me.cboDepartment = New DrateTix.FMerge_LookUp
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.cboLocation = New DrateTix.FMerge_LookUp
        Me.lblLocation = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.TabDetails = New System.Windows.Forms.TabControl
        Me.tabpCA = New System.Windows.Forms.TabPage
        Me.bpnlCA = New VbPowerPack.BlendPanel
        Me.lblCASettingLine = New System.Windows.Forms.Label
        Me.lblCASetting = New System.Windows.Forms.Label
        Me.chkClaimIADispose = New System.Windows.Forms.CheckBox
        Me.tabpDefault = New System.Windows.Forms.TabPage
        Me.bpnlDefault = New VbPowerPack.BlendPanel
        Me.lblPioneerStausPercentageSign = New System.Windows.Forms.Label
        Me.txtPioneerStatusPercentage = New DrateTix.FMerge_NumberBox
        Me.lblPioneerStatusPercentage = New System.Windows.Forms.Label
        Me.lblDefaultValueLine = New System.Windows.Forms.Label
        Me.lblDefaultValue = New System.Windows.Forms.Label
        Me.lblNonDeductExpPercentageOffsetSign = New System.Windows.Forms.Label
        Me.txtNonDeductExpPercentageOffset = New DrateTix.FMerge_NumberBox
        Me.lblNonDeductExpPercentageOffset = New System.Windows.Forms.Label
        Me.bpnlBsForm.SuspendLayout()
        Me.tabpSegment.SuspendLayout()
        Me.bpnlSegment.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.tabpCA.SuspendLayout()
        Me.bpnlCA.SuspendLayout()
        Me.tabpDefault.SuspendLayout()
        Me.bpnlDefault.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.lblDetailLine)
        Me.bpnlBsForm.Controls.Add(Me.lblDetail)
        Me.bpnlBsForm.Controls.Add(Me.TabDetails)
        Me.bpnlBsForm.Controls.Add(Me.lblCompany)
        Me.bpnlBsForm.Controls.Add(Me.Label13)
        Me.bpnlBsForm.Controls.Add(Me.txtGroupName)
        Me.bpnlBsForm.Controls.Add(Me.lblGroupName)
        Me.bpnlBsForm.Size = New System.Drawing.Size(724, 412)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblGroupName, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.txtGroupName, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.Label13, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblCompany, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.TabDetails, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblDetail, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblDetailLine, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowCloseButton = False
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.ShowProcessButton = False
        Me.tlbBsForm.ShowSaveNCloseButton = True
        Me.tlbBsForm.Size = New System.Drawing.Size(724, 25)
        Me.tlbBsForm.TabIndex = 8
        '
        'lblDetailLine
        '
        Me.lblDetailLine.AutoSize = True
        Me.lblDetailLine.BackColor = System.Drawing.Color.Transparent
        Me.lblDetailLine.ForeColor = System.Drawing.Color.Gray
        Me.lblDetailLine.Location = New System.Drawing.Point(61, 90)
        Me.lblDetailLine.Name = "lblDetailLine"
        Me.lblDetailLine.Size = New System.Drawing.Size(595, 13)
        Me.lblDetailLine.TabIndex = 6
        Me.lblDetailLine.Text = "__________________________________________________________________________________________________"
        '
        'lblDetail
        '
        Me.lblDetail.AutoSize = True
        Me.lblDetail.BackColor = System.Drawing.Color.Transparent
        Me.lblDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDetail.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDetail.Location = New System.Drawing.Point(6, 94)
        Me.lblDetail.Name = "lblDetail"
        Me.lblDetail.Size = New System.Drawing.Size(52, 15)
        Me.lblDetail.TabIndex = 5
        Me.lblDetail.Text = "Details"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCompany.Location = New System.Drawing.Point(6, 33)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(66, 15)
        Me.lblCompany.TabIndex = 1
        Me.lblCompany.Text = "Company"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(61, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(595, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "__________________________________________________________________________________________________"
        '
        'txtGroupName
        '
        Me.txtGroupName.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtGroupName.Location = New System.Drawing.Point(195, 58)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(400, 20)
        Me.txtGroupName.TabIndex = 4
        Me.txtGroupName.Tag = "GroupName"
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.BackColor = System.Drawing.Color.Transparent
        Me.lblGroupName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblGroupName.Location = New System.Drawing.Point(64, 60)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(99, 15)
        Me.lblGroupName.TabIndex = 3
        Me.lblGroupName.Text = "Company  Name"
        '
        'tabpSegment
        '
        Me.tabpSegment.Controls.Add(Me.bpnlSegment)
        Me.tabpSegment.Location = New System.Drawing.Point(4, 22)
        Me.tabpSegment.Name = "tabpSegment"
        Me.tabpSegment.Size = New System.Drawing.Size(702, 264)
        Me.tabpSegment.TabIndex = 10
        Me.tabpSegment.Text = "Segment Setting"
        Me.tabpSegment.UseVisualStyleBackColor = True
        '
        'bpnlSegment
        '
        Me.bpnlSegment.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.ToCenter, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.bpnlSegment.Controls.Add(Me.lblDefaultSegmentLine)
        Me.bpnlSegment.Controls.Add(Me.lblDefaultSegment)
        Me.bpnlSegment.Controls.Add(Me.cboDepartment)
        Me.bpnlSegment.Controls.Add(Me.lblDepartment)
        Me.bpnlSegment.Controls.Add(Me.cboLocation)
        Me.bpnlSegment.Controls.Add(Me.lblLocation)
        Me.bpnlSegment.Controls.Add(Me.cboBizSource)
        Me.bpnlSegment.Controls.Add(Me.lblBizSource)
        Me.bpnlSegment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpnlSegment.Location = New System.Drawing.Point(0, 0)
        Me.bpnlSegment.Name = "bpnlSegment"
        Me.bpnlSegment.Size = New System.Drawing.Size(702, 264)
        Me.bpnlSegment.TabIndex = 0
        '
        'lblDefaultSegmentLine
        '
        Me.lblDefaultSegmentLine.AutoSize = True
        Me.lblDefaultSegmentLine.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultSegmentLine.ForeColor = System.Drawing.Color.Gray
        Me.lblDefaultSegmentLine.Location = New System.Drawing.Point(127, 10)
        Me.lblDefaultSegmentLine.Name = "lblDefaultSegmentLine"
        Me.lblDefaultSegmentLine.Size = New System.Drawing.Size(565, 13)
        Me.lblDefaultSegmentLine.TabIndex = 2
        Me.lblDefaultSegmentLine.Text = "_____________________________________________________________________________________________"
        '
        'lblDefaultSegment
        '
        Me.lblDefaultSegment.AutoSize = True
        Me.lblDefaultSegment.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultSegment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDefaultSegment.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDefaultSegment.Location = New System.Drawing.Point(8, 10)
        Me.lblDefaultSegment.Name = "lblDefaultSegment"
        Me.lblDefaultSegment.Size = New System.Drawing.Size(114, 15)
        Me.lblDefaultSegment.TabIndex = 1
        Me.lblDefaultSegment.Text = "Default Segment"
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
        Me.cboDepartment.Location = New System.Drawing.Point(208, 88)
        Me.cboDepartment.LookupDataBinding = Nothing
        Me.cboDepartment.MaxLength = Nothing
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.OrderBy = Nothing
        Me.cboDepartment.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboDepartment.ReturnValue = Nothing
        Me.cboDepartment.RowsPerPage = 0
        Me.cboDepartment.SetQuerry = Nothing
        Me.cboDepartment.Size = New System.Drawing.Size(299, 21)
        Me.cboDepartment.StarRankingField = Nothing
        Me.cboDepartment.TabIndex = 8
        Me.cboDepartment.Tag = ""
        Me.cboDepartment.WhereClause = Nothing
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.BackColor = System.Drawing.Color.Transparent
        Me.lblDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepartment.Location = New System.Drawing.Point(29, 91)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(72, 15)
        Me.lblDepartment.TabIndex = 7
        Me.lblDepartment.Text = "Department"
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
        Me.cboLocation.Location = New System.Drawing.Point(208, 62)
        Me.cboLocation.LookupDataBinding = Nothing
        Me.cboLocation.MaxLength = Nothing
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.OrderBy = Nothing
        Me.cboLocation.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboLocation.ReturnValue = Nothing
        Me.cboLocation.RowsPerPage = 0
        Me.cboLocation.SetQuerry = Nothing
        Me.cboLocation.Size = New System.Drawing.Size(299, 21)
        Me.cboLocation.StarRankingField = Nothing
        Me.cboLocation.TabIndex = 6
        Me.cboLocation.Tag = ""
        Me.cboLocation.WhereClause = Nothing
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(29, 65)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 15)
        Me.lblLocation.TabIndex = 5
        Me.lblLocation.Text = "Location"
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
        Me.cboBizSource.Location = New System.Drawing.Point(208, 36)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(299, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 4
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(29, 39)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 3
        Me.lblBizSource.Text = "Business Source"
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.tabpSegment)
        Me.TabDetails.Controls.Add(Me.tabpCA)
        Me.TabDetails.Controls.Add(Me.tabpDefault)
        Me.TabDetails.Location = New System.Drawing.Point(8, 119)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.SelectedIndex = 0
        Me.TabDetails.Size = New System.Drawing.Size(710, 290)
        Me.TabDetails.TabIndex = 7
        Me.TabDetails.TabStop = False
        '
        'tabpCA
        '
        Me.tabpCA.Controls.Add(Me.bpnlCA)
        Me.tabpCA.Location = New System.Drawing.Point(4, 22)
        Me.tabpCA.Name = "tabpCA"
        Me.tabpCA.Size = New System.Drawing.Size(702, 264)
        Me.tabpCA.TabIndex = 11
        Me.tabpCA.Text = "CA Setting"
        Me.tabpCA.UseVisualStyleBackColor = True
        '
        'bpnlCA
        '
        Me.bpnlCA.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.ToCenter, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.bpnlCA.Controls.Add(Me.lblCASettingLine)
        Me.bpnlCA.Controls.Add(Me.lblCASetting)
        Me.bpnlCA.Controls.Add(Me.chkClaimIADispose)
        Me.bpnlCA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpnlCA.Location = New System.Drawing.Point(0, 0)
        Me.bpnlCA.Name = "bpnlCA"
        Me.bpnlCA.Size = New System.Drawing.Size(702, 264)
        Me.bpnlCA.TabIndex = 1
        '
        'lblCASettingLine
        '
        Me.lblCASettingLine.AutoSize = True
        Me.lblCASettingLine.BackColor = System.Drawing.Color.Transparent
        Me.lblCASettingLine.ForeColor = System.Drawing.Color.Gray
        Me.lblCASettingLine.Location = New System.Drawing.Point(127, 10)
        Me.lblCASettingLine.Name = "lblCASettingLine"
        Me.lblCASettingLine.Size = New System.Drawing.Size(565, 13)
        Me.lblCASettingLine.TabIndex = 2
        Me.lblCASettingLine.Text = "_____________________________________________________________________________________________"
        '
        'lblCASetting
        '
        Me.lblCASetting.AutoSize = True
        Me.lblCASetting.BackColor = System.Drawing.Color.Transparent
        Me.lblCASetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCASetting.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCASetting.Location = New System.Drawing.Point(8, 10)
        Me.lblCASetting.Name = "lblCASetting"
        Me.lblCASetting.Size = New System.Drawing.Size(73, 15)
        Me.lblCASetting.TabIndex = 9
        Me.lblCASetting.Text = "CA Setting"
        '
        'chkClaimIADispose
        '
        Me.chkClaimIADispose.AutoSize = True
        Me.chkClaimIADispose.Location = New System.Drawing.Point(29, 39)
        Me.chkClaimIADispose.Name = "chkClaimIADispose"
        Me.chkClaimIADispose.Size = New System.Drawing.Size(212, 17)
        Me.chkClaimIADispose.TabIndex = 3
        Me.chkClaimIADispose.Text = "Claim Initial Allowance for item disposed"
        Me.chkClaimIADispose.UseVisualStyleBackColor = True
        '
        'tabpDefault
        '
        Me.tabpDefault.Controls.Add(Me.bpnlDefault)
        Me.tabpDefault.Location = New System.Drawing.Point(4, 22)
        Me.tabpDefault.Name = "tabpDefault"
        Me.tabpDefault.Size = New System.Drawing.Size(702, 264)
        Me.tabpDefault.TabIndex = 12
        Me.tabpDefault.Text = "Default Value"
        Me.tabpDefault.UseVisualStyleBackColor = True
        '
        'bpnlDefault
        '
        Me.bpnlDefault.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.ToCenter, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.bpnlDefault.Controls.Add(Me.lblPioneerStausPercentageSign)
        Me.bpnlDefault.Controls.Add(Me.txtPioneerStatusPercentage)
        Me.bpnlDefault.Controls.Add(Me.lblPioneerStatusPercentage)
        Me.bpnlDefault.Controls.Add(Me.lblDefaultValueLine)
        Me.bpnlDefault.Controls.Add(Me.lblDefaultValue)
        Me.bpnlDefault.Controls.Add(Me.lblNonDeductExpPercentageOffsetSign)
        Me.bpnlDefault.Controls.Add(Me.txtNonDeductExpPercentageOffset)
        Me.bpnlDefault.Controls.Add(Me.lblNonDeductExpPercentageOffset)
        Me.bpnlDefault.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpnlDefault.Location = New System.Drawing.Point(0, 0)
        Me.bpnlDefault.Name = "bpnlDefault"
        Me.bpnlDefault.Size = New System.Drawing.Size(702, 264)
        Me.bpnlDefault.TabIndex = 2
        '
        'lblPioneerStausPercentageSign
        '
        Me.lblPioneerStausPercentageSign.AutoSize = True
        Me.lblPioneerStausPercentageSign.BackColor = System.Drawing.Color.Transparent
        Me.lblPioneerStausPercentageSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPioneerStausPercentageSign.Location = New System.Drawing.Point(655, 66)
        Me.lblPioneerStausPercentageSign.Name = "lblPioneerStausPercentageSign"
        Me.lblPioneerStausPercentageSign.Size = New System.Drawing.Size(18, 15)
        Me.lblPioneerStausPercentageSign.TabIndex = 8
        Me.lblPioneerStausPercentageSign.Text = "%"
        '
        'txtPioneerStatusPercentage
        '
        Me.txtPioneerStatusPercentage.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPioneerStatusPercentage.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
        Me.txtPioneerStatusPercentage.DecimalPoint = 2
        Me.txtPioneerStatusPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPioneerStatusPercentage.Location = New System.Drawing.Point(530, 63)
        Me.txtPioneerStatusPercentage.Name = "txtPioneerStatusPercentage"
        Me.txtPioneerStatusPercentage.Size = New System.Drawing.Size(120, 21)
        Me.txtPioneerStatusPercentage.TabIndex = 7
        Me.txtPioneerStatusPercentage.Text = "0"
        Me.txtPioneerStatusPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPioneerStatusPercentage
        '
        Me.lblPioneerStatusPercentage.AutoSize = True
        Me.lblPioneerStatusPercentage.BackColor = System.Drawing.Color.Transparent
        Me.lblPioneerStatusPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPioneerStatusPercentage.Location = New System.Drawing.Point(32, 66)
        Me.lblPioneerStatusPercentage.Name = "lblPioneerStatusPercentage"
        Me.lblPioneerStatusPercentage.Size = New System.Drawing.Size(193, 15)
        Me.lblPioneerStatusPercentage.TabIndex = 6
        Me.lblPioneerStatusPercentage.Text = "Pioneer Status - Tax Exemption %"
        '
        'lblDefaultValueLine
        '
        Me.lblDefaultValueLine.AutoSize = True
        Me.lblDefaultValueLine.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultValueLine.ForeColor = System.Drawing.Color.Gray
        Me.lblDefaultValueLine.Location = New System.Drawing.Point(127, 10)
        Me.lblDefaultValueLine.Name = "lblDefaultValueLine"
        Me.lblDefaultValueLine.Size = New System.Drawing.Size(565, 13)
        Me.lblDefaultValueLine.TabIndex = 2
        Me.lblDefaultValueLine.Text = "_____________________________________________________________________________________________"
        '
        'lblDefaultValue
        '
        Me.lblDefaultValue.AutoSize = True
        Me.lblDefaultValue.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDefaultValue.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDefaultValue.Location = New System.Drawing.Point(8, 10)
        Me.lblDefaultValue.Name = "lblDefaultValue"
        Me.lblDefaultValue.Size = New System.Drawing.Size(93, 15)
        Me.lblDefaultValue.TabIndex = 1
        Me.lblDefaultValue.Text = "Default Value"
        '
        'lblNonDeductExpPercentageOffsetSign
        '
        Me.lblNonDeductExpPercentageOffsetSign.AutoSize = True
        Me.lblNonDeductExpPercentageOffsetSign.BackColor = System.Drawing.Color.Transparent
        Me.lblNonDeductExpPercentageOffsetSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonDeductExpPercentageOffsetSign.Location = New System.Drawing.Point(655, 39)
        Me.lblNonDeductExpPercentageOffsetSign.Name = "lblNonDeductExpPercentageOffsetSign"
        Me.lblNonDeductExpPercentageOffsetSign.Size = New System.Drawing.Size(18, 15)
        Me.lblNonDeductExpPercentageOffsetSign.TabIndex = 5
        Me.lblNonDeductExpPercentageOffsetSign.Text = "%"
        '
        'txtNonDeductExpPercentageOffset
        '
        Me.txtNonDeductExpPercentageOffset.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtNonDeductExpPercentageOffset.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
        Me.txtNonDeductExpPercentageOffset.DecimalPoint = 2
        Me.txtNonDeductExpPercentageOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonDeductExpPercentageOffset.Location = New System.Drawing.Point(530, 36)
        Me.txtNonDeductExpPercentageOffset.Name = "txtNonDeductExpPercentageOffset"
        Me.txtNonDeductExpPercentageOffset.Size = New System.Drawing.Size(120, 21)
        Me.txtNonDeductExpPercentageOffset.TabIndex = 4
        Me.txtNonDeductExpPercentageOffset.Text = "0"
        Me.txtNonDeductExpPercentageOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonDeductExpPercentageOffset
        '
        Me.lblNonDeductExpPercentageOffset.AutoSize = True
        Me.lblNonDeductExpPercentageOffset.BackColor = System.Drawing.Color.Transparent
        Me.lblNonDeductExpPercentageOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonDeductExpPercentageOffset.Location = New System.Drawing.Point(32, 39)
        Me.lblNonDeductExpPercentageOffset.Name = "lblNonDeductExpPercentageOffset"
        Me.lblNonDeductExpPercentageOffset.Size = New System.Drawing.Size(340, 15)
        Me.lblNonDeductExpPercentageOffset.TabIndex = 3
        Me.lblNonDeductExpPercentageOffset.Text = "Non-Deductible Expenses (Permanent Difference) % of offset"
        '
        'M_AR_Profile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 412)
        Me.Name = "M_AR_Profile"
        Me.Text = "M_AR_Profile"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        Me.tabpSegment.ResumeLayout(False)
        Me.bpnlSegment.ResumeLayout(False)
        Me.bpnlSegment.PerformLayout()
        Me.TabDetails.ResumeLayout(False)
        Me.tabpCA.ResumeLayout(False)
        Me.bpnlCA.ResumeLayout(False)
        Me.bpnlCA.PerformLayout()
        Me.tabpDefault.ResumeLayout(False)
        Me.bpnlDefault.ResumeLayout(False)
        Me.bpnlDefault.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDetailLine As System.Windows.Forms.Label
    Friend WithEvents lblDetail As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtGroupName As DrateTix.FMerge_TextBox
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents TabDetails As System.Windows.Forms.TabControl
    Friend WithEvents tabpSegment As System.Windows.Forms.TabPage
    Friend WithEvents bpnlSegment As VbPowerPack.BlendPanel
    Friend WithEvents cboLocation As DrateTix.FMerge_LookUp
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents cboDepartment As DrateTix.FMerge_LookUp
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents tabpCA As System.Windows.Forms.TabPage
    Friend WithEvents bpnlCA As VbPowerPack.BlendPanel
    Friend WithEvents chkClaimIADispose As System.Windows.Forms.CheckBox
    Friend WithEvents tabpDefault As System.Windows.Forms.TabPage
    Friend WithEvents bpnlDefault As VbPowerPack.BlendPanel
    Friend WithEvents lblNonDeductExpPercentageOffset As System.Windows.Forms.Label
    Friend WithEvents lblNonDeductExpPercentageOffsetSign As System.Windows.Forms.Label
    Friend WithEvents txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox
    Friend WithEvents lblDefaultSegmentLine As System.Windows.Forms.Label
    Friend WithEvents lblDefaultSegment As System.Windows.Forms.Label
    Friend WithEvents lblCASettingLine As System.Windows.Forms.Label
    Friend WithEvents lblCASetting As System.Windows.Forms.Label
    Friend WithEvents lblDefaultValueLine As System.Windows.Forms.Label
    Friend WithEvents lblDefaultValue As System.Windows.Forms.Label
    Friend WithEvents lblPioneerStausPercentageSign As System.Windows.Forms.Label
    Friend WithEvents txtPioneerStatusPercentage As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPioneerStatusPercentage As System.Windows.Forms.Label
End Class
