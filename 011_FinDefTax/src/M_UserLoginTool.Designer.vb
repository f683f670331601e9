<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_UserLoginTool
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
        Me.tsExport = New System.Windows.Forms.ToolStrip
        Me.ExportToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.dgvUserLoginTool = New System.Windows.Forms.DataGridView
        Me.tsExport.SuspendLayout()
        CType(Me.dgvUserLoginTool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsExport
        '
        Me.tsExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripButton, Me.toolStripSeparator, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsExport.Location = New System.Drawing.Point(0, 0)
        Me.tsExport.Name = "tsExport"
        Me.tsExport.Size = New System.Drawing.Size(684, 36)
        Me.tsExport.TabIndex = 0
        Me.tsExport.Text = "ToolStrip1"
        '
        'ExportToolStripButton
        '
        Me.ExportToolStripButton.Name = "ExportToolStripButton"
        Me.ExportToolStripButton.Size = New System.Drawing.Size(44, 33)
        Me.ExportToolStripButton.Text = "Export"
        Me.ExportToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 36)
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Size = New System.Drawing.Size(37, 33)
        Me.CloseToolStripButton.Text = "Close"
        Me.CloseToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(32, 33)
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgvUserLoginTool
        '
        Me.dgvUserLoginTool.AllowUserToAddRows = False
        Me.dgvUserLoginTool.AllowUserToDeleteRows = False
        Me.dgvUserLoginTool.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUserLoginTool.BackgroundColor = System.Drawing.Color.White
        Me.dgvUserLoginTool.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUserLoginTool.Location = New System.Drawing.Point(12, 48)
        Me.dgvUserLoginTool.MultiSelect = False
        Me.dgvUserLoginTool.Name = "dgvUserLoginTool"
        Me.dgvUserLoginTool.RowHeadersVisible = False
        Me.dgvUserLoginTool.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUserLoginTool.Size = New System.Drawing.Size(660, 300)
        Me.dgvUserLoginTool.TabIndex = 1
        '
        'M_UserLoginTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 360)
        Me.Controls.Add(Me.dgvUserLoginTool)
        Me.Controls.Add(Me.tsExport)
        Me.Name = "M_UserLoginTool"
        Me.Text = "User Login Information"
        Me.tsExport.ResumeLayout(False)
        Me.tsExport.PerformLayout()
        CType(Me.dgvUserLoginTool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsExport As System.Windows.Forms.ToolStrip
    Friend WithEvents ExportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvUserLoginTool As System.Windows.Forms.DataGridView
End Class
