<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bsForm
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
        Me.bpnlBsForm = New VbPowerPack.BlendPanel
        Me.tabInfomation = New System.Windows.Forms.TabControl
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.dgvSummary = New DrateTix.FMerge_DataGridView_Ext
        Me.tabpDetails = New System.Windows.Forms.TabPage
        Me.bpnlTabPage = New VbPowerPack.BlendPanel
        Me.tlbBsForm = New DrateTix.FMerge_Toolbar
        Me.bpnlBsForm.SuspendLayout()
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.bpnlBsForm.Controls.Add(Me.tabInfomation)
        Me.bpnlBsForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpnlBsForm.Location = New System.Drawing.Point(0, 0)
        Me.bpnlBsForm.Name = "bpnlBsForm"
        Me.bpnlBsForm.Size = New System.Drawing.Size(608, 571)
        Me.bpnlBsForm.TabIndex = 1
        '
        'tabInfomation
        '
        Me.tabInfomation.Controls.Add(Me.tabpSummary)
        Me.tabInfomation.Controls.Add(Me.tabpDetails)
        Me.tabInfomation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabInfomation.Location = New System.Drawing.Point(0, 0)
        Me.tabInfomation.Name = "tabInfomation"
        Me.tabInfomation.SelectedIndex = 0
        Me.tabInfomation.Size = New System.Drawing.Size(608, 571)
        Me.tabInfomation.TabIndex = 1
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgvSummary)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 22)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(600, 545)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Base Form"
        Me.dgvSummary.AddFormName = "Base Form"
        Me.dgvSummary.BackColor = System.Drawing.SystemColors.Control
        Me.dgvSummary.DGVRowSelectionColor = System.Drawing.Color.RoyalBlue
        Me.dgvSummary.DGVTitle = "Base Form"
        Me.dgvSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSummary.Location = New System.Drawing.Point(3, 3)
        Me.dgvSummary.Name = "dgvSummary"
        Me.dgvSummary.Size = New System.Drawing.Size(594, 539)
        Me.dgvSummary.TabIndex = 0
        '
        'tabpDetails
        '
        Me.tabpDetails.Controls.Add(Me.bpnlTabPage)
        Me.tabpDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabpDetails.Name = "tabpDetails"
        Me.tabpDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpDetails.Size = New System.Drawing.Size(600, 545)
        Me.tabpDetails.TabIndex = 1
        Me.tabpDetails.Text = "Details"
        Me.tabpDetails.UseVisualStyleBackColor = True
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.bpnlTabPage.Controls.Add(Me.tlbBsForm)
        Me.bpnlTabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpnlTabPage.Location = New System.Drawing.Point(3, 3)
        Me.bpnlTabPage.Name = "bpnlTabPage"
        Me.bpnlTabPage.Size = New System.Drawing.Size(594, 539)
        Me.bpnlTabPage.TabIndex = 1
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
        Me.tlbBsForm.ShowDownButton = True
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.ShowProcessButton = False
        Me.tlbBsForm.ShowRecurringMenu = False
        Me.tlbBsForm.ShowSaveNCloseButton = True
        Me.tlbBsForm.ShowSaveNNewButton = True
        Me.tlbBsForm.ShowUpButton = True
        Me.tlbBsForm.Size = New System.Drawing.Size(594, 25)
        Me.tlbBsForm.TabIndex = 1
        '
        'bsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 571)
        Me.Controls.Add(Me.bpnlBsForm)
        Me.KeyPreview = True
        Me.Name = "bsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "bsForm"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tabInfomation As System.Windows.Forms.TabControl
    Public WithEvents tabpSummary As System.Windows.Forms.TabPage
    Public WithEvents tabpDetails As System.Windows.Forms.TabPage
    Public WithEvents bpnlTabPage As VbPowerPack.BlendPanel
    Public WithEvents tlbBsForm As DrateTix.FMerge_Toolbar
    Public WithEvents bpnlBsForm As VbPowerPack.BlendPanel
    Public WithEvents dgvSummary As DrateTix.FMerge_DataGridView_Ext
End Class
