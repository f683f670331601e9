<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_DeferredIncome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rpt_DeferredIncome))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ProcessStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ViewStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CloseStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FMerge_Panel1 = New System.Windows.Forms.Panel()
        Me.cmbItemDescription2 = New System.Windows.Forms.ComboBox()
        Me.cmbItemDescription1 = New System.Windows.Forms.ComboBox()
        Me.lblItemDescription2 = New System.Windows.Forms.Label()
        Me.lblItemDescription1 = New System.Windows.Forms.Label()
        Me.lblFinancialPeriod = New System.Windows.Forms.Label()
        Me.cmbFromPeriod = New FMergeControl.FMerge_ComboBox()
        Me.ToolStrip1.SuspendLayout()
        Me.FMerge_Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessStripButton, Me.ViewStripButton, Me.CloseStripButton, Me.toolStripSeparator, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(419, 36)
        Me.ToolStrip1.TabIndex = 57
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
        'FMerge_Panel1
        '
        Me.FMerge_Panel1.Controls.Add(Me.cmbItemDescription2)
        Me.FMerge_Panel1.Controls.Add(Me.cmbItemDescription1)
        Me.FMerge_Panel1.Controls.Add(Me.lblItemDescription2)
        Me.FMerge_Panel1.Controls.Add(Me.lblItemDescription1)
        Me.FMerge_Panel1.Controls.Add(Me.lblFinancialPeriod)
        Me.FMerge_Panel1.Controls.Add(Me.cmbFromPeriod)
        Me.FMerge_Panel1.Location = New System.Drawing.Point(0, 37)
        Me.FMerge_Panel1.Name = "FMerge_Panel1"
        Me.FMerge_Panel1.Size = New System.Drawing.Size(418, 151)
        Me.FMerge_Panel1.TabIndex = 56
        '
        'cmbItemDescription2
        '
        Me.cmbItemDescription2.FormattingEnabled = True
        Me.cmbItemDescription2.Location = New System.Drawing.Point(134, 109)
        Me.cmbItemDescription2.Name = "cmbItemDescription2"
        Me.cmbItemDescription2.Size = New System.Drawing.Size(218, 21)
        Me.cmbItemDescription2.TabIndex = 61
        '
        'cmbItemDescription1
        '
        Me.cmbItemDescription1.FormattingEnabled = True
        Me.cmbItemDescription1.Location = New System.Drawing.Point(134, 70)
        Me.cmbItemDescription1.Name = "cmbItemDescription1"
        Me.cmbItemDescription1.Size = New System.Drawing.Size(218, 21)
        Me.cmbItemDescription1.TabIndex = 60
        '
        'lblItemDescription2
        '
        Me.lblItemDescription2.AutoSize = True
        Me.lblItemDescription2.Location = New System.Drawing.Point(45, 109)
        Me.lblItemDescription2.Name = "lblItemDescription2"
        Me.lblItemDescription2.Size = New System.Drawing.Size(83, 13)
        Me.lblItemDescription2.TabIndex = 59
        Me.lblItemDescription2.Text = "Item Description"
        '
        'lblItemDescription1
        '
        Me.lblItemDescription1.AutoSize = True
        Me.lblItemDescription1.Location = New System.Drawing.Point(45, 70)
        Me.lblItemDescription1.Name = "lblItemDescription1"
        Me.lblItemDescription1.Size = New System.Drawing.Size(83, 13)
        Me.lblItemDescription1.TabIndex = 58
        Me.lblItemDescription1.Text = "Item Description"
        '
        'lblFinancialPeriod
        '
        Me.lblFinancialPeriod.AutoSize = True
        Me.lblFinancialPeriod.Location = New System.Drawing.Point(45, 33)
        Me.lblFinancialPeriod.Name = "lblFinancialPeriod"
        Me.lblFinancialPeriod.Size = New System.Drawing.Size(82, 13)
        Me.lblFinancialPeriod.TabIndex = 56
        Me.lblFinancialPeriod.Text = "Financial Period"
        '
        'cmbFromPeriod
        '
        Me.cmbFromPeriod.FormattingEnabled = True
        Me.cmbFromPeriod.Location = New System.Drawing.Point(133, 30)
        Me.cmbFromPeriod.Name = "cmbFromPeriod"
        Me.cmbFromPeriod.Size = New System.Drawing.Size(219, 21)
        Me.cmbFromPeriod.TabIndex = 1
        Me.cmbFromPeriod.Tag = "FiscalMonth"
        '
        'Rpt_DeferredIncome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 189)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.FMerge_Panel1)
        Me.Name = "Rpt_DeferredIncome"
        Me.Text = "Deferred Income (Temporary Difference)"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.FMerge_Panel1.ResumeLayout(False)
        Me.FMerge_Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProcessStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FMerge_Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbItemDescription2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbItemDescription1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblItemDescription2 As System.Windows.Forms.Label
    Friend WithEvents lblItemDescription1 As System.Windows.Forms.Label
    Friend WithEvents lblFinancialPeriod As System.Windows.Forms.Label
    Friend WithEvents cmbFromPeriod As FMergeControl.FMerge_ComboBox
End Class
