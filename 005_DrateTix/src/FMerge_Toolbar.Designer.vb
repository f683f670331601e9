<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMerge_Toolbar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnToolbar = New VbPowerPack.BlendPanel
        Me.chkRememberMe = New System.Windows.Forms.CheckBox
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.UseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnClose = New VbPowerPack.ImageButton
        Me.btnCopy = New VbPowerPack.ImageButton
        Me.btnGenerate = New VbPowerPack.ImageButton
        Me.btnImport = New VbPowerPack.ImageButton
        Me.btnExport = New VbPowerPack.ImageButton
        Me.btnPrint = New VbPowerPack.ImageButton
        Me.btnProcess = New VbPowerPack.ImageButton
        Me.btnDown = New VbPowerPack.ImageButton
        Me.btnUp = New VbPowerPack.ImageButton
        Me.btnDelete = New VbPowerPack.ImageButton
        Me.btnSaveNNew = New VbPowerPack.ImageButton
        Me.btnSaveNClose = New VbPowerPack.ImageButton
        Me.SaveClose = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveNew = New System.Windows.Forms.ToolStripMenuItem
        Me.Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.Up = New System.Windows.Forms.ToolStripMenuItem
        Me.Down = New System.Windows.Forms.ToolStripMenuItem
        Me.Process = New System.Windows.Forms.ToolStripMenuItem
        Me.Print = New System.Windows.Forms.ToolStripMenuItem
        Me.Close = New System.Windows.Forms.ToolStripMenuItem
        Me.Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.pnToolbar.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnToolbar
        '
        Me.pnToolbar.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Vertical, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.pnToolbar.Controls.Add(Me.chkRememberMe)
        Me.pnToolbar.Controls.Add(Me.ToolStrip)
        Me.pnToolbar.Controls.Add(Me.btnClose)
        Me.pnToolbar.Controls.Add(Me.btnCopy)
        Me.pnToolbar.Controls.Add(Me.btnGenerate)
        Me.pnToolbar.Controls.Add(Me.btnImport)
        Me.pnToolbar.Controls.Add(Me.btnExport)
        Me.pnToolbar.Controls.Add(Me.btnPrint)
        Me.pnToolbar.Controls.Add(Me.btnProcess)
        Me.pnToolbar.Controls.Add(Me.btnDown)
        Me.pnToolbar.Controls.Add(Me.btnUp)
        Me.pnToolbar.Controls.Add(Me.btnDelete)
        Me.pnToolbar.Controls.Add(Me.btnSaveNNew)
        Me.pnToolbar.Controls.Add(Me.btnSaveNClose)
        Me.pnToolbar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnToolbar.Name = "pnToolbar"
        Me.pnToolbar.Size = New System.Drawing.Size(970, 21)
        Me.pnToolbar.TabIndex = 12
        '
        'chkRememberMe
        '
        Me.chkRememberMe.AutoSize = True
        Me.chkRememberMe.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRememberMe.Location = New System.Drawing.Point(792, 0)
        Me.chkRememberMe.Name = "chkRememberMe"
        Me.chkRememberMe.Size = New System.Drawing.Size(95, 21)
        Me.chkRememberMe.TabIndex = 14
        Me.chkRememberMe.TabStop = False
        Me.chkRememberMe.Text = "Remember Me"
        Me.chkRememberMe.UseVisualStyleBackColor = True
        Me.chkRememberMe.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton})
        Me.ToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ToolStrip.Location = New System.Drawing.Point(887, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip.Size = New System.Drawing.Size(83, 21)
        Me.ToolStrip.TabIndex = 13
        Me.ToolStrip.TabStop = True
        '
        'ToolStripDropDownButton
        '
        Me.ToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseToolStripMenuItem, Me.SaveToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.ToolStripDropDownButton.Image = My.Resources.Resources.lookup
        Me.ToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton.Name = "ToolStripDropDownButton"
        Me.ToolStripDropDownButton.Size = New System.Drawing.Size(82, 20)
        Me.ToolStripDropDownButton.Text = "Recurring"
        Me.ToolStripDropDownButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripDropDownButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolStripDropDownButton.ToolTipText = "Recurring"
        '
        'UseToolStripMenuItem
        '
        Me.UseToolStripMenuItem.Name = "UseToolStripMenuItem"
        Me.UseToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.UseToolStripMenuItem.Text = "Use"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(699, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.NormalImage = My.Resources.Resources.close
        Me.btnClose.Size = New System.Drawing.Size(52, 21)
        Me.btnClose.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCopy
        '
        Me.btnCopy.BackColor = System.Drawing.Color.Transparent
        Me.btnCopy.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCopy.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Location = New System.Drawing.Point(650, 0)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.NormalImage = My.Resources.Resources.Copy
        Me.btnCopy.Size = New System.Drawing.Size(49, 21)
        Me.btnCopy.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnCopy.TabIndex = 11
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGenerate
        '
        Me.btnGenerate.BackColor = System.Drawing.Color.Transparent
        Me.btnGenerate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnGenerate.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnGenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerate.Location = New System.Drawing.Point(578, 0)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.NormalImage = My.Resources.Resources.OtherImg
        Me.btnGenerate.Size = New System.Drawing.Size(72, 21)
        Me.btnGenerate.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnGenerate.TabIndex = 10
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnImport
        '
        Me.btnImport.BackColor = System.Drawing.Color.Transparent
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnImport.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.Location = New System.Drawing.Point(522, 0)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.NormalImage = My.Resources.Resources.OtherImg
        Me.btnImport.Size = New System.Drawing.Size(56, 21)
        Me.btnImport.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnImport.TabIndex = 9
        Me.btnImport.Text = "Import"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.Transparent
        Me.btnExport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(466, 0)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.NormalImage = My.Resources.Resources.OtherImg
        Me.btnExport.Size = New System.Drawing.Size(56, 21)
        Me.btnExport.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "Export"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.Transparent
        Me.btnPrint.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnPrint.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(420, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.NormalImage = My.Resources.Resources.print
        Me.btnPrint.Size = New System.Drawing.Size(46, 21)
        Me.btnPrint.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnProcess
        '
        Me.btnProcess.BackColor = System.Drawing.Color.Transparent
        Me.btnProcess.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnProcess.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcess.Location = New System.Drawing.Point(355, 0)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.NormalImage = My.Resources.Resources.OtherImg
        Me.btnProcess.Size = New System.Drawing.Size(65, 21)
        Me.btnProcess.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnProcess.TabIndex = 6
        Me.btnProcess.Text = "Process"
        Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.Color.Transparent
        Me.btnDown.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(303, 0)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.NormalImage = My.Resources.Resources.down
        Me.btnDown.Size = New System.Drawing.Size(52, 21)
        Me.btnDown.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnDown.TabIndex = 5
        Me.btnDown.Text = "Down"
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.Color.Transparent
        Me.btnUp.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(267, 0)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.NormalImage = My.Resources.Resources.up
        Me.btnUp.Size = New System.Drawing.Size(36, 21)
        Me.btnUp.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnUp.TabIndex = 4
        Me.btnUp.Text = "Up"
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(211, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.NormalImage = My.Resources.Resources.delete
        Me.btnDelete.Size = New System.Drawing.Size(56, 21)
        Me.btnDelete.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSaveNNew
        '
        Me.btnSaveNNew.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveNNew.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveNNew.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSaveNNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveNNew.Location = New System.Drawing.Point(109, 0)
        Me.btnSaveNNew.Name = "btnSaveNNew"
        Me.btnSaveNNew.NormalImage = My.Resources.Resources.save
        Me.btnSaveNNew.Size = New System.Drawing.Size(102, 21)
        Me.btnSaveNNew.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnSaveNNew.TabIndex = 2
        Me.btnSaveNNew.Text = "Save And New"
        Me.btnSaveNNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSaveNClose
        '
        Me.btnSaveNClose.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveNClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveNClose.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSaveNClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveNClose.Location = New System.Drawing.Point(0, 0)
        Me.btnSaveNClose.Name = "btnSaveNClose"
        Me.btnSaveNClose.NormalImage = My.Resources.Resources.save
        Me.btnSaveNClose.Size = New System.Drawing.Size(109, 21)
        Me.btnSaveNClose.SizeMode = VbPowerPack.ImageButtonSizeMode.CenterImage
        Me.btnSaveNClose.TabIndex = 1
        Me.btnSaveNClose.Text = "Save And Close"
        Me.btnSaveNClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SaveClose
        '
        Me.SaveClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveClose.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.SaveClose.Name = "SaveClose"
        Me.SaveClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveClose.Size = New System.Drawing.Size(69, 17)
        Me.SaveClose.Text = "SaveClose"
        Me.SaveClose.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SaveClose.Visible = False
        '
        'SaveNew
        '
        Me.SaveNew.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.SaveNew.Name = "SaveNew"
        Me.SaveNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.SaveNew.Size = New System.Drawing.Size(64, 17)
        Me.SaveNew.Text = "SaveNew"
        Me.SaveNew.Visible = False
        '
        'Delete
        '
        Me.Delete.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.Delete.Name = "Delete"
        Me.Delete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.Delete.Size = New System.Drawing.Size(50, 17)
        Me.Delete.Text = "Delete"
        Me.Delete.Visible = False
        '
        'Up
        '
        Me.Up.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.Up.Name = "Up"
        Me.Up.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.Up.Size = New System.Drawing.Size(32, 17)
        Me.Up.Text = "Up"
        Me.Up.Visible = False
        '
        'Down
        '
        Me.Down.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.Down.Name = "Down"
        Me.Down.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.Down.Size = New System.Drawing.Size(46, 17)
        Me.Down.Text = "Down"
        Me.Down.Visible = False
        '
        'Process
        '
        Me.Process.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.Process.Name = "Process"
        Me.Process.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.Process.Size = New System.Drawing.Size(56, 17)
        Me.Process.Text = "Process"
        Me.Process.Visible = False
        '
        'Print
        '
        Me.Print.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.Print.Name = "Print"
        Me.Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.Print.Size = New System.Drawing.Size(41, 17)
        Me.Print.Text = "Print"
        Me.Print.Visible = False
        '
        'Close
        '
        Me.Close.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.Close.Name = "Close"
        Me.Close.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Close.Size = New System.Drawing.Size(45, 17)
        Me.Close.Text = "Close"
        Me.Close.Visible = False
        '
        'Copy
        '
        Me.Copy.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.Copy.Name = "Copy"
        Me.Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Copy.Size = New System.Drawing.Size(45, 17)
        Me.Copy.Text = "Copy"
        Me.Copy.Visible = False
        '
        'FMerge_Toolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnToolbar)
        Me.Name = "FMerge_Toolbar"
        Me.Size = New System.Drawing.Size(970, 21)
        Me.pnToolbar.ResumeLayout(False)
        Me.pnToolbar.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnToolbar As VbPowerPack.BlendPanel
    Friend WithEvents btnSaveNClose As VbPowerPack.ImageButton
    Friend WithEvents btnImport As VbPowerPack.ImageButton
    Friend WithEvents btnExport As VbPowerPack.ImageButton
    Friend WithEvents btnPrint As VbPowerPack.ImageButton
    Friend WithEvents btnProcess As VbPowerPack.ImageButton
    Friend WithEvents btnDown As VbPowerPack.ImageButton
    Friend WithEvents btnUp As VbPowerPack.ImageButton
    Friend WithEvents btnDelete As VbPowerPack.ImageButton
    Friend WithEvents btnSaveNNew As VbPowerPack.ImageButton
    Friend WithEvents btnGenerate As VbPowerPack.ImageButton
    Friend WithEvents btnClose As VbPowerPack.ImageButton
    Friend WithEvents SaveClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Up As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Process As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents UseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCopy As VbPowerPack.ImageButton
    Friend WithEvents chkRememberMe As System.Windows.Forms.CheckBox

End Class
