<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_DeferredTaxationSum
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rpt_DeferredTaxationSum))
        Me.cmbFromPeriod = New FMergeControl.FMerge_ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdnSummary = New System.Windows.Forms.RadioButton()
        Me.rdbDetail = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ProcessStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ViewStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CloseStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbFromPeriod
        '
        Me.cmbFromPeriod.FormattingEnabled = True
        Me.cmbFromPeriod.Location = New System.Drawing.Point(116, 15)
        Me.cmbFromPeriod.Name = "cmbFromPeriod"
        Me.cmbFromPeriod.Size = New System.Drawing.Size(121, 21)
        Me.cmbFromPeriod.TabIndex = 33
        Me.cmbFromPeriod.Tag = "FiscalMonth"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdnSummary)
        Me.Panel1.Controls.Add(Me.rdbDetail)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbFromPeriod)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(324, 73)
        Me.Panel1.TabIndex = 48
        '
        'rdnSummary
        '
        Me.rdnSummary.AutoSize = True
        Me.rdnSummary.Location = New System.Drawing.Point(185, 47)
        Me.rdnSummary.Name = "rdnSummary"
        Me.rdnSummary.Size = New System.Drawing.Size(68, 17)
        Me.rdnSummary.TabIndex = 36
        Me.rdnSummary.Text = "Summary"
        Me.rdnSummary.UseVisualStyleBackColor = True
        Me.rdnSummary.Visible = False
        '
        'rdbDetail
        '
        Me.rdbDetail.AutoSize = True
        Me.rdbDetail.Checked = True
        Me.rdbDetail.Location = New System.Drawing.Point(116, 47)
        Me.rdbDetail.Name = "rdbDetail"
        Me.rdbDetail.Size = New System.Drawing.Size(52, 17)
        Me.rdbDetail.TabIndex = 35
        Me.rdbDetail.TabStop = True
        Me.rdbDetail.Text = "Detail"
        Me.rdbDetail.UseVisualStyleBackColor = True
        Me.rdbDetail.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Report Type"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Financial Period"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessStripButton, Me.ViewStripButton, Me.CloseStripButton, Me.toolStripSeparator, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(324, 38)
        Me.ToolStrip1.TabIndex = 50
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ProcessStripButton
        '
        Me.ProcessStripButton.Image = CType(resources.GetObject("ProcessStripButton.Image"), System.Drawing.Image)
        Me.ProcessStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProcessStripButton.Name = "ProcessStripButton"
        Me.ProcessStripButton.Size = New System.Drawing.Size(51, 35)
        Me.ProcessStripButton.Text = "Process"
        Me.ProcessStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ViewStripButton
        '
        Me.ViewStripButton.Image = CType(resources.GetObject("ViewStripButton.Image"), System.Drawing.Image)
        Me.ViewStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ViewStripButton.Name = "ViewStripButton"
        Me.ViewStripButton.Size = New System.Drawing.Size(36, 35)
        Me.ViewStripButton.Text = "Print"
        Me.ViewStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CloseStripButton
        '
        Me.CloseStripButton.Image = CType(resources.GetObject("CloseStripButton.Image"), System.Drawing.Image)
        Me.CloseStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseStripButton.Name = "CloseStripButton"
        Me.CloseStripButton.Size = New System.Drawing.Size(40, 35)
        Me.CloseStripButton.Text = "Close"
        Me.CloseStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 38)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(36, 35)
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Rpt_DeferredTaxationSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 120)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Rpt_DeferredTaxationSum"
        Me.Text = "Deferred Taxation movement"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbFromPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProcessStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents rdnSummary As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
