<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_AR_BalancingAllowanceCharges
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
        Me.cboToAssetItem = New DrateTix.FMerge_LookUp
        Me.lblTo = New System.Windows.Forms.Label
        Me.cboFromAssetItem = New DrateTix.FMerge_LookUp
        Me.lblAssetItem = New System.Windows.Forms.Label
        Me.rdnspecific = New System.Windows.Forms.RadioButton
        Me.rdnrange = New System.Windows.Forms.RadioButton
        Me.rdnAll = New System.Windows.Forms.RadioButton
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.cboToAssetItem)
        Me.bpnlBsForm.Controls.Add(Me.lblTo)
        Me.bpnlBsForm.Controls.Add(Me.cboFromAssetItem)
        Me.bpnlBsForm.Controls.Add(Me.lblAssetItem)
        Me.bpnlBsForm.Controls.Add(Me.rdnspecific)
        Me.bpnlBsForm.Controls.Add(Me.rdnrange)
        Me.bpnlBsForm.Controls.Add(Me.rdnAll)
        Me.bpnlBsForm.Controls.Add(Me.cboPeriod)
        Me.bpnlBsForm.Controls.Add(Me.lblPeriod)
        Me.bpnlBsForm.Size = New System.Drawing.Size(604, 162)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.rdnAll, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.rdnrange, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.rdnspecific, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblAssetItem, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboFromAssetItem, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblTo, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboToAssetItem, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(604, 25)
        Me.tlbBsForm.TabIndex = 10
        '
        'cboToAssetItem
        '
        Me.cboToAssetItem.AddFormDescription = Nothing
        Me.cboToAssetItem.AddFormName = Nothing
        Me.cboToAssetItem.AllowTextValidating = True
        Me.cboToAssetItem.assemblyName = Nothing
        Me.cboToAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboToAssetItem.ConnectionString = Nothing
        Me.cboToAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboToAssetItem.DecimalPoint = 0
        Me.cboToAssetItem.IncludeField = Nothing
        Me.cboToAssetItem.IncludeID = False
        Me.cboToAssetItem.Location = New System.Drawing.Point(376, 116)
        Me.cboToAssetItem.LookupDataBinding = Nothing
        Me.cboToAssetItem.MaxLength = Nothing
        Me.cboToAssetItem.Name = "cboToAssetItem"
        Me.cboToAssetItem.OrderBy = Nothing
        Me.cboToAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.StoredProcedures
        Me.cboToAssetItem.ReturnValue = Nothing
        Me.cboToAssetItem.RowsPerPage = 0
        Me.cboToAssetItem.SetQuerry = Nothing
        Me.cboToAssetItem.Size = New System.Drawing.Size(211, 21)
        Me.cboToAssetItem.StarRankingField = Nothing
        Me.cboToAssetItem.TabIndex = 9
        Me.cboToAssetItem.WhereClause = Nothing
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.Location = New System.Drawing.Point(349, 119)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(21, 15)
        Me.lblTo.TabIndex = 8
        Me.lblTo.Text = "To"
        '
        'cboFromAssetItem
        '
        Me.cboFromAssetItem.AddFormDescription = Nothing
        Me.cboFromAssetItem.AddFormName = Nothing
        Me.cboFromAssetItem.AllowTextValidating = True
        Me.cboFromAssetItem.assemblyName = Nothing
        Me.cboFromAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboFromAssetItem.ConnectionString = Nothing
        Me.cboFromAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboFromAssetItem.DecimalPoint = 0
        Me.cboFromAssetItem.IncludeField = Nothing
        Me.cboFromAssetItem.IncludeID = False
        Me.cboFromAssetItem.Location = New System.Drawing.Point(128, 116)
        Me.cboFromAssetItem.LookupDataBinding = Nothing
        Me.cboFromAssetItem.MaxLength = Nothing
        Me.cboFromAssetItem.Name = "cboFromAssetItem"
        Me.cboFromAssetItem.OrderBy = Nothing
        Me.cboFromAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.StoredProcedures
        Me.cboFromAssetItem.ReturnValue = Nothing
        Me.cboFromAssetItem.RowsPerPage = 0
        Me.cboFromAssetItem.SetQuerry = Nothing
        Me.cboFromAssetItem.Size = New System.Drawing.Size(211, 21)
        Me.cboFromAssetItem.StarRankingField = Nothing
        Me.cboFromAssetItem.TabIndex = 7
        Me.cboFromAssetItem.WhereClause = Nothing
        '
        'lblAssetItem
        '
        Me.lblAssetItem.AutoSize = True
        Me.lblAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.lblAssetItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssetItem.Location = New System.Drawing.Point(21, 119)
        Me.lblAssetItem.Name = "lblAssetItem"
        Me.lblAssetItem.Size = New System.Drawing.Size(95, 15)
        Me.lblAssetItem.TabIndex = 6
        Me.lblAssetItem.Text = "From Asset Item"
        '
        'rdnspecific
        '
        Me.rdnspecific.AutoSize = True
        Me.rdnspecific.BackColor = System.Drawing.Color.Transparent
        Me.rdnspecific.Location = New System.Drawing.Point(221, 84)
        Me.rdnspecific.Name = "rdnspecific"
        Me.rdnspecific.Size = New System.Drawing.Size(63, 17)
        Me.rdnspecific.TabIndex = 5
        Me.rdnspecific.Text = "Specific"
        Me.rdnspecific.UseVisualStyleBackColor = False
        '
        'rdnrange
        '
        Me.rdnrange.AutoSize = True
        Me.rdnrange.BackColor = System.Drawing.Color.Transparent
        Me.rdnrange.Location = New System.Drawing.Point(119, 84)
        Me.rdnrange.Name = "rdnrange"
        Me.rdnrange.Size = New System.Drawing.Size(57, 17)
        Me.rdnrange.TabIndex = 4
        Me.rdnrange.Text = "Range"
        Me.rdnrange.UseVisualStyleBackColor = False
        '
        'rdnAll
        '
        Me.rdnAll.AutoSize = True
        Me.rdnAll.BackColor = System.Drawing.Color.Transparent
        Me.rdnAll.Checked = True
        Me.rdnAll.Location = New System.Drawing.Point(24, 84)
        Me.rdnAll.Name = "rdnAll"
        Me.rdnAll.Size = New System.Drawing.Size(36, 17)
        Me.rdnAll.TabIndex = 3
        Me.rdnAll.TabStop = True
        Me.rdnAll.Text = "All"
        Me.rdnAll.UseVisualStyleBackColor = False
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
        Me.cboPeriod.Location = New System.Drawing.Point(128, 44)
        Me.cboPeriod.LookupDataBinding = Nothing
        Me.cboPeriod.MaxLength = Nothing
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.OrderBy = Nothing
        Me.cboPeriod.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.StoredProcedures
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
        Me.lblPeriod.Location = New System.Drawing.Point(21, 47)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 1
        Me.lblPeriod.Text = "Period"
        '
        'Rpt_AR_BalancingAllowanceCharges
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 162)
        Me.Name = "Rpt_AR_BalancingAllowanceCharges"
        Me.Text = "Rpt_AR_BalancingAllowanceCharges"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboToAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents cboFromAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblAssetItem As System.Windows.Forms.Label
    Friend WithEvents rdnspecific As System.Windows.Forms.RadioButton
    Friend WithEvents rdnrange As System.Windows.Forms.RadioButton
    Friend WithEvents rdnAll As System.Windows.Forms.RadioButton
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
End Class
