<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_UserUtility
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgUserUtility = New DrateTix.FMerge_DataGridView(Me.components)
        Me.chkCheckAll = New System.Windows.Forms.CheckBox()
        Me.bpnlBsForm.SuspendLayout()
        CType(Me.dgUserUtility, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.dgUserUtility)
        Me.bpnlBsForm.Controls.Add(Me.chkCheckAll)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.chkCheckAll, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.dgUserUtility, 0)
        Me.bpnlBsForm.Controls.SetChildIndex(Me.tlbBsForm, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(594, 25)
        Me.tlbBsForm.TabIndex = 3
        '
        'dgUserUtility
        '
        Me.dgUserUtility.AllowUserToAddRows = False
        Me.dgUserUtility.AllowUserToDeleteRows = False
        Me.dgUserUtility.AllowUserToResizeColumns = False
        Me.dgUserUtility.AllowUserToResizeRows = False
        Me.dgUserUtility.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUserUtility.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgUserUtility.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUserUtility.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgUserUtility.Location = New System.Drawing.Point(0, 55)
        Me.dgUserUtility.MultiSelect = False
        Me.dgUserUtility.Name = "dgUserUtility"
        Me.dgUserUtility.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUserUtility.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgUserUtility.RowHeadersWidth = 20
        Me.dgUserUtility.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgUserUtility.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgUserUtility.Size = New System.Drawing.Size(593, 463)
        Me.dgUserUtility.TabIndex = 2
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoSize = True
        Me.chkCheckAll.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Location = New System.Drawing.Point(511, 32)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Size = New System.Drawing.Size(70, 17)
        Me.chkCheckAll.TabIndex = 1
        Me.chkCheckAll.TabStop = False
        Me.chkCheckAll.Text = "Select All"
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'M_UserUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 518)
        Me.Name = "M_UserUtility"
        Me.Text = "M_UserUtility"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        CType(Me.dgUserUtility, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgUserUtility As DrateTix.FMerge_DataGridView
    Friend WithEvents chkCheckAll As System.Windows.Forms.CheckBox
End Class
