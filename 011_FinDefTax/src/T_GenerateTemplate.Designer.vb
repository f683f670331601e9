<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T_GenerateTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(T_GenerateTemplate))
        Me.tsExport = New System.Windows.Forms.ToolStrip
        Me.GenerateToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileName = New FMergeControl.Fmerge_TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtLocation = New FMergeControl.Fmerge_TextBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.rdbtnCAD = New System.Windows.Forms.RadioButton
        Me.rdbtnQ = New System.Windows.Forms.RadioButton
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.tsExport.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsExport
        '
        Me.tsExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GenerateToolStripButton, Me.toolStripSeparator, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsExport.Location = New System.Drawing.Point(0, 0)
        Me.tsExport.Name = "tsExport"
        Me.tsExport.Size = New System.Drawing.Size(445, 36)
        Me.tsExport.TabIndex = 31
        Me.tsExport.Text = "ToolStrip1"
        '
        'GenerateToolStripButton
        '
        Me.GenerateToolStripButton.Image = CType(resources.GetObject("GenerateToolStripButton.Image"), System.Drawing.Image)
        Me.GenerateToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GenerateToolStripButton.Name = "GenerateToolStripButton"
        Me.GenerateToolStripButton.Size = New System.Drawing.Size(56, 33)
        Me.GenerateToolStripButton.Text = "Generate"
        Me.GenerateToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 36)
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Image = CType(resources.GetObject("CloseToolStripButton.Image"), System.Drawing.Image)
        Me.CloseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Size = New System.Drawing.Size(37, 33)
        Me.CloseToolStripButton.Text = "Close"
        Me.CloseToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Controls.Add(Me.btnBrowse)
        Me.GroupBox1.Controls.Add(Me.txtLocation)
        Me.GroupBox1.Controls.Add(Me.lblLocation)
        Me.GroupBox1.Controls.Add(Me.rdbtnCAD)
        Me.GroupBox1.Controls.Add(Me.rdbtnQ)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 172)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Generate Template"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "File Name"
        '
        'txtFileName
        '
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.DataType = Nothing
        Me.txtFileName.DecimalPoint = CType(0, Short)
        Me.txtFileName.Location = New System.Drawing.Point(101, 115)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(246, 20)
        Me.txtFileName.TabIndex = 25
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(347, 79)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 24
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtLocation
        '
        Me.txtLocation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLocation.DataType = Nothing
        Me.txtLocation.DecimalPoint = CType(0, Short)
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(101, 80)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(246, 20)
        Me.txtLocation.TabIndex = 23
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(29, 81)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 15)
        Me.lblLocation.TabIndex = 22
        Me.lblLocation.Text = "Location"
        '
        'rdbtnCAD
        '
        Me.rdbtnCAD.AutoSize = True
        Me.rdbtnCAD.Location = New System.Drawing.Point(260, 39)
        Me.rdbtnCAD.Name = "rdbtnCAD"
        Me.rdbtnCAD.Size = New System.Drawing.Size(139, 17)
        Me.rdbtnCAD.TabIndex = 1
        Me.rdbtnCAD.TabStop = True
        Me.rdbtnCAD.Text = "Capital Allowance Detail"
        Me.rdbtnCAD.UseVisualStyleBackColor = True
        '
        'rdbtnQ
        '
        Me.rdbtnQ.AutoSize = True
        Me.rdbtnQ.Location = New System.Drawing.Point(25, 39)
        Me.rdbtnQ.Name = "rdbtnQ"
        Me.rdbtnQ.Size = New System.Drawing.Size(229, 17)
        Me.rdbtnQ.TabIndex = 0
        Me.rdbtnQ.TabStop = True
        Me.rdbtnQ.Text = "Qualifying And Non Qualifying Expenditures"
        Me.rdbtnQ.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(0, 243)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(445, 23)
        Me.ProgressBar.TabIndex = 33
        '
        'T_GenerateTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 266)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tsExport)
        Me.Name = "T_GenerateTemplate"
        Me.Text = "Generate Template"
        Me.tsExport.ResumeLayout(False)
        Me.tsExport.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsExport As System.Windows.Forms.ToolStrip
    Friend WithEvents GenerateToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnCAD As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnQ As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtLocation As FMergeControl.Fmerge_TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As FMergeControl.Fmerge_TextBox
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
End Class
