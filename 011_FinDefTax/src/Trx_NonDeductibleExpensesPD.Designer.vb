<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_NonDeductibleExpensesPD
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Trx_NonDeductibleExpensesPD))
        Me.dgNonDeductibleExpenses = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.txtAmount1 = New FMergeControl.FMerge_NumberBox
        Me.lblAmount1 = New System.Windows.Forms.Label
        Me.tsNonDeductibleExpenses = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabNonDeductibleExpensesPD = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.tabpNonDeductibleExpenses = New System.Windows.Forms.TabPage
        Me.grpbDetails = New System.Windows.Forms.GroupBox
        Me.chkOffset = New System.Windows.Forms.CheckBox
        Me.chkDeductAggregateIncome = New System.Windows.Forms.CheckBox
        Me.cmbItemDesc = New FMergeControl.FMerge_ComboBox
        Me.lblYear = New System.Windows.Forms.Label
        Me.lblAmount2 = New System.Windows.Forms.Label
        Me.txtAmount2 = New FMergeControl.FMerge_NumberBox
        Me.lblItemDesc = New System.Windows.Forms.Label
        Me.cmbYear = New FMergeControl.FMerge_ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox
        CType(Me.dgNonDeductibleExpenses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsNonDeductibleExpenses.SuspendLayout()
        Me.tabNonDeductibleExpensesPD.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpNonDeductibleExpenses.SuspendLayout()
        Me.grpbDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgNonDeductibleExpenses
        '
        Me.dgNonDeductibleExpenses.AllowUserToAddRows = False
        Me.dgNonDeductibleExpenses.AllowUserToDeleteRows = False
        Me.dgNonDeductibleExpenses.AllowUserToResizeColumns = False
        Me.dgNonDeductibleExpenses.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgNonDeductibleExpenses.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgNonDeductibleExpenses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgNonDeductibleExpenses.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgNonDeductibleExpenses.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgNonDeductibleExpenses.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgNonDeductibleExpenses.Location = New System.Drawing.Point(3, 3)
        Me.dgNonDeductibleExpenses.Name = "dgNonDeductibleExpenses"
        Me.dgNonDeductibleExpenses.ReadOnly = True
        Me.dgNonDeductibleExpenses.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgNonDeductibleExpenses.Size = New System.Drawing.Size(494, 318)
        Me.dgNonDeductibleExpenses.TabIndex = 4
        '
        'txtAmount1
        '
        Me.txtAmount1.DataType = "integer"
        Me.txtAmount1.DecimalPoint = CType(0, Short)
        Me.txtAmount1.Location = New System.Drawing.Point(121, 91)
        Me.txtAmount1.Name = "txtAmount1"
        Me.txtAmount1.Size = New System.Drawing.Size(116, 21)
        Me.txtAmount1.TabIndex = 8
        Me.txtAmount1.Text = "0"
        Me.txtAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount1
        '
        Me.lblAmount1.AutoSize = True
        Me.lblAmount1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmount1.Location = New System.Drawing.Point(16, 93)
        Me.lblAmount1.Name = "lblAmount1"
        Me.lblAmount1.Size = New System.Drawing.Size(49, 15)
        Me.lblAmount1.TabIndex = 7
        Me.lblAmount1.Text = "Amount"
        '
        'tsNonDeductibleExpenses
        '
        Me.tsNonDeductibleExpenses.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsNonDeductibleExpenses.Location = New System.Drawing.Point(0, 0)
        Me.tsNonDeductibleExpenses.Name = "tsNonDeductibleExpenses"
        Me.tsNonDeductibleExpenses.Size = New System.Drawing.Size(508, 38)
        Me.tsNonDeductibleExpenses.TabIndex = 12
        Me.tsNonDeductibleExpenses.Text = "ToolStrip1"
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
        'tabNonDeductibleExpensesPD
        '
        Me.tabNonDeductibleExpensesPD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabNonDeductibleExpensesPD.Controls.Add(Me.tabpSummary)
        Me.tabNonDeductibleExpensesPD.Controls.Add(Me.tabpNonDeductibleExpenses)
        Me.tabNonDeductibleExpensesPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabNonDeductibleExpensesPD.Location = New System.Drawing.Point(0, 39)
        Me.tabNonDeductibleExpensesPD.Name = "tabNonDeductibleExpensesPD"
        Me.tabNonDeductibleExpensesPD.SelectedIndex = 0
        Me.tabNonDeductibleExpensesPD.Size = New System.Drawing.Size(508, 352)
        Me.tabNonDeductibleExpensesPD.TabIndex = 19
        Me.tabNonDeductibleExpensesPD.TabStop = False
        Me.tabNonDeductibleExpensesPD.ToolBar = Me.tsNonDeductibleExpenses
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgNonDeductibleExpenses)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(500, 324)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'tabpNonDeductibleExpenses
        '
        Me.tabpNonDeductibleExpenses.Controls.Add(Me.grpbDetails)
        Me.tabpNonDeductibleExpenses.Location = New System.Drawing.Point(4, 24)
        Me.tabpNonDeductibleExpenses.Name = "tabpNonDeductibleExpenses"
        Me.tabpNonDeductibleExpenses.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpNonDeductibleExpenses.Size = New System.Drawing.Size(500, 324)
        Me.tabpNonDeductibleExpenses.TabIndex = 1
        Me.tabpNonDeductibleExpenses.Text = "Non-Deductible Expenses Data Entry"
        Me.tabpNonDeductibleExpenses.UseVisualStyleBackColor = True
        '
        'grpbDetails
        '
        Me.grpbDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpbDetails.Controls.Add(Me.chkOffset)
        Me.grpbDetails.Controls.Add(Me.chkDeductAggregateIncome)
        Me.grpbDetails.Controls.Add(Me.cmbItemDesc)
        Me.grpbDetails.Controls.Add(Me.lblYear)
        Me.grpbDetails.Controls.Add(Me.lblAmount2)
        Me.grpbDetails.Controls.Add(Me.txtAmount1)
        Me.grpbDetails.Controls.Add(Me.txtAmount2)
        Me.grpbDetails.Controls.Add(Me.lblAmount1)
        Me.grpbDetails.Controls.Add(Me.lblItemDesc)
        Me.grpbDetails.Controls.Add(Me.cmbYear)
        Me.grpbDetails.Controls.Add(Me.lblPeriod)
        Me.grpbDetails.Controls.Add(Me.cmbPeriod)
        Me.grpbDetails.Location = New System.Drawing.Point(17, 22)
        Me.grpbDetails.Name = "grpbDetails"
        Me.grpbDetails.Size = New System.Drawing.Size(466, 248)
        Me.grpbDetails.TabIndex = 0
        Me.grpbDetails.TabStop = False
        '
        'chkOffset
        '
        Me.chkOffset.AutoSize = True
        Me.chkOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOffset.Location = New System.Drawing.Point(19, 143)
        Me.chkOffset.Name = "chkOffset"
        Me.chkOffset.Size = New System.Drawing.Size(256, 19)
        Me.chkOffset.TabIndex = 10
        Me.chkOffset.Text = "To be offset againts Non-Business Income"
        Me.chkOffset.UseVisualStyleBackColor = True
        '
        'chkDeductAggregateIncome
        '
        Me.chkDeductAggregateIncome.AutoSize = True
        Me.chkDeductAggregateIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeductAggregateIncome.Location = New System.Drawing.Point(18, 118)
        Me.chkDeductAggregateIncome.Name = "chkDeductAggregateIncome"
        Me.chkDeductAggregateIncome.Size = New System.Drawing.Size(196, 19)
        Me.chkDeductAggregateIncome.TabIndex = 9
        Me.chkDeductAggregateIncome.Text = "Deduct from Aggregate Income"
        Me.chkDeductAggregateIncome.UseVisualStyleBackColor = True
        '
        'cmbItemDesc
        '
        Me.cmbItemDesc.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbItemDesc.FormattingEnabled = True
        Me.cmbItemDesc.Location = New System.Drawing.Point(121, 64)
        Me.cmbItemDesc.Name = "cmbItemDesc"
        Me.cmbItemDesc.Size = New System.Drawing.Size(301, 23)
        Me.cmbItemDesc.TabIndex = 6
        Me.cmbItemDesc.Tag = "Description"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYear.Location = New System.Drawing.Point(15, 35)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(85, 15)
        Me.lblYear.TabIndex = 1
        Me.lblYear.Text = "Financial Year"
        '
        'lblAmount2
        '
        Me.lblAmount2.AutoSize = True
        Me.lblAmount2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmount2.Location = New System.Drawing.Point(16, 173)
        Me.lblAmount2.Name = "lblAmount2"
        Me.lblAmount2.Size = New System.Drawing.Size(49, 15)
        Me.lblAmount2.TabIndex = 11
        Me.lblAmount2.Text = "Amount"
        '
        'txtAmount2
        '
        Me.txtAmount2.DataType = "integer"
        Me.txtAmount2.DecimalPoint = CType(0, Short)
        Me.txtAmount2.Enabled = False
        Me.txtAmount2.Location = New System.Drawing.Point(121, 170)
        Me.txtAmount2.Name = "txtAmount2"
        Me.txtAmount2.Size = New System.Drawing.Size(116, 21)
        Me.txtAmount2.TabIndex = 12
        Me.txtAmount2.Text = "0"
        Me.txtAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblItemDesc
        '
        Me.lblItemDesc.AutoSize = True
        Me.lblItemDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemDesc.Location = New System.Drawing.Point(15, 65)
        Me.lblItemDesc.Name = "lblItemDesc"
        Me.lblItemDesc.Size = New System.Drawing.Size(96, 15)
        Me.lblItemDesc.TabIndex = 5
        Me.lblItemDesc.Text = "Item Description"
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbYear.Enabled = False
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(121, 33)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(121, 23)
        Me.cmbYear.TabIndex = 2
        Me.cmbYear.Tag = "FiscalYear"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(252, 35)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 3
        Me.lblPeriod.Text = "Period"
        '
        'cmbPeriod
        '
        Me.cmbPeriod.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(301, 33)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(121, 23)
        Me.cmbPeriod.TabIndex = 4
        Me.cmbPeriod.Tag = "FiscalMonth"
        '
        'Trx_NonDeductibleExpensesPD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 391)
        Me.Controls.Add(Me.tabNonDeductibleExpensesPD)
        Me.Controls.Add(Me.tsNonDeductibleExpenses)
        Me.Name = "Trx_NonDeductibleExpensesPD"
        Me.Text = "Non-Deductible Expenses (Permanent Difference) Schedule B-1"
        CType(Me.dgNonDeductibleExpenses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsNonDeductibleExpenses.ResumeLayout(False)
        Me.tsNonDeductibleExpenses.PerformLayout()
        Me.tabNonDeductibleExpensesPD.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpNonDeductibleExpenses.ResumeLayout(False)
        Me.grpbDetails.ResumeLayout(False)
        Me.grpbDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgNonDeductibleExpenses As FMergeControl.FMerge_DataGridView
    Friend WithEvents txtAmount1 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAmount1 As System.Windows.Forms.Label
    Friend WithEvents tsNonDeductibleExpenses As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpNonDeductibleExpenses As System.Windows.Forms.TabPage
    Friend WithEvents cmbYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblItemDesc As System.Windows.Forms.Label
    Friend WithEvents txtAmount2 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAmount2 As System.Windows.Forms.Label
    Friend WithEvents grpbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents tabNonDeductibleExpensesPD As FMergeControl.FMerge_TabControl
    Friend WithEvents cmbItemDesc As FMergeControl.FMerge_ComboBox
    Friend WithEvents chkDeductAggregateIncome As System.Windows.Forms.CheckBox
    Friend WithEvents chkOffset As System.Windows.Forms.CheckBox
End Class
