<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_DescriptionUpdate
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.lblOrgDesc = New System.Windows.Forms.Label
        Me.txtOrgDesc = New FMergeControl.FMerge_TextBox
        Me.lblNewDesc = New System.Windows.Forms.Label
        Me.txtNewDesc = New FMergeControl.FMerge_TextBox
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.CloseToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(420, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Text = "&Delete"
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        '
        'lblOrgDesc
        '
        Me.lblOrgDesc.Location = New System.Drawing.Point(12, 40)
        Me.lblOrgDesc.Name = "lblOrgDesc"
        Me.lblOrgDesc.Size = New System.Drawing.Size(130, 20)
        Me.lblOrgDesc.TabIndex = 1
        '
        'txtOrgDesc
        '
        Me.txtOrgDesc.Location = New System.Drawing.Point(150, 40)
        Me.txtOrgDesc.Name = "txtOrgDesc"
        Me.txtOrgDesc.Size = New System.Drawing.Size(255, 20)
        Me.txtOrgDesc.TabIndex = 2
        '
        'lblNewDesc
        '
        Me.lblNewDesc.Location = New System.Drawing.Point(12, 70)
        Me.lblNewDesc.Name = "lblNewDesc"
        Me.lblNewDesc.Size = New System.Drawing.Size(130, 20)
        Me.lblNewDesc.TabIndex = 3
        '
        'txtNewDesc
        '
        Me.txtNewDesc.Location = New System.Drawing.Point(150, 70)
        Me.txtNewDesc.MaxLength = 100
        Me.txtNewDesc.Name = "txtNewDesc"
        Me.txtNewDesc.Size = New System.Drawing.Size(255, 20)
        Me.txtNewDesc.TabIndex = 4
        '
        'Trx_DescriptionUpdate
        '
        Me.ClientSize = New System.Drawing.Size(420, 105)
        Me.Controls.Add(Me.txtNewDesc)
        Me.Controls.Add(Me.lblNewDesc)
        Me.Controls.Add(Me.txtOrgDesc)
        Me.Controls.Add(Me.lblOrgDesc)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Trx_DescriptionUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Update Description"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblOrgDesc As System.Windows.Forms.Label
    Friend WithEvents txtOrgDesc As FMergeControl.FMerge_TextBox
    Friend WithEvents lblNewDesc As System.Windows.Forms.Label
    Friend WithEvents txtNewDesc As FMergeControl.FMerge_TextBox
End Class
