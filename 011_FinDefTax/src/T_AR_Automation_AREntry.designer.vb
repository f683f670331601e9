<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T_AR_Automation_AREntry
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
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.rbtnExport = New System.Windows.Forms.RadioButton()
        Me.rbtnImport = New System.Windows.Forms.RadioButton()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtDefaultLoc = New DrateTix.FMerge_TextBox()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.txtFileName = New DrateTix.FMerge_TextBox()
        Me.chkDefaultName = New System.Windows.Forms.CheckBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.pnlCheckBox = New System.Windows.Forms.Panel()
        Me.chkAllowReimport = New System.Windows.Forms.CheckBox()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.chkIncludeData = New System.Windows.Forms.CheckBox()
        Me.chkARCAOnly = New System.Windows.Forms.CheckBox()
        Me.chkExcludeDisposal = New System.Windows.Forms.CheckBox()
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.pnlCheckBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(574, 302)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(566, 276)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(566, 276)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlCheckBox)
        Me.bpnlTabPage.Controls.Add(Me.chkExcludeDisposal)
        Me.bpnlTabPage.Controls.Add(Me.chkARCAOnly)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.chkIncludeData)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.txtFileName)
        Me.bpnlTabPage.Controls.Add(Me.chkDefaultName)
        Me.bpnlTabPage.Controls.Add(Me.lblFileName)
        Me.bpnlTabPage.Controls.Add(Me.ProgressBar)
        Me.bpnlTabPage.Controls.Add(Me.btnBrowse)
        Me.bpnlTabPage.Controls.Add(Me.txtDefaultLoc)
        Me.bpnlTabPage.Controls.Add(Me.lblLocation)
        Me.bpnlTabPage.Controls.Add(Me.rbtnExport)
        Me.bpnlTabPage.Controls.Add(Me.rbtnImport)
        Me.bpnlTabPage.Size = New System.Drawing.Size(560, 270)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.rbtnImport, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.rbtnExport, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblLocation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDefaultLoc, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.btnBrowse, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.ProgressBar, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFileName, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkDefaultName, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtFileName, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkIncludeData, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkARCAOnly, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkExcludeDisposal, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlCheckBox, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowDeleteButton = False
        Me.tlbBsForm.ShowDownButton = False
        Me.tlbBsForm.ShowProcessButton = True
        Me.tlbBsForm.ShowSaveNCloseButton = False
        Me.tlbBsForm.ShowSaveNNewButton = False
        Me.tlbBsForm.ShowUpButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(560, 25)
        Me.tlbBsForm.TabIndex = 17
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(574, 302)
        '
        'dgvSummary
        '
        Me.dgvSummary.Size = New System.Drawing.Size(560, 270)
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.DefaultExt = "xls"
        '
        'rbtnExport
        '
        Me.rbtnExport.AutoSize = True
        Me.rbtnExport.Location = New System.Drawing.Point(83, 33)
        Me.rbtnExport.Name = "rbtnExport"
        Me.rbtnExport.Size = New System.Drawing.Size(55, 17)
        Me.rbtnExport.TabIndex = 2
        Me.rbtnExport.Text = "Export"
        Me.rbtnExport.UseVisualStyleBackColor = True
        '
        'rbtnImport
        '
        Me.rbtnImport.AutoSize = True
        Me.rbtnImport.Location = New System.Drawing.Point(14, 33)
        Me.rbtnImport.Name = "rbtnImport"
        Me.rbtnImport.Size = New System.Drawing.Size(54, 17)
        Me.rbtnImport.TabIndex = 1
        Me.rbtnImport.Text = "Import"
        Me.rbtnImport.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(514, 55)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtDefaultLoc
        '
        Me.txtDefaultLoc.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDefaultLoc.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDefaultLoc.Enabled = False
        Me.txtDefaultLoc.Location = New System.Drawing.Point(122, 57)
        Me.txtDefaultLoc.Name = "txtDefaultLoc"
        Me.txtDefaultLoc.ReadOnly = True
        Me.txtDefaultLoc.Size = New System.Drawing.Size(385, 20)
        Me.txtDefaultLoc.TabIndex = 4
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(11, 58)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(97, 15)
        Me.lblLocation.TabIndex = 3
        Me.lblLocation.Text = "Default Directory"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(14, 236)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(525, 23)
        Me.ProgressBar.TabIndex = 16
        '
        'txtFileName
        '
        Me.txtFileName.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtFileName.Location = New System.Drawing.Point(122, 133)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(326, 20)
        Me.txtFileName.TabIndex = 11
        '
        'chkDefaultName
        '
        Me.chkDefaultName.AutoSize = True
        Me.chkDefaultName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefaultName.Location = New System.Drawing.Point(456, 133)
        Me.chkDefaultName.Name = "chkDefaultName"
        Me.chkDefaultName.Size = New System.Drawing.Size(65, 19)
        Me.chkDefaultName.TabIndex = 12
        Me.chkDefaultName.TabStop = False
        Me.chkDefaultName.Text = "Default"
        Me.chkDefaultName.UseVisualStyleBackColor = True
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(11, 136)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(64, 15)
        Me.lblFileName.TabIndex = 10
        Me.lblFileName.Text = "File Name"
        '
        'pnlCheckBox
        '
        Me.pnlCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.pnlCheckBox.Controls.Add(Me.chkAllowReimport)
        Me.pnlCheckBox.Location = New System.Drawing.Point(6, 133)
        Me.pnlCheckBox.Name = "pnlCheckBox"
        Me.pnlCheckBox.Size = New System.Drawing.Size(540, 97)
        Me.pnlCheckBox.TabIndex = 10
        '
        'chkAllowReimport
        '
        Me.chkAllowReimport.AutoSize = True
        Me.chkAllowReimport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowReimport.Location = New System.Drawing.Point(9, 11)
        Me.chkAllowReimport.Name = "chkAllowReimport"
        Me.chkAllowReimport.Size = New System.Drawing.Size(160, 19)
        Me.chkAllowReimport.TabIndex = 5
        Me.chkAllowReimport.Text = "Overwrite existing record"
        Me.chkAllowReimport.UseVisualStyleBackColor = True
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(122, 82)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 7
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
        Me.cboPeriod.Location = New System.Drawing.Point(122, 107)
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
        Me.cboPeriod.TabIndex = 9
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(11, 110)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 8
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(11, 83)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 6
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'chkIncludeData
        '
        Me.chkIncludeData.AutoSize = True
        Me.chkIncludeData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeData.Location = New System.Drawing.Point(16, 160)
        Me.chkIncludeData.Name = "chkIncludeData"
        Me.chkIncludeData.Size = New System.Drawing.Size(138, 19)
        Me.chkIncludeData.TabIndex = 13
        Me.chkIncludeData.TabStop = False
        Me.chkIncludeData.Text = "Include existing data"
        Me.chkIncludeData.UseVisualStyleBackColor = True
        '
        'chkARCAOnly
        '
        Me.chkARCAOnly.AutoSize = True
        Me.chkARCAOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkARCAOnly.Location = New System.Drawing.Point(16, 183)
        Me.chkARCAOnly.Name = "chkARCAOnly"
        Me.chkARCAOnly.Size = New System.Drawing.Size(278, 19)
        Me.chkARCAOnly.TabIndex = 14
        Me.chkARCAOnly.TabStop = False
        Me.chkARCAOnly.Text = "Include AR / CA Item code and description only"
        Me.chkARCAOnly.UseVisualStyleBackColor = True
        '
        'chkExcludeDisposal
        '
        Me.chkExcludeDisposal.AutoSize = True
        Me.chkExcludeDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExcludeDisposal.Location = New System.Drawing.Point(16, 206)
        Me.chkExcludeDisposal.Name = "chkExcludeDisposal"
        Me.chkExcludeDisposal.Size = New System.Drawing.Size(152, 19)
        Me.chkExcludeDisposal.TabIndex = 15
        Me.chkExcludeDisposal.TabStop = False
        Me.chkExcludeDisposal.Text = "Exclude Disposed Item"
        Me.chkExcludeDisposal.UseVisualStyleBackColor = True
        '
        'T_AR_Automation_AREntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 302)
        Me.Name = "T_AR_Automation_AREntry"
        Me.Text = "T_AR_Automation_AREntry"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.pnlCheckBox.ResumeLayout(False)
        Me.pnlCheckBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rbtnExport As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnImport As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtDefaultLoc As DrateTix.FMerge_TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents txtFileName As DrateTix.FMerge_TextBox
    Friend WithEvents chkDefaultName As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents pnlCheckBox As System.Windows.Forms.Panel
    Friend WithEvents chkAllowReimport As System.Windows.Forms.CheckBox
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents chkIncludeData As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcludeDisposal As System.Windows.Forms.CheckBox
    Friend WithEvents chkARCAOnly As System.Windows.Forms.CheckBox

End Class
