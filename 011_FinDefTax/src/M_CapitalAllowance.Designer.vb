<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_CapitalAllowance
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(M_CapitalAllowance))
        Me.dgCapitalAllowance = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tsCapitalAllowance = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabCapitalAllowance = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.tabpCapitalAllowance = New System.Windows.Forms.TabPage
        Me.grpbDetails = New System.Windows.Forms.GroupBox
        Me.cmbFinancialYear = New FMergeControl.FMerge_ComboBoxThm
        Me.lblNameOfClass = New System.Windows.Forms.Label
        Me.txtNameOfClass = New FMergeControl.Fmerge_TextBox
        Me.lblIARate = New System.Windows.Forms.Label
        Me.txtIARate = New FMergeControl.FMerge_NumberBox
        Me.lblAARate = New System.Windows.Forms.Label
        Me.txtAARate = New FMergeControl.FMerge_NumberBox
        CType(Me.dgCapitalAllowance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsCapitalAllowance.SuspendLayout()
        Me.tabCapitalAllowance.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpCapitalAllowance.SuspendLayout()
        Me.grpbDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgCapitalAllowance
        '
        Me.dgCapitalAllowance.AllowUserToAddRows = False
        Me.dgCapitalAllowance.AllowUserToDeleteRows = False
        Me.dgCapitalAllowance.AllowUserToResizeColumns = False
        Me.dgCapitalAllowance.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgCapitalAllowance.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCapitalAllowance.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCapitalAllowance.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgCapitalAllowance.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgCapitalAllowance.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCapitalAllowance.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgCapitalAllowance.Location = New System.Drawing.Point(3, 3)
        Me.dgCapitalAllowance.Name = "dgCapitalAllowance"
        Me.dgCapitalAllowance.ReadOnly = True
        Me.dgCapitalAllowance.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCapitalAllowance.Size = New System.Drawing.Size(626, 266)
        Me.dgCapitalAllowance.TabIndex = 0
        '
        'tsCapitalAllowance
        '
        Me.tsCapitalAllowance.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsCapitalAllowance.Location = New System.Drawing.Point(0, 0)
        Me.tsCapitalAllowance.Name = "tsCapitalAllowance"
        Me.tsCapitalAllowance.Size = New System.Drawing.Size(640, 38)
        Me.tsCapitalAllowance.TabIndex = 0
        Me.tsCapitalAllowance.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(35, 35)
        Me.NewToolStripButton.Text = "New"
        Me.NewToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(35, 35)
        Me.SaveToolStripButton.Text = "Save"
        Me.SaveToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Enabled = False
        Me.DeleteToolStripButton.Image = CType(resources.GetObject("DeleteToolStripButton.Image"), System.Drawing.Image)
        Me.DeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Size = New System.Drawing.Size(44, 35)
        Me.DeleteToolStripButton.Text = "Delete"
        Me.DeleteToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 38)
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Image = CType(resources.GetObject("CloseToolStripButton.Image"), System.Drawing.Image)
        Me.CloseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Size = New System.Drawing.Size(40, 35)
        Me.CloseToolStripButton.Text = "Close"
        Me.CloseToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'tabCapitalAllowance
        '
        Me.tabCapitalAllowance.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabCapitalAllowance.Controls.Add(Me.tabpSummary)
        Me.tabCapitalAllowance.Controls.Add(Me.tabpCapitalAllowance)
        Me.tabCapitalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabCapitalAllowance.Location = New System.Drawing.Point(0, 39)
        Me.tabCapitalAllowance.Name = "tabCapitalAllowance"
        Me.tabCapitalAllowance.SelectedIndex = 0
        Me.tabCapitalAllowance.Size = New System.Drawing.Size(640, 300)
        Me.tabCapitalAllowance.TabIndex = 1
        Me.tabCapitalAllowance.TabStop = False
        Me.tabCapitalAllowance.ToolBar = Me.tsCapitalAllowance
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgCapitalAllowance)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(632, 272)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'tabpCapitalAllowance
        '
        Me.tabpCapitalAllowance.Controls.Add(Me.grpbDetails)
        Me.tabpCapitalAllowance.Location = New System.Drawing.Point(4, 24)
        Me.tabpCapitalAllowance.Name = "tabpCapitalAllowance"
        Me.tabpCapitalAllowance.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpCapitalAllowance.Size = New System.Drawing.Size(632, 272)
        Me.tabpCapitalAllowance.TabIndex = 1
        Me.tabpCapitalAllowance.Text = "Rates of Capital Allowances Data Entry"
        Me.tabpCapitalAllowance.UseVisualStyleBackColor = True
        '
        'grpbDetails
        '
        Me.grpbDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpbDetails.Controls.Add(Me.cmbFinancialYear)
        Me.grpbDetails.Controls.Add(Me.lblNameOfClass)
        Me.grpbDetails.Controls.Add(Me.txtNameOfClass)
        Me.grpbDetails.Controls.Add(Me.lblIARate)
        Me.grpbDetails.Controls.Add(Me.txtIARate)
        Me.grpbDetails.Controls.Add(Me.lblAARate)
        Me.grpbDetails.Controls.Add(Me.txtAARate)
        Me.grpbDetails.Location = New System.Drawing.Point(17, 10)
        Me.grpbDetails.Name = "grpbDetails"
        Me.grpbDetails.Size = New System.Drawing.Size(598, 260)
        Me.grpbDetails.TabIndex = 0
        Me.grpbDetails.TabStop = False
        '
        'cmbFinancialYear
        '
        Me.cmbFinancialYear.Enabled = False
        Me.cmbFinancialYear.LabelText = "Financial Year"
        Me.cmbFinancialYear.Location = New System.Drawing.Point(12, 23)
        Me.cmbFinancialYear.Name = "cmbFinancialYear"
        Me.cmbFinancialYear.Size = New System.Drawing.Size(308, 27)
        Me.cmbFinancialYear.TabIndex = 1
        '
        'lblNameOfClass
        '
        Me.lblNameOfClass.AutoSize = True
        Me.lblNameOfClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameOfClass.Location = New System.Drawing.Point(15, 55)
        Me.lblNameOfClass.Name = "lblNameOfClass"
        Me.lblNameOfClass.Size = New System.Drawing.Size(91, 15)
        Me.lblNameOfClass.TabIndex = 2
        Me.lblNameOfClass.Text = "Name of Class"
        '
        'txtNameOfClass
        '
        Me.txtNameOfClass.MaxLength = 100
        Me.txtNameOfClass.Location = New System.Drawing.Point(200, 52)
        Me.txtNameOfClass.Name = "txtNameOfClass"
        Me.txtNameOfClass.Size = New System.Drawing.Size(300, 21)
        Me.txtNameOfClass.TabIndex = 3
        '
        'lblIARate
        '
        Me.lblIARate.AutoSize = True
        Me.lblIARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIARate.Location = New System.Drawing.Point(15, 82)
        Me.lblIARate.Name = "lblIARate"
        Me.lblIARate.Size = New System.Drawing.Size(182, 15)
        Me.lblIARate.TabIndex = 4
        Me.lblIARate.Text = "Initial Allowance Rate (%)"
        '
        'txtIARate
        '
        Me.txtIARate.DataType = "numeric"
        Me.txtIARate.DecimalPoint = CType(0, Short)
        Me.txtIARate.Location = New System.Drawing.Point(200, 79)
        Me.txtIARate.Name = "txtIARate"
        Me.txtIARate.Size = New System.Drawing.Size(120, 21)
        Me.txtIARate.TabIndex = 5
        Me.txtIARate.Text = "0"
        Me.txtIARate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAARate
        '
        Me.lblAARate.AutoSize = True
        Me.lblAARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAARate.Location = New System.Drawing.Point(15, 109)
        Me.lblAARate.Name = "lblAARate"
        Me.lblAARate.Size = New System.Drawing.Size(175, 15)
        Me.lblAARate.TabIndex = 6
        Me.lblAARate.Text = "Annual Allowance Rate (%)"
        '
        'txtAARate
        '
        Me.txtAARate.DataType = "numeric"
        Me.txtAARate.DecimalPoint = CType(0, Short)
        Me.txtAARate.Location = New System.Drawing.Point(200, 106)
        Me.txtAARate.Name = "txtAARate"
        Me.txtAARate.Size = New System.Drawing.Size(120, 21)
        Me.txtAARate.TabIndex = 7
        Me.txtAARate.Text = "0"
        Me.txtAARate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'M_CapitalAllowance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 339)
        Me.Controls.Add(Me.tabCapitalAllowance)
        Me.Controls.Add(Me.tsCapitalAllowance)
        Me.Name = "M_CapitalAllowance"
        Me.Text = "Rates of Capital Allowances"
        CType(Me.dgCapitalAllowance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsCapitalAllowance.ResumeLayout(False)
        Me.tsCapitalAllowance.PerformLayout()
        Me.tabCapitalAllowance.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpCapitalAllowance.ResumeLayout(False)
        Me.grpbDetails.ResumeLayout(False)
        Me.grpbDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgCapitalAllowance As FMergeControl.FMerge_DataGridView
    Friend WithEvents tsCapitalAllowance As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabCapitalAllowance As FMergeControl.FMerge_TabControl
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpCapitalAllowance As System.Windows.Forms.TabPage
    Friend WithEvents grpbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFinancialYear As FMergeControl.FMerge_ComboBoxThm
    Friend WithEvents lblNameOfClass As System.Windows.Forms.Label
    Friend WithEvents txtNameOfClass As FMergeControl.Fmerge_TextBox
    Friend WithEvents lblIARate As System.Windows.Forms.Label
    Friend WithEvents txtIARate As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAARate As System.Windows.Forms.Label
    Friend WithEvents txtAARate As FMergeControl.FMerge_NumberBox
End Class
