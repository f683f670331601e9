<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_MainCategory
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
        Me.components = New System.ComponentModel.Container
        Me.tsMainCategory = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabMainCategory = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.dgMainCategory = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tabpMainCategory = New System.Windows.Forms.TabPage
        Me.grpbDetails = New System.Windows.Forms.GroupBox
        Me.lblItemDescription = New System.Windows.Forms.Label
        Me.txtItemDescription = New FMergeControl.Fmerge_TextBox
        Me.tsMainCategory.SuspendLayout()
        Me.tabMainCategory.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        CType(Me.dgMainCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpMainCategory.SuspendLayout()
        Me.grpbDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMainCategory
        '
        Me.tsMainCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.CloseToolStripButton, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.tsMainCategory.Location = New System.Drawing.Point(0, 0)
        Me.tsMainCategory.Name = "tsMainCategory"
        Me.tsMainCategory.Size = New System.Drawing.Size(508, 25)
        Me.tsMainCategory.TabIndex = 0
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Enabled = False
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Text = "&Delete"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'tabMainCategory
        '
        Me.tabMainCategory.Controls.Add(Me.tabpSummary)
        Me.tabMainCategory.Controls.Add(Me.tabpMainCategory)
        Me.tabMainCategory.Location = New System.Drawing.Point(0, 28)
        Me.tabMainCategory.Name = "tabMainCategory"
        Me.tabMainCategory.SelectedIndex = 0
        Me.tabMainCategory.Size = New System.Drawing.Size(508, 340)
        Me.tabMainCategory.TabIndex = 1
        Me.tabMainCategory.TabStop = False
        Me.tabMainCategory.ToolBar = Me.tsMainCategory
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgMainCategory)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'dgMainCategory
        '
        Me.dgMainCategory.AllowUserToAddRows = False
        Me.dgMainCategory.AllowUserToDeleteRows = False
        Me.dgMainCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMainCategory.Name = "dgMainCategory"
        Me.dgMainCategory.ReadOnly = True
        Me.dgMainCategory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMainCategory.TabIndex = 0
        '
        'tabpMainCategory
        '
        Me.tabpMainCategory.Controls.Add(Me.grpbDetails)
        Me.tabpMainCategory.Name = "tabpMainCategory"
        Me.tabpMainCategory.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpMainCategory.TabIndex = 1
        Me.tabpMainCategory.Text = "Main Category"
        Me.tabpMainCategory.UseVisualStyleBackColor = True
        '
        'grpbDetails
        '
        Me.grpbDetails.Controls.Add(Me.lblItemDescription)
        Me.grpbDetails.Controls.Add(Me.txtItemDescription)
        Me.grpbDetails.Location = New System.Drawing.Point(17, 22)
        Me.grpbDetails.Name = "grpbDetails"
        Me.grpbDetails.Size = New System.Drawing.Size(466, 80)
        Me.grpbDetails.TabIndex = 0
        Me.grpbDetails.TabStop = False
        '
        'lblItemDescription
        '
        Me.lblItemDescription.Location = New System.Drawing.Point(15, 33)
        Me.lblItemDescription.Name = "lblItemDescription"
        Me.lblItemDescription.Size = New System.Drawing.Size(100, 20)
        Me.lblItemDescription.TabIndex = 0
        Me.lblItemDescription.Text = "Description"
        '
        'txtItemDescription
        '
        Me.txtItemDescription.BackColor = System.Drawing.Color.AliceBlue
        Me.txtItemDescription.Location = New System.Drawing.Point(121, 30)
        Me.txtItemDescription.MaxLength = 100
        Me.txtItemDescription.Name = "txtItemDescription"
        Me.txtItemDescription.Size = New System.Drawing.Size(301, 21)
        Me.txtItemDescription.TabIndex = 1
        '
        'M_MainCategory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 368)
        Me.Controls.Add(Me.tabMainCategory)
        Me.Controls.Add(Me.tsMainCategory)
        Me.Name = "M_MainCategory"
        Me.Text = "Main Category"
        Me.tsMainCategory.ResumeLayout(False)
        Me.tsMainCategory.PerformLayout()
        Me.tabMainCategory.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        CType(Me.dgMainCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpMainCategory.ResumeLayout(False)
        Me.grpbDetails.ResumeLayout(False)
        Me.grpbDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMainCategory As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabMainCategory As FMergeControl.FMerge_TabControl
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents dgMainCategory As FMergeControl.FMerge_DataGridView
    Friend WithEvents tabpMainCategory As System.Windows.Forms.TabPage
    Friend WithEvents grpbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblItemDescription As System.Windows.Forms.Label
    Friend WithEvents txtItemDescription As FMergeControl.Fmerge_TextBox
End Class
