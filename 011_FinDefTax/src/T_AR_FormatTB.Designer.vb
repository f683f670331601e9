<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T_AR_FormatTB
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BlendPanel1 = New VbPowerPack.BlendPanel()
        Me.dgExcel = New DrateTix.FMerge_DataGridViewEntry(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSelect = New System.Windows.Forms.CheckBox()
        Me.lblDetailSep = New System.Windows.Forms.Label()
        Me.LabelDefineTBSep = New System.Windows.Forms.Label()
        Me.chkSameAsImport = New System.Windows.Forms.CheckBox()
        Me.lblDetails = New System.Windows.Forms.Label()
        Me.txtPrefix = New DrateTix.FMerge_TextBox()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.cboBatch = New DrateTix.FMerge_LookUp()
        Me.lblBatch = New System.Windows.Forms.Label()
        Me.lblExportLoc = New System.Windows.Forms.Label()
        Me.btnBrowseExport = New System.Windows.Forms.Button()
        Me.txtExportLocation = New DrateTix.FMerge_TextBox()
        Me.BtnImport = New System.Windows.Forms.Button()
        Me.txtStartRow = New DrateTix.FMerge_NumberBox()
        Me.lblDefineTB = New System.Windows.Forms.Label()
        Me.lblCredit = New System.Windows.Forms.Label()
        Me.txtCr = New DrateTix.FMerge_TextBox()
        Me.lblDebit = New System.Windows.Forms.Label()
        Me.txtDr = New DrateTix.FMerge_TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDesc = New DrateTix.FMerge_TextBox()
        Me.tlbBsForm = New DrateTix.FMerge_Toolbar()
        Me.dgResult = New DrateTix.FMerge_DataGridViewEntry(Me.components)
        Me.lblAccCode = New System.Windows.Forms.Label()
        Me.txtAccCode = New DrateTix.FMerge_TextBox()
        Me.lblStartRow = New System.Windows.Forms.Label()
        Me.lblImportLoc = New System.Windows.Forms.Label()
        Me.btnBrowseImport = New System.Windows.Forms.Button()
        Me.txtImportLocation = New DrateTix.FMerge_TextBox()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblRdtSep = New System.Windows.Forms.Label()
        Me.BlendPanel1.SuspendLayout()
        CType(Me.dgExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'BlendPanel1
        '
        Me.BlendPanel1.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Vertical, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.BlendPanel1.Controls.Add(Me.dgExcel)
        Me.BlendPanel1.Controls.Add(Me.Panel1)
        Me.BlendPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlendPanel1.Location = New System.Drawing.Point(0, 0)
        Me.BlendPanel1.Name = "BlendPanel1"
        Me.BlendPanel1.Size = New System.Drawing.Size(865, 547)
        Me.BlendPanel1.TabIndex = 0
        '
        'dgExcel
        '
        Me.dgExcel.AllowUserToAddRows = False
        Me.dgExcel.AllowUserToDeleteRows = False
        Me.dgExcel.AllowUserToResizeColumns = False
        Me.dgExcel.AllowUserToResizeRows = False
        Me.dgExcel.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgExcel.BackgroundColor = System.Drawing.Color.White
        Me.dgExcel.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgExcel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgExcel.DataGridContextMenu = False
        Me.dgExcel.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgExcel.Location = New System.Drawing.Point(3, 233)
        Me.dgExcel.MultiSelect = False
        Me.dgExcel.Name = "dgExcel"
        Me.dgExcel.ReadOnly = True
        Me.dgExcel.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgExcel.Size = New System.Drawing.Size(860, 310)
        Me.dgExcel.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkSelect)
        Me.Panel1.Controls.Add(Me.lblDetailSep)
        Me.Panel1.Controls.Add(Me.LabelDefineTBSep)
        Me.Panel1.Controls.Add(Me.chkSameAsImport)
        Me.Panel1.Controls.Add(Me.lblDetails)
        Me.Panel1.Controls.Add(Me.txtPrefix)
        Me.Panel1.Controls.Add(Me.lblPrefix)
        Me.Panel1.Controls.Add(Me.cboBatch)
        Me.Panel1.Controls.Add(Me.lblBatch)
        Me.Panel1.Controls.Add(Me.lblExportLoc)
        Me.Panel1.Controls.Add(Me.btnBrowseExport)
        Me.Panel1.Controls.Add(Me.txtExportLocation)
        Me.Panel1.Controls.Add(Me.BtnImport)
        Me.Panel1.Controls.Add(Me.txtStartRow)
        Me.Panel1.Controls.Add(Me.lblDefineTB)
        Me.Panel1.Controls.Add(Me.lblCredit)
        Me.Panel1.Controls.Add(Me.txtCr)
        Me.Panel1.Controls.Add(Me.lblDebit)
        Me.Panel1.Controls.Add(Me.txtDr)
        Me.Panel1.Controls.Add(Me.lblDesc)
        Me.Panel1.Controls.Add(Me.txtDesc)
        Me.Panel1.Controls.Add(Me.tlbBsForm)
        Me.Panel1.Controls.Add(Me.dgResult)
        Me.Panel1.Controls.Add(Me.lblAccCode)
        Me.Panel1.Controls.Add(Me.txtAccCode)
        Me.Panel1.Controls.Add(Me.lblStartRow)
        Me.Panel1.Controls.Add(Me.lblImportLoc)
        Me.Panel1.Controls.Add(Me.btnBrowseImport)
        Me.Panel1.Controls.Add(Me.txtImportLocation)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(864, 225)
        Me.Panel1.TabIndex = 0
        '
        'chkSelect
        '
        Me.chkSelect.AutoSize = True
        Me.chkSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.chkSelect.Location = New System.Drawing.Point(782, 198)
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.Size = New System.Drawing.Size(70, 17)
        Me.chkSelect.TabIndex = 27
        Me.chkSelect.Text = "Select All"
        Me.chkSelect.UseVisualStyleBackColor = False
        '
        'lblDetailSep
        '
        Me.lblDetailSep.AutoSize = True
        Me.lblDetailSep.BackColor = System.Drawing.Color.Transparent
        Me.lblDetailSep.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetailSep.ForeColor = System.Drawing.Color.Gray
        Me.lblDetailSep.Location = New System.Drawing.Point(69, 199)
        Me.lblDetailSep.Name = "lblDetailSep"
        Me.lblDetailSep.Size = New System.Drawing.Size(700, 15)
        Me.lblDetailSep.TabIndex = 26
        Me.lblDetailSep.Text = "___________________________________________________________________________________________________"
        '
        'LabelDefineTBSep
        '
        Me.LabelDefineTBSep.AutoSize = True
        Me.LabelDefineTBSep.BackColor = System.Drawing.Color.Transparent
        Me.LabelDefineTBSep.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDefineTBSep.ForeColor = System.Drawing.Color.Gray
        Me.LabelDefineTBSep.Location = New System.Drawing.Point(232, 103)
        Me.LabelDefineTBSep.Name = "LabelDefineTBSep"
        Me.LabelDefineTBSep.Size = New System.Drawing.Size(357, 15)
        Me.LabelDefineTBSep.TabIndex = 12
        Me.LabelDefineTBSep.Text = "__________________________________________________"
        '
        'chkSameAsImport
        '
        Me.chkSameAsImport.AutoSize = True
        Me.chkSameAsImport.Location = New System.Drawing.Point(584, 85)
        Me.chkSameAsImport.Name = "chkSameAsImport"
        Me.chkSameAsImport.Size = New System.Drawing.Size(143, 17)
        Me.chkSameAsImport.TabIndex = 10
        Me.chkSameAsImport.Text = "Same as Import Location"
        Me.chkSameAsImport.UseVisualStyleBackColor = True
        '
        'lblDetails
        '
        Me.lblDetails.AutoSize = True
        Me.lblDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetails.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDetails.Location = New System.Drawing.Point(12, 200)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(52, 15)
        Me.lblDetails.TabIndex = 25
        Me.lblDetails.Text = "Details"
        '
        'txtPrefix
        '
        Me.txtPrefix.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtPrefix.Location = New System.Drawing.Point(125, 173)
        Me.txtPrefix.MaxLength = 20
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(164, 20)
        Me.txtPrefix.TabIndex = 24
        Me.txtPrefix.Text = "TB"
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrefix.Location = New System.Drawing.Point(20, 174)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(38, 15)
        Me.lblPrefix.TabIndex = 23
        Me.lblPrefix.Text = "Prefix"
        '
        'cboBatch
        '
        Me.cboBatch.AddFormDescription = Nothing
        Me.cboBatch.AddFormName = Nothing
        Me.cboBatch.AllowTextValidating = False
        Me.cboBatch.assemblyName = Nothing
        Me.cboBatch.BackColor = System.Drawing.Color.Transparent
        Me.cboBatch.ConnectionString = Nothing
        Me.cboBatch.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboBatch.DecimalPoint = 0
        Me.cboBatch.IncludeField = Nothing
        Me.cboBatch.IncludeID = False
        Me.cboBatch.Location = New System.Drawing.Point(124, 30)
        Me.cboBatch.LookupDataBinding = Nothing
        Me.cboBatch.MaxLength = Nothing
        Me.cboBatch.Name = "cboBatch"
        Me.cboBatch.OrderBy = Nothing
        Me.cboBatch.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBatch.ReturnValue = Nothing
        Me.cboBatch.RowsPerPage = 0
        Me.cboBatch.SetQuerry = Nothing
        Me.cboBatch.Size = New System.Drawing.Size(444, 21)
        Me.cboBatch.StarRankingField = Nothing
        Me.cboBatch.TabIndex = 2
        Me.cboBatch.WhereClause = Nothing
        '
        'lblBatch
        '
        Me.lblBatch.AutoSize = True
        Me.lblBatch.BackColor = System.Drawing.Color.Transparent
        Me.lblBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatch.Location = New System.Drawing.Point(20, 34)
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Size = New System.Drawing.Size(78, 15)
        Me.lblBatch.TabIndex = 1
        Me.lblBatch.Text = "Description : "
        '
        'lblExportLoc
        '
        Me.lblExportLoc.AutoSize = True
        Me.lblExportLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblExportLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExportLoc.Location = New System.Drawing.Point(19, 83)
        Me.lblExportLoc.Name = "lblExportLoc"
        Me.lblExportLoc.Size = New System.Drawing.Size(101, 15)
        Me.lblExportLoc.TabIndex = 7
        Me.lblExportLoc.Text = "Export Location : "
        '
        'btnBrowseExport
        '
        Me.btnBrowseExport.Location = New System.Drawing.Point(538, 79)
        Me.btnBrowseExport.Name = "btnBrowseExport"
        Me.btnBrowseExport.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowseExport.TabIndex = 9
        Me.btnBrowseExport.Text = "..."
        Me.btnBrowseExport.UseVisualStyleBackColor = True
        '
        'txtExportLocation
        '
        Me.txtExportLocation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtExportLocation.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtExportLocation.Location = New System.Drawing.Point(124, 80)
        Me.txtExportLocation.Name = "txtExportLocation"
        Me.txtExportLocation.ReadOnly = True
        Me.txtExportLocation.Size = New System.Drawing.Size(416, 20)
        Me.txtExportLocation.TabIndex = 8
        '
        'BtnImport
        '
        Me.BtnImport.Location = New System.Drawing.Point(584, 55)
        Me.BtnImport.Name = "BtnImport"
        Me.BtnImport.Size = New System.Drawing.Size(75, 23)
        Me.BtnImport.TabIndex = 6
        Me.BtnImport.Text = "Load"
        Me.BtnImport.UseVisualStyleBackColor = True
        '
        'txtStartRow
        '
        Me.txtStartRow.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtStartRow.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtStartRow.DecimalPoint = 0
        Me.txtStartRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartRow.Location = New System.Drawing.Point(125, 125)
        Me.txtStartRow.Name = "txtStartRow"
        Me.txtStartRow.Size = New System.Drawing.Size(37, 21)
        Me.txtStartRow.TabIndex = 14
        Me.txtStartRow.Text = "0"
        Me.txtStartRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDefineTB
        '
        Me.lblDefineTB.AutoSize = True
        Me.lblDefineTB.BackColor = System.Drawing.Color.Transparent
        Me.lblDefineTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefineTB.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDefineTB.Location = New System.Drawing.Point(12, 103)
        Me.lblDefineTB.Name = "lblDefineTB"
        Me.lblDefineTB.Size = New System.Drawing.Size(214, 15)
        Me.lblDefineTB.TabIndex = 11
        Me.lblDefineTB.Text = "Define TB Column (E.g. A,B,C,D)"
        '
        'lblCredit
        '
        Me.lblCredit.AutoSize = True
        Me.lblCredit.BackColor = System.Drawing.Color.Transparent
        Me.lblCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredit.Location = New System.Drawing.Point(408, 152)
        Me.lblCredit.Name = "lblCredit"
        Me.lblCredit.Size = New System.Drawing.Size(48, 15)
        Me.lblCredit.TabIndex = 21
        Me.lblCredit.Text = "Credit : "
        '
        'txtCr
        '
        Me.txtCr.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtCr.Location = New System.Drawing.Point(462, 150)
        Me.txtCr.MaxLength = 1
        Me.txtCr.Name = "txtCr"
        Me.txtCr.Size = New System.Drawing.Size(37, 20)
        Me.txtCr.TabIndex = 22
        '
        'lblDebit
        '
        Me.lblDebit.AutoSize = True
        Me.lblDebit.BackColor = System.Drawing.Color.Transparent
        Me.lblDebit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDebit.Location = New System.Drawing.Point(306, 152)
        Me.lblDebit.Name = "lblDebit"
        Me.lblDebit.Size = New System.Drawing.Size(45, 15)
        Me.lblDebit.TabIndex = 19
        Me.lblDebit.Text = "Debit : "
        '
        'txtDr
        '
        Me.txtDr.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDr.Location = New System.Drawing.Point(355, 150)
        Me.txtDr.MaxLength = 1
        Me.txtDr.Name = "txtDr"
        Me.txtDr.Size = New System.Drawing.Size(37, 20)
        Me.txtDr.TabIndex = 20
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(174, 151)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(78, 15)
        Me.lblDesc.TabIndex = 17
        Me.lblDesc.Text = "Description : "
        '
        'txtDesc
        '
        Me.txtDesc.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDesc.Location = New System.Drawing.Point(252, 149)
        Me.txtDesc.MaxLength = 1
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(37, 20)
        Me.txtDesc.TabIndex = 18
        '
        'tlbBsForm
        '
        Me.tlbBsForm.BackColor = System.Drawing.Color.Transparent
        Me.tlbBsForm.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlbBsForm.EnabledCloseButton = True
        Me.tlbBsForm.EnabledCopyButton = True
        Me.tlbBsForm.EnabledDeleteButton = True
        Me.tlbBsForm.EnabledDownButton = True
        Me.tlbBsForm.EnabledExportButton = True
        Me.tlbBsForm.EnabledGenerateButton = True
        Me.tlbBsForm.EnabledImportButton = True
        Me.tlbBsForm.EnabledPrintButton = True
        Me.tlbBsForm.EnabledProcessButton = True
        Me.tlbBsForm.EnabledRecurringButton = True
        Me.tlbBsForm.EnabledSaveNCloseButton = True
        Me.tlbBsForm.EnabledSaveNNewButton = True
        Me.tlbBsForm.EnabledUpButton = True
        Me.tlbBsForm.Location = New System.Drawing.Point(0, 0)
        Me.tlbBsForm.Name = "tlbBsForm"
        Me.tlbBsForm.ShowCloseButton = True
        Me.tlbBsForm.ShowCopyButton = False
        Me.tlbBsForm.ShowDeleteButton = True
        Me.tlbBsForm.ShowDownButton = False
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.ShowProcessButton = True
        Me.tlbBsForm.ShowRecurringMenu = False
        Me.tlbBsForm.ShowSaveNCloseButton = True
        Me.tlbBsForm.ShowSaveNNewButton = True
        Me.tlbBsForm.ShowUpButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(864, 25)
        Me.tlbBsForm.TabIndex = 29
        '
        'dgResult
        '
        Me.dgResult.AllowUserToAddRows = False
        Me.dgResult.AllowUserToDeleteRows = False
        Me.dgResult.AllowUserToResizeColumns = False
        Me.dgResult.AllowUserToResizeRows = False
        Me.dgResult.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgResult.BackgroundColor = System.Drawing.Color.White
        Me.dgResult.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgResult.DataGridContextMenu = False
        Me.dgResult.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgResult.Location = New System.Drawing.Point(736, 30)
        Me.dgResult.MultiSelect = False
        Me.dgResult.Name = "dgResult"
        Me.dgResult.ReadOnly = True
        Me.dgResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgResult.Size = New System.Drawing.Size(127, 140)
        Me.dgResult.TabIndex = 0
        Me.dgResult.TabStop = False
        Me.dgResult.Visible = False
        '
        'lblAccCode
        '
        Me.lblAccCode.AutoSize = True
        Me.lblAccCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAccCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccCode.Location = New System.Drawing.Point(20, 150)
        Me.lblAccCode.Name = "lblAccCode"
        Me.lblAccCode.Size = New System.Drawing.Size(91, 15)
        Me.lblAccCode.TabIndex = 15
        Me.lblAccCode.Text = "Account Code : "
        '
        'txtAccCode
        '
        Me.txtAccCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtAccCode.Location = New System.Drawing.Point(125, 149)
        Me.txtAccCode.MaxLength = 1
        Me.txtAccCode.Name = "txtAccCode"
        Me.txtAccCode.Size = New System.Drawing.Size(37, 20)
        Me.txtAccCode.TabIndex = 16
        '
        'lblStartRow
        '
        Me.lblStartRow.AutoSize = True
        Me.lblStartRow.BackColor = System.Drawing.Color.Transparent
        Me.lblStartRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartRow.Location = New System.Drawing.Point(18, 127)
        Me.lblStartRow.Name = "lblStartRow"
        Me.lblStartRow.Size = New System.Drawing.Size(69, 15)
        Me.lblStartRow.TabIndex = 13
        Me.lblStartRow.Text = "Start Row : "
        '
        'lblImportLoc
        '
        Me.lblImportLoc.AutoSize = True
        Me.lblImportLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblImportLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportLoc.Location = New System.Drawing.Point(18, 58)
        Me.lblImportLoc.Name = "lblImportLoc"
        Me.lblImportLoc.Size = New System.Drawing.Size(101, 15)
        Me.lblImportLoc.TabIndex = 3
        Me.lblImportLoc.Text = "Import Location : "
        '
        'btnBrowseImport
        '
        Me.btnBrowseImport.Location = New System.Drawing.Point(538, 53)
        Me.btnBrowseImport.Name = "btnBrowseImport"
        Me.btnBrowseImport.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowseImport.TabIndex = 5
        Me.btnBrowseImport.Text = "..."
        Me.btnBrowseImport.UseVisualStyleBackColor = True
        '
        'txtImportLocation
        '
        Me.txtImportLocation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtImportLocation.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtImportLocation.Location = New System.Drawing.Point(124, 55)
        Me.txtImportLocation.Name = "txtImportLocation"
        Me.txtImportLocation.ReadOnly = True
        Me.txtImportLocation.Size = New System.Drawing.Size(415, 20)
        Me.txtImportLocation.TabIndex = 4
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'lblRdtSep
        '
        Me.lblRdtSep.AutoSize = True
        Me.lblRdtSep.BackColor = System.Drawing.Color.Transparent
        Me.lblRdtSep.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRdtSep.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblRdtSep.Location = New System.Drawing.Point(748, 103)
        Me.lblRdtSep.Name = "lblRdtSep"
        Me.lblRdtSep.Size = New System.Drawing.Size(112, 15)
        Me.lblRdtSep.TabIndex = 25
        Me.lblRdtSep.Text = "_______________"
        '
        'T_AR_FormatTB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 547)
        Me.Controls.Add(Me.BlendPanel1)
        Me.Name = "T_AR_FormatTB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Format Excel TB"
        Me.BlendPanel1.ResumeLayout(False)
        CType(Me.dgExcel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BlendPanel1 As VbPowerPack.BlendPanel
    Friend WithEvents lblImportLoc As System.Windows.Forms.Label
    Friend WithEvents btnBrowseImport As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgExcel As DrateTix.FMerge_DataGridViewEntry
    Friend WithEvents dgResult As DrateTix.FMerge_DataGridViewEntry
    Friend WithEvents txtImportLocation As DrateTix.FMerge_TextBox
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblStartRow As System.Windows.Forms.Label
    Friend WithEvents lblAccCode As System.Windows.Forms.Label
    Friend WithEvents txtAccCode As DrateTix.FMerge_TextBox
    Friend WithEvents BtnImport As System.Windows.Forms.Button
    Public WithEvents tlbBsForm As DrateTix.FMerge_Toolbar
    Friend WithEvents lblCredit As System.Windows.Forms.Label
    Friend WithEvents txtCr As DrateTix.FMerge_TextBox
    Friend WithEvents lblDebit As System.Windows.Forms.Label
    Friend WithEvents txtDr As DrateTix.FMerge_TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DrateTix.FMerge_TextBox
    Friend WithEvents lblDefineTB As System.Windows.Forms.Label
    Friend WithEvents txtStartRow As DrateTix.FMerge_NumberBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblExportLoc As System.Windows.Forms.Label
    Friend WithEvents btnBrowseExport As System.Windows.Forms.Button
    Friend WithEvents txtExportLocation As DrateTix.FMerge_TextBox
    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents chkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents cboBatch As DrateTix.FMerge_LookUp
    Friend WithEvents txtPrefix As DrateTix.FMerge_TextBox
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents chkSameAsImport As System.Windows.Forms.CheckBox
    Friend WithEvents lblDetailSep As System.Windows.Forms.Label
    Friend WithEvents LabelDefineTBSep As System.Windows.Forms.Label
    Friend WithEvents lblRdtSep As System.Windows.Forms.Label
End Class
