<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_ComputeDepn
    Inherits FinDefTax.bsFormSingle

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
        Me.components = New System.ComponentModel.Container()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.cboSubCat = New DrateTix.FMerge_LookUp()
        Me.cboMainCat = New DrateTix.FMerge_LookUp()
        Me.cboAssetType = New DrateTix.FMerge_LookUp()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblSubCat = New System.Windows.Forms.Label()
        Me.lblAssetType = New System.Windows.Forms.Label()
        Me.lblMainCat = New System.Windows.Forms.Label()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.chkAllAssetType = New System.Windows.Forms.CheckBox()
        Me.chkallMainCat = New System.Windows.Forms.CheckBox()
        Me.chkallSubCat = New System.Windows.Forms.CheckBox()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.dgvComputationOfDep = New DrateTix.FMerge_DataGridViewEntry(Me.components)
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.bpnlBsForm.SuspendLayout()
        CType(Me.dgvComputationOfDep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.ProgressBar)
        Me.bpnlBsForm.Controls.Add(Me.dgvComputationOfDep)
        Me.bpnlBsForm.Controls.Add(Me.chkSelectAll)
        Me.bpnlBsForm.Controls.Add(Me.chkallSubCat)
        Me.bpnlBsForm.Controls.Add(Me.chkallMainCat)
        Me.bpnlBsForm.Controls.Add(Me.chkAllAssetType)
        Me.bpnlBsForm.Controls.Add(Me.txtYear)
        Me.bpnlBsForm.Controls.Add(Me.cboSubCat)
        Me.bpnlBsForm.Controls.Add(Me.cboMainCat)
        Me.bpnlBsForm.Controls.Add(Me.cboAssetType)
        Me.bpnlBsForm.Controls.Add(Me.cboPeriod)
        Me.bpnlBsForm.Controls.Add(Me.lblSubCat)
        Me.bpnlBsForm.Controls.Add(Me.lblAssetType)
        Me.bpnlBsForm.Controls.Add(Me.lblMainCat)
        Me.bpnlBsForm.Controls.Add(Me.lblPeriod)
        Me.bpnlBsForm.Controls.Add(Me.lblFinancialYear)
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 512)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblMainCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblSubCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboMainCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboSubCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.chkAllAssetType, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.chkallMainCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.chkallSubCat, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.chkSelectAll, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.dgvComputationOfDep, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.ProgressBar, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(829, 25)
        Me.tlbBsForm.TabIndex = 17
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(140, 36)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 2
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
        Me.cboSubCat.Location = New System.Drawing.Point(140, 107)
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
        Me.cboMainCat.Location = New System.Drawing.Point(140, 83)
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
        Me.cboMainCat.TabIndex = 9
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
        Me.cboAssetType.Location = New System.Drawing.Point(140, 59)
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
        Me.cboAssetType.TabIndex = 6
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
        Me.cboPeriod.Location = New System.Drawing.Point(515, 35)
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
        Me.cboPeriod.TabIndex = 4
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.BackColor = System.Drawing.Color.Transparent
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(22, 110)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.BackColor = System.Drawing.Color.Transparent
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(22, 63)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 5
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.BackColor = System.Drawing.Color.Transparent
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(22, 87)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 8
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(402, 38)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 3
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.BackColor = System.Drawing.Color.Transparent
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(22, 38)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 1
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'chkAllAssetType
        '
        Me.chkAllAssetType.AutoSize = True
        Me.chkAllAssetType.BackColor = System.Drawing.Color.Transparent
        Me.chkAllAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllAssetType.Location = New System.Drawing.Point(402, 60)
        Me.chkAllAssetType.Name = "chkAllAssetType"
        Me.chkAllAssetType.Size = New System.Drawing.Size(134, 19)
        Me.chkAllAssetType.TabIndex = 7
        Me.chkAllAssetType.Text = "Show all Asset Type"
        Me.chkAllAssetType.UseVisualStyleBackColor = False
        '
        'chkallMainCat
        '
        Me.chkallMainCat.AutoSize = True
        Me.chkallMainCat.BackColor = System.Drawing.Color.Transparent
        Me.chkallMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkallMainCat.Location = New System.Drawing.Point(402, 84)
        Me.chkallMainCat.Name = "chkallMainCat"
        Me.chkallMainCat.Size = New System.Drawing.Size(155, 19)
        Me.chkallMainCat.TabIndex = 10
        Me.chkallMainCat.Text = "Show all Main Category"
        Me.chkallMainCat.UseVisualStyleBackColor = False
        '
        'chkallSubCat
        '
        Me.chkallSubCat.AutoSize = True
        Me.chkallSubCat.BackColor = System.Drawing.Color.Transparent
        Me.chkallSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkallSubCat.Location = New System.Drawing.Point(402, 108)
        Me.chkallSubCat.Name = "chkallSubCat"
        Me.chkallSubCat.Size = New System.Drawing.Size(149, 19)
        Me.chkallSubCat.TabIndex = 13
        Me.chkallSubCat.Text = "Show all Sub Category"
        Me.chkallSubCat.UseVisualStyleBackColor = False
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelectAll.Location = New System.Drawing.Point(741, 129)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(76, 19)
        Me.chkSelectAll.TabIndex = 14
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.UseVisualStyleBackColor = False
        '
        'dgvComputationOfDep
        '
        Me.dgvComputationOfDep.AllowUserToAddRows = False
        Me.dgvComputationOfDep.AllowUserToDeleteRows = False
        Me.dgvComputationOfDep.AllowUserToResizeColumns = False
        Me.dgvComputationOfDep.AllowUserToResizeRows = False
        Me.dgvComputationOfDep.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvComputationOfDep.BackgroundColor = System.Drawing.Color.White
        Me.dgvComputationOfDep.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComputationOfDep.DataGridContextMenu = True
        Me.dgvComputationOfDep.Location = New System.Drawing.Point(12, 154)
        Me.dgvComputationOfDep.Name = "dgvComputationOfDep"
        Me.dgvComputationOfDep.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvComputationOfDep.Size = New System.Drawing.Size(805, 322)
        Me.dgvComputationOfDep.TabIndex = 15
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 482)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(805, 23)
        Me.ProgressBar.TabIndex = 16
        '
        'Trx_AR_ComputeDepn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 512)
        Me.Name = "Trx_AR_ComputeDepn"
        Me.Text = "Trx_AR_ComputeDepn"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        CType(Me.dgvComputationOfDep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkallSubCat As System.Windows.Forms.CheckBox
    Friend WithEvents chkallMainCat As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllAssetType As System.Windows.Forms.CheckBox
    Friend WithEvents dgvComputationOfDep As DrateTix.FMerge_DataGridViewEntry
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
End Class
