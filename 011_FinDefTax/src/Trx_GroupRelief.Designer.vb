<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_GroupRelief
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Trx_GroupRelief))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tsGroupRelief = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabGroupRelief = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.dgGroupRelief = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tabpNewGroupRelief = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtAdjIncomeLoss = New FMergeControl.FMerge_NumberBox
        Me.lblAdjIncomeLoss = New System.Windows.Forms.Label
        Me.cmbYear = New FMergeControl.FMerge_ComboBox
        Me.txtAmount = New FMergeControl.FMerge_NumberBox
        Me.lblAmount = New System.Windows.Forms.Label
        Me.lblYear = New System.Windows.Forms.Label
        Me.lblCompany = New System.Windows.Forms.Label
        Me.cmbType = New FMergeControl.FMerge_ComboBox
        Me.lblType = New System.Windows.Forms.Label
        Me.txtCompany = New FMergeControl.Fmerge_TextBox
        Me.tsGroupRelief.SuspendLayout()
        Me.tabGroupRelief.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        CType(Me.dgGroupRelief, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpNewGroupRelief.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsGroupRelief
        '
        Me.tsGroupRelief.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsGroupRelief.Location = New System.Drawing.Point(0, 0)
        Me.tsGroupRelief.Name = "tsGroupRelief"
        Me.tsGroupRelief.Size = New System.Drawing.Size(618, 38)
        Me.tsGroupRelief.TabIndex = 12
        Me.tsGroupRelief.Text = "ToolStrip1"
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
        'tabGroupRelief
        '
        Me.tabGroupRelief.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabGroupRelief.Controls.Add(Me.tabpSummary)
        Me.tabGroupRelief.Controls.Add(Me.tabpNewGroupRelief)
        Me.tabGroupRelief.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabGroupRelief.Location = New System.Drawing.Point(0, 38)
        Me.tabGroupRelief.Name = "tabGroupRelief"
        Me.tabGroupRelief.SelectedIndex = 0
        Me.tabGroupRelief.Size = New System.Drawing.Size(618, 237)
        Me.tabGroupRelief.TabIndex = 17
        Me.tabGroupRelief.TabStop = False
        Me.tabGroupRelief.ToolBar = Me.tsGroupRelief
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgGroupRelief)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(610, 209)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'dgGroupRelief
        '
        Me.dgGroupRelief.AllowUserToAddRows = False
        Me.dgGroupRelief.AllowUserToDeleteRows = False
        Me.dgGroupRelief.AllowUserToResizeColumns = False
        Me.dgGroupRelief.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.White
        Me.dgGroupRelief.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgGroupRelief.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgGroupRelief.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgGroupRelief.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgGroupRelief.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgGroupRelief.Location = New System.Drawing.Point(6, 6)
        Me.dgGroupRelief.Name = "dgGroupRelief"
        Me.dgGroupRelief.ReadOnly = True
        Me.dgGroupRelief.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGroupRelief.Size = New System.Drawing.Size(596, 197)
        Me.dgGroupRelief.TabIndex = 4
        '
        'tabpNewGroupRelief
        '
        Me.tabpNewGroupRelief.Controls.Add(Me.GroupBox1)
        Me.tabpNewGroupRelief.Location = New System.Drawing.Point(4, 24)
        Me.tabpNewGroupRelief.Name = "tabpNewGroupRelief"
        Me.tabpNewGroupRelief.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpNewGroupRelief.Size = New System.Drawing.Size(610, 209)
        Me.tabpNewGroupRelief.TabIndex = 1
        Me.tabpNewGroupRelief.Text = "Group Relief Data Entry"
        Me.tabpNewGroupRelief.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtAdjIncomeLoss)
        Me.GroupBox1.Controls.Add(Me.lblAdjIncomeLoss)
        Me.GroupBox1.Controls.Add(Me.cmbYear)
        Me.GroupBox1.Controls.Add(Me.txtAmount)
        Me.GroupBox1.Controls.Add(Me.lblAmount)
        Me.GroupBox1.Controls.Add(Me.lblYear)
        Me.GroupBox1.Controls.Add(Me.lblCompany)
        Me.GroupBox1.Controls.Add(Me.cmbType)
        Me.GroupBox1.Controls.Add(Me.lblType)
        Me.GroupBox1.Controls.Add(Me.txtCompany)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(588, 185)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'txtAdjIncomeLoss
        '
        Me.txtAdjIncomeLoss.DataType = "integer"
        Me.txtAdjIncomeLoss.DecimalPoint = CType(0, Short)
        Me.txtAdjIncomeLoss.Enabled = False
        Me.txtAdjIncomeLoss.Location = New System.Drawing.Point(210, 53)
        Me.txtAdjIncomeLoss.Name = "txtAdjIncomeLoss"
        Me.txtAdjIncomeLoss.Size = New System.Drawing.Size(116, 21)
        Me.txtAdjIncomeLoss.TabIndex = 2
        Me.txtAdjIncomeLoss.Text = "0"
        Me.txtAdjIncomeLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjIncomeLoss
        '
        Me.lblAdjIncomeLoss.AutoSize = True
        Me.lblAdjIncomeLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdjIncomeLoss.Location = New System.Drawing.Point(8, 56)
        Me.lblAdjIncomeLoss.Name = "lblAdjIncomeLoss"
        Me.lblAdjIncomeLoss.Size = New System.Drawing.Size(196, 15)
        Me.lblAdjIncomeLoss.TabIndex = 16
        Me.lblAdjIncomeLoss.Text = "Define Aggregate Income/(Losses)"
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbYear.Enabled = False
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(210, 22)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(121, 23)
        Me.cmbYear.TabIndex = 1
        Me.cmbYear.Tag = "FiscalYear"
        '
        'txtAmount
        '
        Me.txtAmount.DataType = "integer"
        Me.txtAmount.DecimalPoint = CType(0, Short)
        Me.txtAmount.Location = New System.Drawing.Point(210, 144)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(116, 21)
        Me.txtAmount.TabIndex = 5
        Me.txtAmount.Text = "0"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount
        '
        Me.lblAmount.AutoSize = True
        Me.lblAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmount.Location = New System.Drawing.Point(8, 145)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(49, 15)
        Me.lblAmount.TabIndex = 7
        Me.lblAmount.Text = "Amount"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYear.Location = New System.Drawing.Point(7, 26)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(85, 15)
        Me.lblYear.TabIndex = 13
        Me.lblYear.Text = "Financial Year"
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(7, 104)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(107, 38)
        Me.lblCompany.TabIndex = 0
        Me.lblCompany.Text = "Surrender/Claim Company"
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbType
        '
        Me.cmbType.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(210, 84)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(301, 23)
        Me.cmbType.TabIndex = 3
        Me.cmbType.Tag = ""
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(6, 84)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(118, 15)
        Me.lblType.TabIndex = 5
        Me.lblType.Text = "Type of Group Relief"
        '
        'txtCompany
        '
        Me.txtCompany.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCompany.DataType = Nothing
        Me.txtCompany.DecimalPoint = CType(0, Short)
        Me.txtCompany.Location = New System.Drawing.Point(210, 116)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(301, 21)
        Me.txtCompany.TabIndex = 4
        Me.txtCompany.Tag = "Description"
        '
        'Trx_GroupRelief
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 275)
        Me.Controls.Add(Me.tabGroupRelief)
        Me.Controls.Add(Me.tsGroupRelief)
        Me.Name = "Trx_GroupRelief"
        Me.Text = "Group Relief (Schedule G)"
        Me.tsGroupRelief.ResumeLayout(False)
        Me.tsGroupRelief.PerformLayout()
        Me.tabGroupRelief.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        CType(Me.dgGroupRelief, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpNewGroupRelief.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents txtAmount As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents cmbType As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents dgGroupRelief As FMergeControl.FMerge_DataGridView
    Friend WithEvents txtCompany As FMergeControl.Fmerge_TextBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents tsGroupRelief As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpNewGroupRelief As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tabGroupRelief As FMergeControl.FMerge_TabControl
    Friend WithEvents lblAdjIncomeLoss As System.Windows.Forms.Label
    Friend WithEvents txtAdjIncomeLoss As FMergeControl.FMerge_NumberBox
End Class
