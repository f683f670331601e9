<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_CurrentTaxationLiabilities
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rpt_CurrentTaxationLiabilities))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ProcessStripButton = New System.Windows.Forms.ToolStripButton
        Me.ViewStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloseStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.cmbFromPeriod = New FMergeControl.FMerge_ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessStripButton, Me.ViewStripButton, Me.CloseStripButton, Me.toolStripSeparator, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(333, 36)
        Me.ToolStrip1.TabIndex = 51
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ProcessStripButton
        '
        Me.ProcessStripButton.Image = CType(resources.GetObject("ProcessStripButton.Image"), System.Drawing.Image)
        Me.ProcessStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProcessStripButton.Name = "ProcessStripButton"
        Me.ProcessStripButton.Size = New System.Drawing.Size(48, 33)
        Me.ProcessStripButton.Text = "Process"
        Me.ProcessStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ViewStripButton
        '
        Me.ViewStripButton.Image = CType(resources.GetObject("ViewStripButton.Image"), System.Drawing.Image)
        Me.ViewStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ViewStripButton.Name = "ViewStripButton"
        Me.ViewStripButton.Size = New System.Drawing.Size(33, 33)
        Me.ViewStripButton.Text = "Print"
        Me.ViewStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CloseStripButton
        '
        Me.CloseStripButton.Image = CType(resources.GetObject("CloseStripButton.Image"), System.Drawing.Image)
        Me.CloseStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseStripButton.Name = "CloseStripButton"
        Me.CloseStripButton.Size = New System.Drawing.Size(37, 33)
        Me.CloseStripButton.Text = "Close"
        Me.CloseStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 36)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(32, 33)
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmbFromPeriod
        '
        Me.cmbFromPeriod.FormattingEnabled = True
        Me.cmbFromPeriod.Location = New System.Drawing.Point(130, 26)
        Me.cmbFromPeriod.Name = "cmbFromPeriod"
        Me.cmbFromPeriod.Size = New System.Drawing.Size(121, 21)
        Me.cmbFromPeriod.TabIndex = 53
        Me.cmbFromPeriod.Tag = "FiscalMonth"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Financial Period"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbFromPeriod)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(333, 76)
        Me.Panel1.TabIndex = 54
        '
        'Rpt_CurrentTaxationLiabilities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 113)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Rpt_CurrentTaxationLiabilities"
        Me.Text = "Current Taxation Liabilities / (Assets)"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProcessStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbFromPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
