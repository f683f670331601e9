<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_AR_QualifyingAndNon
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
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.cboDetails = New DrateTix.FMerge_LookUp
        Me.lblDetails = New System.Windows.Forms.Label
        Me.cboSubCategory = New DrateTix.FMerge_LookUp
        Me.lblSubCategory = New System.Windows.Forms.Label
        Me.cboMainCategory = New DrateTix.FMerge_LookUp
        Me.lblMainCategory = New System.Windows.Forms.Label
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.lblFilterOptionLine = New System.Windows.Forms.Label
        Me.lblSelectPeriod = New System.Windows.Forms.Label
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.cboSubCategory)
        Me.bpnlBsForm.Controls.Add(Me.lblSubCategory)
        Me.bpnlBsForm.Controls.Add(Me.cboMainCategory)
        Me.bpnlBsForm.Controls.Add(Me.lblMainCategory)
        Me.bpnlBsForm.Controls.Add(Me.cboAssetType)
        Me.bpnlBsForm.Controls.Add(Me.lblAssetType)
        Me.bpnlBsForm.Controls.Add(Me.cboBizSource)
        Me.bpnlBsForm.Controls.Add(Me.lblBizSource)
        Me.bpnlBsForm.Controls.Add(Me.lblFilterOptionLine)
        Me.bpnlBsForm.Controls.Add(Me.lblSelectPeriod)
        Me.bpnlBsForm.Controls.Add(Me.cboDetails)
        Me.bpnlBsForm.Controls.Add(Me.lblDetails)
        Me.bpnlBsForm.Controls.Add(Me.cboPeriod)
        Me.bpnlBsForm.Controls.Add(Me.lblPeriod)
        Me.bpnlBsForm.Size = New System.Drawing.Size(484, 242)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblDetails, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboDetails, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblSelectPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblFilterOptionLine, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblMainCategory, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboMainCategory, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblSubCategory, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboSubCategory, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(484, 25)
        Me.tlbBsForm.TabIndex = 15
        '
        'cboPeriod
        '
        Me.cboPeriod.AddFormDescription = Nothing
        Me.cboPeriod.AddFormName = Nothing
        Me.cboPeriod.AllowTextValidating = True
        Me.cboPeriod.assemblyName = Nothing
        Me.cboPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriod.ConnectionString = Nothing
        Me.cboPeriod.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(143, 36)
        Me.cboPeriod.LookupDataBinding = Nothing
        Me.cboPeriod.MaxLength = Nothing
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.OrderBy = Nothing
        Me.cboPeriod.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboPeriod.ReturnValue = Nothing
        Me.cboPeriod.RowsPerPage = 0
        Me.cboPeriod.SetQuerry = Nothing
        Me.cboPeriod.Size = New System.Drawing.Size(211, 21)
        Me.cboPeriod.StarRankingField = Nothing
        Me.cboPeriod.TabIndex = 2
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(36, 39)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 1
        Me.lblPeriod.Text = "Period"
        '
        'cboDetails
        '
        Me.cboDetails.AddFormDescription = Nothing
        Me.cboDetails.AddFormName = Nothing
        Me.cboDetails.AllowTextValidating = True
        Me.cboDetails.assemblyName = Nothing
        Me.cboDetails.BackColor = System.Drawing.Color.Transparent
        Me.cboDetails.ConnectionString = Nothing
        Me.cboDetails.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboDetails.DecimalPoint = 0
        Me.cboDetails.IncludeField = Nothing
        Me.cboDetails.IncludeID = False
        Me.cboDetails.Location = New System.Drawing.Point(143, 200)
        Me.cboDetails.LookupDataBinding = Nothing
        Me.cboDetails.MaxLength = Nothing
        Me.cboDetails.Name = "cboDetails"
        Me.cboDetails.OrderBy = Nothing
        Me.cboDetails.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboDetails.ReturnValue = Nothing
        Me.cboDetails.RowsPerPage = 0
        Me.cboDetails.SetQuerry = Nothing
        Me.cboDetails.Size = New System.Drawing.Size(211, 21)
        Me.cboDetails.StarRankingField = Nothing
        Me.cboDetails.TabIndex = 14
        Me.cboDetails.WhereClause = Nothing
        '
        'lblDetails
        '
        Me.lblDetails.AutoSize = True
        Me.lblDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetails.Location = New System.Drawing.Point(36, 204)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(45, 15)
        Me.lblDetails.TabIndex = 13
        Me.lblDetails.Text = "Details"
        '
        'cboSubCategory
        '
        Me.cboSubCategory.AddFormDescription = Nothing
        Me.cboSubCategory.AddFormName = Nothing
        Me.cboSubCategory.AllowTextValidating = True
        Me.cboSubCategory.assemblyName = Nothing
        Me.cboSubCategory.BackColor = System.Drawing.Color.Transparent
        Me.cboSubCategory.ConnectionString = Nothing
        Me.cboSubCategory.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboSubCategory.DecimalPoint = 0
        Me.cboSubCategory.IncludeField = Nothing
        Me.cboSubCategory.IncludeID = False
        Me.cboSubCategory.Location = New System.Drawing.Point(143, 173)
        Me.cboSubCategory.LookupDataBinding = Nothing
        Me.cboSubCategory.MaxLength = Nothing
        Me.cboSubCategory.Name = "cboSubCategory"
        Me.cboSubCategory.OrderBy = Nothing
        Me.cboSubCategory.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboSubCategory.ReturnValue = Nothing
        Me.cboSubCategory.RowsPerPage = 0
        Me.cboSubCategory.SetQuerry = Nothing
        Me.cboSubCategory.Size = New System.Drawing.Size(211, 21)
        Me.cboSubCategory.StarRankingField = Nothing
        Me.cboSubCategory.TabIndex = 12
        Me.cboSubCategory.WhereClause = Nothing
        '
        'lblSubCategory
        '
        Me.lblSubCategory.AutoSize = True
        Me.lblSubCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblSubCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubCategory.Location = New System.Drawing.Point(36, 176)
        Me.lblSubCategory.Name = "lblSubCategory"
        Me.lblSubCategory.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCategory.TabIndex = 11
        Me.lblSubCategory.Text = "Sub Category"
        '
        'cboMainCategory
        '
        Me.cboMainCategory.AddFormDescription = Nothing
        Me.cboMainCategory.AddFormName = Nothing
        Me.cboMainCategory.AllowTextValidating = True
        Me.cboMainCategory.assemblyName = Nothing
        Me.cboMainCategory.BackColor = System.Drawing.Color.Transparent
        Me.cboMainCategory.ConnectionString = Nothing
        Me.cboMainCategory.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboMainCategory.DecimalPoint = 0
        Me.cboMainCategory.IncludeField = Nothing
        Me.cboMainCategory.IncludeID = False
        Me.cboMainCategory.Location = New System.Drawing.Point(143, 147)
        Me.cboMainCategory.LookupDataBinding = Nothing
        Me.cboMainCategory.MaxLength = Nothing
        Me.cboMainCategory.Name = "cboMainCategory"
        Me.cboMainCategory.OrderBy = Nothing
        Me.cboMainCategory.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboMainCategory.ReturnValue = Nothing
        Me.cboMainCategory.RowsPerPage = 0
        Me.cboMainCategory.SetQuerry = Nothing
        Me.cboMainCategory.Size = New System.Drawing.Size(211, 21)
        Me.cboMainCategory.StarRankingField = Nothing
        Me.cboMainCategory.TabIndex = 10
        Me.cboMainCategory.WhereClause = Nothing
        '
        'lblMainCategory
        '
        Me.lblMainCategory.AutoSize = True
        Me.lblMainCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblMainCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainCategory.Location = New System.Drawing.Point(36, 150)
        Me.lblMainCategory.Name = "lblMainCategory"
        Me.lblMainCategory.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCategory.TabIndex = 9
        Me.lblMainCategory.Text = "Main Category"
        '
        'cboAssetType
        '
        Me.cboAssetType.AddFormDescription = Nothing
        Me.cboAssetType.AddFormName = Nothing
        Me.cboAssetType.AllowTextValidating = True
        Me.cboAssetType.assemblyName = Nothing
        Me.cboAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetType.ConnectionString = Nothing
        Me.cboAssetType.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboAssetType.DecimalPoint = 0
        Me.cboAssetType.IncludeField = Nothing
        Me.cboAssetType.IncludeID = False
        Me.cboAssetType.Location = New System.Drawing.Point(143, 121)
        Me.cboAssetType.LookupDataBinding = Nothing
        Me.cboAssetType.MaxLength = Nothing
        Me.cboAssetType.Name = "cboAssetType"
        Me.cboAssetType.OrderBy = Nothing
        Me.cboAssetType.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboAssetType.ReturnValue = Nothing
        Me.cboAssetType.RowsPerPage = 0
        Me.cboAssetType.SetQuerry = Nothing
        Me.cboAssetType.Size = New System.Drawing.Size(211, 21)
        Me.cboAssetType.StarRankingField = Nothing
        Me.cboAssetType.TabIndex = 8
        Me.cboAssetType.WhereClause = Nothing
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.BackColor = System.Drawing.Color.Transparent
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(36, 124)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'cboBizSource
        '
        Me.cboBizSource.AddFormDescription = Nothing
        Me.cboBizSource.AddFormName = Nothing
        Me.cboBizSource.AllowTextValidating = True
        Me.cboBizSource.assemblyName = Nothing
        Me.cboBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboBizSource.ConnectionString = Nothing
        Me.cboBizSource.DataType = CType(0, DrateTix.FMerge_LookUp.intDataType)
        Me.cboBizSource.DecimalPoint = 0
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(143, 95)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = CType(0, DrateTix.FMerge_LookUp.intQuerryType)
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(211, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 6
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(36, 99)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 5
        Me.lblBizSource.Text = "Business Source"
        '
        'lblFilterOptionLine
        '
        Me.lblFilterOptionLine.AutoSize = True
        Me.lblFilterOptionLine.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterOptionLine.ForeColor = System.Drawing.Color.DarkGray
        Me.lblFilterOptionLine.Location = New System.Drawing.Point(112, 69)
        Me.lblFilterOptionLine.Name = "lblFilterOptionLine"
        Me.lblFilterOptionLine.Size = New System.Drawing.Size(331, 13)
        Me.lblFilterOptionLine.TabIndex = 4
        Me.lblFilterOptionLine.Text = "______________________________________________________"
        '
        'lblSelectPeriod
        '
        Me.lblSelectPeriod.AutoSize = True
        Me.lblSelectPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSelectPeriod.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSelectPeriod.Location = New System.Drawing.Point(5, 69)
        Me.lblSelectPeriod.Name = "lblSelectPeriod"
        Me.lblSelectPeriod.Size = New System.Drawing.Size(106, 15)
        Me.lblSelectPeriod.TabIndex = 3
        Me.lblSelectPeriod.Text = "Filtering Option"
        '
        'Rpt_AR_QualifyingAndNon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 242)
        Me.Name = "Rpt_AR_QualifyingAndNon"
        Me.Text = "Rpt_AR_QualifyingAndNon"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents cboDetails As DrateTix.FMerge_LookUp
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents cboSubCategory As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCategory As System.Windows.Forms.Label
    Friend WithEvents cboMainCategory As DrateTix.FMerge_LookUp
    Friend WithEvents lblMainCategory As System.Windows.Forms.Label
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents lblFilterOptionLine As System.Windows.Forms.Label
    Friend WithEvents lblSelectPeriod As System.Windows.Forms.Label
End Class
