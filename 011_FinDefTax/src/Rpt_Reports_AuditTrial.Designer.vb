<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_Reports_AuditTrial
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
        Me.cboUser = New DrateTix.FMerge_LookUp
        Me.lblUser = New System.Windows.Forms.Label
        Me.cboFormDesc = New DrateTix.FMerge_LookUp
        Me.lblFromPeriod = New System.Windows.Forms.Label
        Me.lblFilterLine = New System.Windows.Forms.Label
        Me.lblFilter = New System.Windows.Forms.Label
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.cboUser)
        Me.bpnlBsForm.Controls.Add(Me.lblUser)
        Me.bpnlBsForm.Controls.Add(Me.cboFormDesc)
        Me.bpnlBsForm.Controls.Add(Me.lblFromPeriod)
        Me.bpnlBsForm.Controls.Add(Me.lblFilterLine)
        Me.bpnlBsForm.Controls.Add(Me.lblFilter)
        Me.bpnlBsForm.Size = New System.Drawing.Size(497, 202)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblFilter, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblFilterLine, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblFromPeriod, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboFormDesc, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.lblUser, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.cboUser, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(497, 27)
        Me.tlbBsForm.TabIndex = 8
        '
        'cboUser
        '
        Me.cboUser.AddFormDescription = Nothing
        Me.cboUser.AddFormName = Nothing
        Me.cboUser.AllowTextValidating = True
        Me.cboUser.assemblyName = Nothing
        Me.cboUser.BackColor = System.Drawing.Color.Transparent
        Me.cboUser.ConnectionString = Nothing
        Me.cboUser.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboUser.DecimalPoint = 0
        Me.cboUser.IncludeField = Nothing
        Me.cboUser.IncludeID = False
        Me.cboUser.Location = New System.Drawing.Point(163, 77)
        Me.cboUser.LookupDataBinding = Nothing
        Me.cboUser.MaxLength = Nothing
        Me.cboUser.Name = "cboUser"
        Me.cboUser.OrderBy = Nothing
        Me.cboUser.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboUser.ReturnValue = Nothing
        Me.cboUser.RowsPerPage = 0
        Me.cboUser.SetQuerry = Nothing
        Me.cboUser.Size = New System.Drawing.Size(270, 21)
        Me.cboUser.StarRankingField = Nothing
        Me.cboUser.TabIndex = 4
        Me.cboUser.WhereClause = Nothing
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(51, 80)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(70, 15)
        Me.lblUser.TabIndex = 3
        Me.lblUser.Text = "User Name"
        '
        'cboFormDesc
        '
        Me.cboFormDesc.AddFormDescription = Nothing
        Me.cboFormDesc.AddFormName = Nothing
        Me.cboFormDesc.AllowTextValidating = True
        Me.cboFormDesc.assemblyName = Nothing
        Me.cboFormDesc.BackColor = System.Drawing.Color.Transparent
        Me.cboFormDesc.ConnectionString = Nothing
        Me.cboFormDesc.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboFormDesc.DecimalPoint = 0
        Me.cboFormDesc.IncludeField = Nothing
        Me.cboFormDesc.IncludeID = False
        Me.cboFormDesc.Location = New System.Drawing.Point(163, 109)
        Me.cboFormDesc.LookupDataBinding = Nothing
        Me.cboFormDesc.MaxLength = Nothing
        Me.cboFormDesc.Name = "cboFormDesc"
        Me.cboFormDesc.OrderBy = Nothing
        Me.cboFormDesc.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboFormDesc.ReturnValue = Nothing
        Me.cboFormDesc.RowsPerPage = 0
        Me.cboFormDesc.SetQuerry = Nothing
        Me.cboFormDesc.Size = New System.Drawing.Size(270, 21)
        Me.cboFormDesc.StarRankingField = Nothing
        Me.cboFormDesc.TabIndex = 6
        Me.cboFormDesc.WhereClause = Nothing
        '
        'lblFromPeriod
        '
        Me.lblFromPeriod.AutoSize = True
        Me.lblFromPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblFromPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromPeriod.Location = New System.Drawing.Point(51, 111)
        Me.lblFromPeriod.Name = "lblFromPeriod"
        Me.lblFromPeriod.Size = New System.Drawing.Size(101, 15)
        Me.lblFromPeriod.TabIndex = 5
        Me.lblFromPeriod.Text = "Form Description"
        '
        'lblFilterLine
        '
        Me.lblFilterLine.AutoSize = True
        Me.lblFilterLine.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterLine.ForeColor = System.Drawing.Color.DarkGray
        Me.lblFilterLine.Location = New System.Drawing.Point(124, 47)
        Me.lblFilterLine.Name = "lblFilterLine"
        Me.lblFilterLine.Size = New System.Drawing.Size(325, 13)
        Me.lblFilterLine.TabIndex = 2
        Me.lblFilterLine.Text = "_____________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.BackColor = System.Drawing.Color.Transparent
        Me.lblFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFilter.Location = New System.Drawing.Point(12, 47)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(106, 15)
        Me.lblFilter.TabIndex = 1
        Me.lblFilter.Text = "Filtering Option"
        '
        'Rpt_Reports_AuditTrial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(497, 202)
        Me.Name = "Rpt_Reports_AuditTrial"
        Me.Text = "Audit Trial"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboUser As DrateTix.FMerge_LookUp
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cboFormDesc As DrateTix.FMerge_LookUp
    Friend WithEvents lblFromPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFilterLine As System.Windows.Forms.Label
    Friend WithEvents lblFilter As System.Windows.Forms.Label
End Class
