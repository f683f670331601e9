Partial Class Trx_BalancingAllowanceCharges
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Trx_BalancingAllowanceCharges))
        Me.txtQualiAccDepreciation = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiAccDepreciation = New FMergeControl.FMerge_NumberBox
        Me.cmbCatOfAsset = New FMergeControl.FMerge_ComboBox
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox
        Me.cmbFinancialYear = New FMergeControl.FMerge_ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.dtDateOfAcquisition = New FMergeControl.FMerge_DatePicker
        Me.chkClawback = New FMergeControl.FMerge_CheckBox
        Me.lblDateOfAcquisition = New System.Windows.Forms.Label
        Me.lblItemDesc = New System.Windows.Forms.Label
        Me.lblCatOfAsset = New System.Windows.Forms.Label
        Me.dgBalancingAllowanceCharges = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tsBalAllChanges = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabBalanceAllowanceCharges = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.tabpNewBABC = New System.Windows.Forms.TabPage
        Me.cmbItemDesc = New FMergeControl.FMerge_ComboBox
        Me.btnHeaderEdit = New System.Windows.Forms.Button
        Me.lblMCat = New System.Windows.Forms.Label
        Me.cboMCat = New FMergeControl.FMerge_ComboBox
        Me.txtItemDesc = New FMergeControl.Fmerge_TextBox
        Me.lblDetails = New System.Windows.Forms.Label
        Me.txtNonQualiBABC = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiBABC = New System.Windows.Forms.Label
        Me.txtNonQualiCapitalAllowance = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiCapitalAllowance = New System.Windows.Forms.Label
        Me.txtNonQualiNotional = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiNotional = New System.Windows.Forms.Label
        Me.txtNonQualiTWDV = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiTWDV = New System.Windows.Forms.Label
        Me.txtNonQualiGainLoss = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiGainLoss = New System.Windows.Forms.Label
        Me.txtNonQualiNetCarrying = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiNetCarry = New System.Windows.Forms.Label
        Me.lblNonAccDepreciation = New System.Windows.Forms.Label
        Me.txtNonQualiCost = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiCost = New System.Windows.Forms.Label
        Me.txtNonQualiDisposal = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiDisposal = New System.Windows.Forms.Label
        Me.lblNonQualifying = New System.Windows.Forms.Label
        Me.lblQualifying = New System.Windows.Forms.Label
        Me.txtBABC = New FMergeControl.FMerge_NumberBox
        Me.lblQualiBABC = New System.Windows.Forms.Label
        Me.txtQualiCapitalAllowance = New FMergeControl.FMerge_NumberBox
        Me.lblQualiCapitalAllowance = New System.Windows.Forms.Label
        Me.txtQualiTWDV = New FMergeControl.FMerge_NumberBox
        Me.lblQualiTWDV = New System.Windows.Forms.Label
        Me.txtQualiGainLoss = New FMergeControl.FMerge_NumberBox
        Me.lblQualiGainLoss = New System.Windows.Forms.Label
        Me.txtQualiNetCarryingAmount = New FMergeControl.FMerge_NumberBox
        Me.lblQualiNetCarryingAmt = New System.Windows.Forms.Label
        Me.lblQualiAccDepreciation = New System.Windows.Forms.Label
        Me.txtQualiCost = New FMergeControl.FMerge_NumberBox
        Me.lblQualiCost = New System.Windows.Forms.Label
        Me.txtQualiDisposal = New FMergeControl.FMerge_NumberBox
        Me.lblQualiDisposal = New System.Windows.Forms.Label
        Me.txtFinLeaseCA = New FMergeControl.FMerge_NumberBox
        Me.lblFinLeaseCA = New System.Windows.Forms.Label
        Me.txtQualiNotional = New FMergeControl.FMerge_NumberBox
        Me.lblQualiNotional = New System.Windows.Forms.Label
        Me.TextBox1 = New FMergeControl.FMerge_NumberBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New FMergeControl.FMerge_NumberBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New FMergeControl.FMerge_NumberBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox4 = New FMergeControl.FMerge_NumberBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox5 = New FMergeControl.FMerge_NumberBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox6 = New FMergeControl.FMerge_NumberBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox8 = New FMergeControl.FMerge_NumberBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox9 = New FMergeControl.FMerge_NumberBox
        Me.ComboBox1 = New FMergeControl.FMerge_ComboBox
        Me.CheckBox1 = New FMergeControl.FMerge_CheckBox
        Me.ComboBox2 = New FMergeControl.FMerge_ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.ComboBox3 = New FMergeControl.FMerge_ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New FMergeControl.FMerge_DatePicker
        Dim TextBox10 As FMergeControl.FMerge_NumberBox
        Dim TextBox7 As FMergeControl.FMerge_NumberBox = New FMergeControl.FMerge_NumberBox
        TextBox10 = New FMergeControl.FMerge_NumberBox
        CType(Me.dgBalancingAllowanceCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsBalAllChanges.SuspendLayout()
        CType(Me.tabBalanceAllowanceCharges, System.Windows.Forms.Control).SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpNewBABC.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' TextBox7
        ' 
        TextBox7.BackColor = System.Drawing.Color.WhiteSmoke
        TextBox7.DataType = Nothing
        TextBox7.DecimalPoint = CType(0, Short)
        TextBox7.Location = New System.Drawing.Point(184, 200)
        TextBox7.Name = "TextBox7"
        TextBox7.Size = New System.Drawing.Size(100, 20)
        TextBox7.TabIndex = 20
        TextBox7.Text = "0.00"
        TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' TextBox10
        ' 
        TextBox10.BackColor = System.Drawing.Color.WhiteSmoke
        TextBox10.DataType = Nothing
        TextBox10.DecimalPoint = CType(0, Short)
        TextBox10.Location = New System.Drawing.Point(184, 64)
        TextBox10.Name = "TextBox10"
        TextBox10.Size = New System.Drawing.Size(326, 20)
        TextBox10.TabIndex = 6
        TextBox10.Text = "0.00"
        TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' txtQualiAccDepreciation
        ' 
        Me.txtQualiAccDepreciation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiAccDepreciation.DataType = "integer"
        Me.txtQualiAccDepreciation.DecimalPoint = CType(2, Short)
        Me.txtQualiAccDepreciation.Location = New System.Drawing.Point(209, 258)
        Me.txtQualiAccDepreciation.Name = "txtQualiAccDepreciation"
        Me.txtQualiAccDepreciation.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiAccDepreciation.TabIndex = 9
        Me.txtQualiAccDepreciation.Tag = "AccumulatedDepreciation"
        Me.txtQualiAccDepreciation.Text = "0"
        Me.txtQualiAccDepreciation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' txtNonQualiAccDepreciation
        ' 
        Me.txtNonQualiAccDepreciation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiAccDepreciation.DataType = "integer"
        Me.txtNonQualiAccDepreciation.DecimalPoint = CType(2, Short)
        Me.txtNonQualiAccDepreciation.Location = New System.Drawing.Point(497, 258)
        Me.txtNonQualiAccDepreciation.Name = "txtNonQualiAccDepreciation"
        Me.txtNonQualiAccDepreciation.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiAccDepreciation.TabIndex = 18
        Me.txtNonQualiAccDepreciation.Tag = "AccumulatedDepreciation"
        Me.txtNonQualiAccDepreciation.Text = "0"
        Me.txtNonQualiAccDepreciation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' cmbCatOfAsset
        ' 
        Me.cmbCatOfAsset.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbCatOfAsset.FormattingEnabled = True
        Me.cmbCatOfAsset.Location = New System.Drawing.Point(209, 95)
        Me.cmbCatOfAsset.Name = "cmbCatOfAsset"
        Me.cmbCatOfAsset.Size = New System.Drawing.Size(212, 23)
        Me.cmbCatOfAsset.TabIndex = 3
        Me.cmbCatOfAsset.Tag = "Description"
        ' 
        ' cmbPeriod
        ' 
        Me.cmbPeriod.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(393, 37)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(121, 23)
        Me.cmbPeriod.TabIndex = 2
        Me.cmbPeriod.Tag = "FiscalMonth"
        ' 
        ' cmbFinancialYear
        ' 
        Me.cmbFinancialYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFinancialYear.Enabled = False
        Me.cmbFinancialYear.FormattingEnabled = True
        Me.cmbFinancialYear.Location = New System.Drawing.Point(209, 37)
        Me.cmbFinancialYear.Name = "cmbFinancialYear"
        Me.cmbFinancialYear.Size = New System.Drawing.Size(121, 23)
        Me.cmbFinancialYear.TabIndex = 1
        Me.cmbFinancialYear.Tag = "FiscalYear"
        ' 
        ' lblPeriod
        ' 
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(344, 40)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 9
        Me.lblPeriod.Text = "Period"
        ' 
        ' lblFinancialYear
        ' 
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(54, 40)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 8
        Me.lblFinancialYear.Text = "Financial Year"
        ' 
        ' dtDateOfAcquisition
        ' 
        Me.dtDateOfAcquisition.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDateOfAcquisition.Location = New System.Drawing.Point(209, 150)
        Me.dtDateOfAcquisition.Name = "dtDateOfAcquisition"
        Me.dtDateOfAcquisition.Size = New System.Drawing.Size(121, 21)
        Me.dtDateOfAcquisition.TabIndex = 5
        ' 
        ' chkClawback
        ' 
        Me.chkClawback.AutoSize = True
        Me.chkClawback.BackColor = System.Drawing.Color.Transparent
        Me.chkClawback.ForeColor = System.Drawing.Color.Black
        Me.chkClawback.Location = New System.Drawing.Point(347, 153)
        Me.chkClawback.Name = "chkClawback"
        Me.chkClawback.Size = New System.Drawing.Size(86, 19)
        Me.chkClawback.TabIndex = 6
        Me.chkClawback.Text = "Clawback?"
        Me.chkClawback.UseVisualStyleBackColor = False
        ' 
        ' lblDateOfAcquisition
        ' 
        Me.lblDateOfAcquisition.AutoSize = True
        Me.lblDateOfAcquisition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateOfAcquisition.Location = New System.Drawing.Point(54, 155)
        Me.lblDateOfAcquisition.Name = "lblDateOfAcquisition"
        Me.lblDateOfAcquisition.Size = New System.Drawing.Size(108, 15)
        Me.lblDateOfAcquisition.TabIndex = 3
        Me.lblDateOfAcquisition.Text = "Date of Acquisition"
        ' 
        ' lblItemDesc
        ' 
        Me.lblItemDesc.AutoSize = True
        Me.lblItemDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemDesc.Location = New System.Drawing.Point(54, 127)
        Me.lblItemDesc.Name = "lblItemDesc"
        Me.lblItemDesc.Size = New System.Drawing.Size(96, 15)
        Me.lblItemDesc.TabIndex = 2
        Me.lblItemDesc.Text = "Item Description"
        ' 
        ' lblCatOfAsset
        ' 
        Me.lblCatOfAsset.AutoSize = True
        Me.lblCatOfAsset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatOfAsset.Location = New System.Drawing.Point(52, 98)
        Me.lblCatOfAsset.Name = "lblCatOfAsset"
        Me.lblCatOfAsset.Size = New System.Drawing.Size(80, 15)
        Me.lblCatOfAsset.TabIndex = 0
        Me.lblCatOfAsset.Text = "Sub Category"
        ' 
        ' dgBalancingAllowanceCharges
        ' 
        Me.dgBalancingAllowanceCharges.AllowUserToAddRows = False
        Me.dgBalancingAllowanceCharges.AllowUserToDeleteRows = False
        Me.dgBalancingAllowanceCharges.AllowUserToResizeColumns = False
        Me.dgBalancingAllowanceCharges.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgBalancingAllowanceCharges.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgBalancingAllowanceCharges.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgBalancingAllowanceCharges.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgBalancingAllowanceCharges.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgBalancingAllowanceCharges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgBalancingAllowanceCharges.Location = New System.Drawing.Point(3, 3)
        Me.dgBalancingAllowanceCharges.Name = "dgBalancingAllowanceCharges"
        Me.dgBalancingAllowanceCharges.ReadOnly = True
        Me.dgBalancingAllowanceCharges.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgBalancingAllowanceCharges.Size = New System.Drawing.Size(650, 447)
        Me.dgBalancingAllowanceCharges.TabIndex = 7
        ' 
        ' tsBalAllChanges
        ' 
        Me.tsBalAllChanges.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsBalAllChanges.Location = New System.Drawing.Point(0, 0)
        Me.tsBalAllChanges.Name = "tsBalAllChanges"
        Me.tsBalAllChanges.Size = New System.Drawing.Size(664, 38)
        Me.tsBalAllChanges.TabIndex = 12
        Me.tsBalAllChanges.Text = "ToolStrip1"
        ' 
        ' NewToolStripButton
        ' 
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(35, 35)
        Me.NewToolStripButton.Text = "New"
        Me.NewToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        ' 
        ' SaveToolStripButton
        ' 
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(35, 35)
        Me.SaveToolStripButton.Text = "Save"
        Me.SaveToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        ' 
        ' DeleteToolStripButton
        ' 
        Me.DeleteToolStripButton.Enabled = False
        Me.DeleteToolStripButton.Image = CType(resources.GetObject("DeleteToolStripButton.Image"), System.Drawing.Image)
        Me.DeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Size = New System.Drawing.Size(44, 35)
        Me.DeleteToolStripButton.Text = "Delete"
        Me.DeleteToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        ' 
        ' toolStripSeparator
        ' 
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 38)
        ' 
        ' toolStripSeparator1
        ' 
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        ' 
        ' CloseToolStripButton
        ' 
        Me.CloseToolStripButton.Image = CType(resources.GetObject("CloseToolStripButton.Image"), System.Drawing.Image)
        Me.CloseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Size = New System.Drawing.Size(40, 35)
        Me.CloseToolStripButton.Text = "Close"
        Me.CloseToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        ' 
        ' HelpToolStripButton
        ' 
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(36, 35)
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        ' 
        ' tabBalanceAllowanceCharges
        ' 
        Me.tabBalanceAllowanceCharges.Anchor = CType(((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.tabBalanceAllowanceCharges.Controls.Add(Me.tabpSummary)
        Me.tabBalanceAllowanceCharges.Controls.Add(Me.tabpNewBABC)
        Me.tabBalanceAllowanceCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabBalanceAllowanceCharges.Location = New System.Drawing.Point(0, 39)
        Me.tabBalanceAllowanceCharges.Name = "tabBalanceAllowanceCharges"
        Me.tabBalanceAllowanceCharges.SelectedIndex = 0
        Me.tabBalanceAllowanceCharges.Size = New System.Drawing.Size(664, 481)
        Me.tabBalanceAllowanceCharges.TabIndex = 13
        Me.tabBalanceAllowanceCharges.TabStop = False
        Me.tabBalanceAllowanceCharges.ToolBar = Me.tsBalAllChanges
        ' 
        ' tabpSummary
        ' 
        Me.tabpSummary.Controls.Add(Me.dgBalancingAllowanceCharges)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(656, 453)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        ' 
        ' tabpNewBABC
        ' 
        Me.tabpNewBABC.Controls.Add(Me.cmbItemDesc)
        Me.tabpNewBABC.Controls.Add(Me.btnHeaderEdit)
        Me.tabpNewBABC.Controls.Add(Me.lblMCat)
        Me.tabpNewBABC.Controls.Add(Me.cboMCat)
        Me.tabpNewBABC.Controls.Add(Me.txtItemDesc)
        Me.tabpNewBABC.Controls.Add(Me.lblDetails)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiBABC)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiBABC)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiCapitalAllowance)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiCapitalAllowance)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiNotional)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiNotional)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiTWDV)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiTWDV)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiGainLoss)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiGainLoss)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiNetCarrying)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiNetCarry)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiAccDepreciation)
        Me.tabpNewBABC.Controls.Add(Me.lblNonAccDepreciation)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiCost)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiCost)
        Me.tabpNewBABC.Controls.Add(Me.txtNonQualiDisposal)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualiDisposal)
        Me.tabpNewBABC.Controls.Add(Me.lblNonQualifying)
        Me.tabpNewBABC.Controls.Add(Me.lblQualifying)
        Me.tabpNewBABC.Controls.Add(Me.txtBABC)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiBABC)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiCapitalAllowance)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiCapitalAllowance)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiTWDV)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiTWDV)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiGainLoss)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiGainLoss)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiNetCarryingAmount)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiNetCarryingAmt)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiAccDepreciation)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiAccDepreciation)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiCost)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiCost)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiDisposal)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiDisposal)
        Me.tabpNewBABC.Controls.Add(Me.cmbCatOfAsset)
        Me.tabpNewBABC.Controls.Add(Me.chkClawback)
        Me.tabpNewBABC.Controls.Add(Me.cmbPeriod)
        Me.tabpNewBABC.Controls.Add(Me.lblCatOfAsset)
        Me.tabpNewBABC.Controls.Add(Me.cmbFinancialYear)
        Me.tabpNewBABC.Controls.Add(Me.lblItemDesc)
        Me.tabpNewBABC.Controls.Add(Me.lblPeriod)
        Me.tabpNewBABC.Controls.Add(Me.lblDateOfAcquisition)
        Me.tabpNewBABC.Controls.Add(Me.lblFinancialYear)
        Me.tabpNewBABC.Controls.Add(Me.dtDateOfAcquisition)
        Me.tabpNewBABC.Controls.Add(Me.txtFinLeaseCA)
        Me.tabpNewBABC.Controls.Add(Me.lblFinLeaseCA)
        Me.tabpNewBABC.Controls.Add(Me.txtQualiNotional)
        Me.tabpNewBABC.Controls.Add(Me.lblQualiNotional)
        Me.tabpNewBABC.Location = New System.Drawing.Point(4, 24)
        Me.tabpNewBABC.Name = "tabpNewBABC"
        Me.tabpNewBABC.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpNewBABC.Size = New System.Drawing.Size(656, 453)
        Me.tabpNewBABC.TabIndex = 1
        Me.tabpNewBABC.Text = "Disposal/Written Off With Computation of Balancing Allowance/Charges Data Entry"
        Me.tabpNewBABC.UseVisualStyleBackColor = True
        ' 
        ' cmbItemDesc
        ' 
        Me.cmbItemDesc.FormattingEnabled = True
        Me.cmbItemDesc.Location = New System.Drawing.Point(209, 125)
        Me.cmbItemDesc.MaxLength = 100
        Me.cmbItemDesc.Name = "cmbItemDesc"
        Me.cmbItemDesc.Size = New System.Drawing.Size(305, 23)
        Me.cmbItemDesc.TabIndex = 128
        ' 
        ' btnHeaderEdit
        ' 
        Me.btnHeaderEdit.Image = CType(resources.GetObject("btnHeaderEdit.Image"), System.Drawing.Image)
        Me.btnHeaderEdit.Location = New System.Drawing.Point(516, 123)
        Me.btnHeaderEdit.Name = "btnHeaderEdit"
        Me.btnHeaderEdit.Size = New System.Drawing.Size(33, 23)
        Me.btnHeaderEdit.TabIndex = 127
        Me.btnHeaderEdit.UseVisualStyleBackColor = True
        ' 
        ' lblMCat
        ' 
        Me.lblMCat.AutoSize = True
        Me.lblMCat.Location = New System.Drawing.Point(54, 69)
        Me.lblMCat.Name = "lblMCat"
        Me.lblMCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMCat.TabIndex = 63
        Me.lblMCat.Text = "Main Category"
        ' 
        ' cboMCat
        ' 
        Me.cboMCat.BackColor = System.Drawing.Color.AliceBlue
        Me.cboMCat.FormattingEnabled = True
        Me.cboMCat.Location = New System.Drawing.Point(209, 66)
        Me.cboMCat.Name = "cboMCat"
        Me.cboMCat.Size = New System.Drawing.Size(212, 23)
        Me.cboMCat.TabIndex = 62
        Me.cboMCat.Tag = "Description"
        ' 
        ' txtItemDesc
        ' 
        Me.txtItemDesc.BackColor = System.Drawing.Color.White
        Me.txtItemDesc.DataType = Nothing
        Me.txtItemDesc.DecimalPoint = CType(0, Short)
        Me.txtItemDesc.Location = New System.Drawing.Point(209, 127)
        Me.txtItemDesc.Name = "txtItemDesc"
        Me.txtItemDesc.Size = New System.Drawing.Size(305, 21)
        Me.txtItemDesc.TabIndex = 61
        Me.txtItemDesc.Tag = "Description"
        ' 
        ' lblDetails
        ' 
        Me.lblDetails.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetails.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblDetails.Location = New System.Drawing.Point(52, 8)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(545, 23)
        Me.lblDetails.TabIndex = 53
        Me.lblDetails.Text = "Details"
        Me.lblDetails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' txtNonQualiBABC
        ' 
        Me.txtNonQualiBABC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiBABC.DataType = "integer"
        Me.txtNonQualiBABC.DecimalPoint = CType(2, Short)
        Me.txtNonQualiBABC.Enabled = False
        Me.txtNonQualiBABC.Location = New System.Drawing.Point(497, 416)
        Me.txtNonQualiBABC.Name = "txtNonQualiBABC"
        Me.txtNonQualiBABC.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiBABC.TabIndex = 24
        Me.txtNonQualiBABC.Text = "0"
        Me.txtNonQualiBABC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiBABC.Visible = False
        ' 
        ' lblNonQualiBABC
        ' 
        Me.lblNonQualiBABC.AutoSize = True
        Me.lblNonQualiBABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiBABC.Location = New System.Drawing.Point(340, 419)
        Me.lblNonQualiBABC.Name = "lblNonQualiBABC"
        Me.lblNonQualiBABC.Size = New System.Drawing.Size(49, 15)
        Me.lblNonQualiBABC.TabIndex = 51
        Me.lblNonQualiBABC.Text = "(BA)/BC"
        Me.lblNonQualiBABC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNonQualiBABC.Visible = False
        ' 
        ' txtNonQualiCapitalAllowance
        ' 
        Me.txtNonQualiCapitalAllowance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiCapitalAllowance.DataType = "integer"
        Me.txtNonQualiCapitalAllowance.DecimalPoint = CType(2, Short)
        Me.txtNonQualiCapitalAllowance.Enabled = False
        Me.txtNonQualiCapitalAllowance.Location = New System.Drawing.Point(497, 388)
        Me.txtNonQualiCapitalAllowance.Name = "txtNonQualiCapitalAllowance"
        Me.txtNonQualiCapitalAllowance.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiCapitalAllowance.TabIndex = 23
        Me.txtNonQualiCapitalAllowance.Text = "0"
        Me.txtNonQualiCapitalAllowance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiCapitalAllowance.Visible = False
        ' 
        ' lblNonQualiCapitalAllowance
        ' 
        Me.lblNonQualiCapitalAllowance.AutoSize = True
        Me.lblNonQualiCapitalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiCapitalAllowance.Location = New System.Drawing.Point(340, 395)
        Me.lblNonQualiCapitalAllowance.Name = "lblNonQualiCapitalAllowance"
        Me.lblNonQualiCapitalAllowance.Size = New System.Drawing.Size(153, 15)
        Me.lblNonQualiCapitalAllowance.TabIndex = 49
        Me.lblNonQualiCapitalAllowance.Text = "Capital Allowance Claimed"
        Me.lblNonQualiCapitalAllowance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNonQualiCapitalAllowance.Visible = False
        ' 
        ' txtNonQualiNotional
        ' 
        Me.txtNonQualiNotional.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiNotional.DataType = "integer"
        Me.txtNonQualiNotional.DecimalPoint = CType(2, Short)
        Me.txtNonQualiNotional.Enabled = False
        Me.txtNonQualiNotional.Location = New System.Drawing.Point(497, 362)
        Me.txtNonQualiNotional.Name = "txtNonQualiNotional"
        Me.txtNonQualiNotional.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiNotional.TabIndex = 22
        Me.txtNonQualiNotional.Tag = "NotionAllowance"
        Me.txtNonQualiNotional.Text = "0"
        Me.txtNonQualiNotional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiNotional.Visible = False
        ' 
        ' lblNonQualiNotional
        ' 
        Me.lblNonQualiNotional.AutoSize = True
        Me.lblNonQualiNotional.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiNotional.Location = New System.Drawing.Point(342, 369)
        Me.lblNonQualiNotional.Name = "lblNonQualiNotional"
        Me.lblNonQualiNotional.Size = New System.Drawing.Size(112, 15)
        Me.lblNonQualiNotional.TabIndex = 47
        Me.lblNonQualiNotional.Text = "Notional Allowance"
        Me.lblNonQualiNotional.Visible = False
        ' 
        ' txtNonQualiTWDV
        ' 
        Me.txtNonQualiTWDV.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiTWDV.DataType = "integer"
        Me.txtNonQualiTWDV.DecimalPoint = CType(2, Short)
        Me.txtNonQualiTWDV.Enabled = False
        Me.txtNonQualiTWDV.Location = New System.Drawing.Point(497, 335)
        Me.txtNonQualiTWDV.Name = "txtNonQualiTWDV"
        Me.txtNonQualiTWDV.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiTWDV.TabIndex = 21
        Me.txtNonQualiTWDV.Tag = "TWDV"
        Me.txtNonQualiTWDV.Text = "0"
        Me.txtNonQualiTWDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiTWDV.Visible = False
        ' 
        ' lblNonQualiTWDV
        ' 
        Me.lblNonQualiTWDV.AutoSize = True
        Me.lblNonQualiTWDV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiTWDV.Location = New System.Drawing.Point(342, 342)
        Me.lblNonQualiTWDV.Name = "lblNonQualiTWDV"
        Me.lblNonQualiTWDV.Size = New System.Drawing.Size(41, 15)
        Me.lblNonQualiTWDV.TabIndex = 45
        Me.lblNonQualiTWDV.Text = "TWDV"
        Me.lblNonQualiTWDV.Visible = False
        ' 
        ' txtNonQualiGainLoss
        ' 
        Me.txtNonQualiGainLoss.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiGainLoss.DataType = "integer"
        Me.txtNonQualiGainLoss.DecimalPoint = CType(2, Short)
        Me.txtNonQualiGainLoss.Enabled = False
        Me.txtNonQualiGainLoss.Location = New System.Drawing.Point(497, 309)
        Me.txtNonQualiGainLoss.Name = "txtNonQualiGainLoss"
        Me.txtNonQualiGainLoss.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiGainLoss.TabIndex = 20
        Me.txtNonQualiGainLoss.Text = "0"
        Me.txtNonQualiGainLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblNonQualiGainLoss
        ' 
        Me.lblNonQualiGainLoss.AutoSize = True
        Me.lblNonQualiGainLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiGainLoss.Location = New System.Drawing.Point(342, 316)
        Me.lblNonQualiGainLoss.Name = "lblNonQualiGainLoss"
        Me.lblNonQualiGainLoss.Size = New System.Drawing.Size(138, 15)
        Me.lblNonQualiGainLoss.TabIndex = 43
        Me.lblNonQualiGainLoss.Text = "Gain/(Loss) on Disposal"
        ' 
        ' txtNonQualiNetCarrying
        ' 
        Me.txtNonQualiNetCarrying.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiNetCarrying.DataType = "integer"
        Me.txtNonQualiNetCarrying.DecimalPoint = CType(2, Short)
        Me.txtNonQualiNetCarrying.Enabled = False
        Me.txtNonQualiNetCarrying.Location = New System.Drawing.Point(497, 283)
        Me.txtNonQualiNetCarrying.Name = "txtNonQualiNetCarrying"
        Me.txtNonQualiNetCarrying.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiNetCarrying.TabIndex = 19
        Me.txtNonQualiNetCarrying.Text = "0"
        Me.txtNonQualiNetCarrying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblNonQualiNetCarry
        ' 
        Me.lblNonQualiNetCarry.AutoSize = True
        Me.lblNonQualiNetCarry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiNetCarry.Location = New System.Drawing.Point(342, 290)
        Me.lblNonQualiNetCarry.Name = "lblNonQualiNetCarry"
        Me.lblNonQualiNetCarry.Size = New System.Drawing.Size(119, 15)
        Me.lblNonQualiNetCarry.TabIndex = 41
        Me.lblNonQualiNetCarry.Text = "Net Carrying Amount"
        ' 
        ' lblNonAccDepreciation
        ' 
        Me.lblNonAccDepreciation.AutoSize = True
        Me.lblNonAccDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonAccDepreciation.Location = New System.Drawing.Point(342, 265)
        Me.lblNonAccDepreciation.Name = "lblNonAccDepreciation"
        Me.lblNonAccDepreciation.Size = New System.Drawing.Size(151, 15)
        Me.lblNonAccDepreciation.TabIndex = 39
        Me.lblNonAccDepreciation.Text = "Accumulated Depreciation"
        ' 
        ' txtNonQualiCost
        ' 
        Me.txtNonQualiCost.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiCost.DataType = "integer"
        Me.txtNonQualiCost.DecimalPoint = CType(2, Short)
        Me.txtNonQualiCost.Location = New System.Drawing.Point(497, 232)
        Me.txtNonQualiCost.Name = "txtNonQualiCost"
        Me.txtNonQualiCost.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiCost.TabIndex = 17
        Me.txtNonQualiCost.Tag = "Cost"
        Me.txtNonQualiCost.Text = "0"
        Me.txtNonQualiCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblNonQualiCost
        ' 
        Me.lblNonQualiCost.AutoSize = True
        Me.lblNonQualiCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiCost.Location = New System.Drawing.Point(342, 239)
        Me.lblNonQualiCost.Name = "lblNonQualiCost"
        Me.lblNonQualiCost.Size = New System.Drawing.Size(31, 15)
        Me.lblNonQualiCost.TabIndex = 37
        Me.lblNonQualiCost.Text = "Cost"
        ' 
        ' txtNonQualiDisposal
        ' 
        Me.txtNonQualiDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDisposal.DataType = "integer"
        Me.txtNonQualiDisposal.DecimalPoint = CType(2, Short)
        Me.txtNonQualiDisposal.Location = New System.Drawing.Point(497, 205)
        Me.txtNonQualiDisposal.Name = "txtNonQualiDisposal"
        Me.txtNonQualiDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDisposal.TabIndex = 16
        Me.txtNonQualiDisposal.Tag = "DisposalProcessd"
        Me.txtNonQualiDisposal.Text = "0"
        Me.txtNonQualiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblNonQualiDisposal
        ' 
        Me.lblNonQualiDisposal.AutoSize = True
        Me.lblNonQualiDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDisposal.Location = New System.Drawing.Point(342, 212)
        Me.lblNonQualiDisposal.Name = "lblNonQualiDisposal"
        Me.lblNonQualiDisposal.Size = New System.Drawing.Size(104, 15)
        Me.lblNonQualiDisposal.TabIndex = 35
        Me.lblNonQualiDisposal.Text = "Disposal Proceed"
        ' 
        ' lblNonQualifying
        ' 
        Me.lblNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNonQualifying.Location = New System.Drawing.Point(344, 179)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(253, 23)
        Me.lblNonQualifying.TabIndex = 34
        Me.lblNonQualifying.Text = "Non Qualifying"
        Me.lblNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' lblQualifying
        ' 
        Me.lblQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblQualifying.Location = New System.Drawing.Point(54, 179)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(255, 23)
        Me.lblQualifying.TabIndex = 33
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' txtBABC
        ' 
        Me.txtBABC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBABC.DataType = "integer"
        Me.txtBABC.DecimalPoint = CType(2, Short)
        Me.txtBABC.Enabled = False
        Me.txtBABC.Location = New System.Drawing.Point(209, 421)
        Me.txtBABC.Name = "txtBABC"
        Me.txtBABC.Size = New System.Drawing.Size(100, 21)
        Me.txtBABC.TabIndex = 15
        Me.txtBABC.Text = "0"
        Me.txtBABC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiBABC
        ' 
        Me.lblQualiBABC.AutoSize = True
        Me.lblQualiBABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiBABC.Location = New System.Drawing.Point(52, 424)
        Me.lblQualiBABC.Name = "lblQualiBABC"
        Me.lblQualiBABC.Size = New System.Drawing.Size(49, 15)
        Me.lblQualiBABC.TabIndex = 31
        Me.lblQualiBABC.Text = "(BA)/BC"
        Me.lblQualiBABC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' txtQualiCapitalAllowance
        ' 
        Me.txtQualiCapitalAllowance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiCapitalAllowance.DataType = "integer"
        Me.txtQualiCapitalAllowance.DecimalPoint = CType(2, Short)
        Me.txtQualiCapitalAllowance.Enabled = False
        Me.txtQualiCapitalAllowance.Location = New System.Drawing.Point(209, 393)
        Me.txtQualiCapitalAllowance.Name = "txtQualiCapitalAllowance"
        Me.txtQualiCapitalAllowance.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiCapitalAllowance.TabIndex = 14
        Me.txtQualiCapitalAllowance.Text = "0"
        Me.txtQualiCapitalAllowance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiCapitalAllowance
        ' 
        Me.lblQualiCapitalAllowance.AutoSize = True
        Me.lblQualiCapitalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiCapitalAllowance.Location = New System.Drawing.Point(52, 400)
        Me.lblQualiCapitalAllowance.Name = "lblQualiCapitalAllowance"
        Me.lblQualiCapitalAllowance.Size = New System.Drawing.Size(153, 15)
        Me.lblQualiCapitalAllowance.TabIndex = 29
        Me.lblQualiCapitalAllowance.Text = "Capital Allowance Claimed"
        Me.lblQualiCapitalAllowance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' txtQualiTWDV
        ' 
        Me.txtQualiTWDV.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiTWDV.DataType = "integer"
        Me.txtQualiTWDV.DecimalPoint = CType(2, Short)
        Me.txtQualiTWDV.Location = New System.Drawing.Point(209, 336)
        Me.txtQualiTWDV.Name = "txtQualiTWDV"
        Me.txtQualiTWDV.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiTWDV.TabIndex = 12
        Me.txtQualiTWDV.Tag = "TWDV"
        Me.txtQualiTWDV.Text = "0"
        Me.txtQualiTWDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiTWDV
        ' 
        Me.lblQualiTWDV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiTWDV.Location = New System.Drawing.Point(54, 333)
        Me.lblQualiTWDV.Name = "lblQualiTWDV"
        Me.lblQualiTWDV.Size = New System.Drawing.Size(149, 30)
        Me.lblQualiTWDV.TabIndex = 25
        Me.lblQualiTWDV.Text = "TWDV"
        ' 
        ' txtQualiGainLoss
        ' 
        Me.txtQualiGainLoss.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiGainLoss.DataType = "integer"
        Me.txtQualiGainLoss.DecimalPoint = CType(2, Short)
        Me.txtQualiGainLoss.Enabled = False
        Me.txtQualiGainLoss.Location = New System.Drawing.Point(209, 309)
        Me.txtQualiGainLoss.Name = "txtQualiGainLoss"
        Me.txtQualiGainLoss.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiGainLoss.TabIndex = 11
        Me.txtQualiGainLoss.Text = "0"
        Me.txtQualiGainLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiGainLoss
        ' 
        Me.lblQualiGainLoss.AutoSize = True
        Me.lblQualiGainLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiGainLoss.Location = New System.Drawing.Point(54, 312)
        Me.lblQualiGainLoss.Name = "lblQualiGainLoss"
        Me.lblQualiGainLoss.Size = New System.Drawing.Size(138, 15)
        Me.lblQualiGainLoss.TabIndex = 23
        Me.lblQualiGainLoss.Text = "Gain/(Loss) on Disposal"
        ' 
        ' txtQualiNetCarryingAmount
        ' 
        Me.txtQualiNetCarryingAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiNetCarryingAmount.DataType = "integer"
        Me.txtQualiNetCarryingAmount.DecimalPoint = CType(2, Short)
        Me.txtQualiNetCarryingAmount.Enabled = False
        Me.txtQualiNetCarryingAmount.Location = New System.Drawing.Point(209, 283)
        Me.txtQualiNetCarryingAmount.Name = "txtQualiNetCarryingAmount"
        Me.txtQualiNetCarryingAmount.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiNetCarryingAmount.TabIndex = 10
        Me.txtQualiNetCarryingAmount.Text = "0"
        Me.txtQualiNetCarryingAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiNetCarryingAmt
        ' 
        Me.lblQualiNetCarryingAmt.AutoSize = True
        Me.lblQualiNetCarryingAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiNetCarryingAmt.Location = New System.Drawing.Point(54, 288)
        Me.lblQualiNetCarryingAmt.Name = "lblQualiNetCarryingAmt"
        Me.lblQualiNetCarryingAmt.Size = New System.Drawing.Size(119, 15)
        Me.lblQualiNetCarryingAmt.TabIndex = 21
        Me.lblQualiNetCarryingAmt.Text = "Net Carrying Amount"
        ' 
        ' lblQualiAccDepreciation
        ' 
        Me.lblQualiAccDepreciation.AutoSize = True
        Me.lblQualiAccDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiAccDepreciation.Location = New System.Drawing.Point(54, 263)
        Me.lblQualiAccDepreciation.Name = "lblQualiAccDepreciation"
        Me.lblQualiAccDepreciation.Size = New System.Drawing.Size(151, 15)
        Me.lblQualiAccDepreciation.TabIndex = 19
        Me.lblQualiAccDepreciation.Text = "Accumulated Depreciation"
        ' 
        ' txtQualiCost
        ' 
        Me.txtQualiCost.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiCost.DataType = "integer"
        Me.txtQualiCost.DecimalPoint = CType(2, Short)
        Me.txtQualiCost.Location = New System.Drawing.Point(209, 232)
        Me.txtQualiCost.Name = "txtQualiCost"
        Me.txtQualiCost.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiCost.TabIndex = 8
        Me.txtQualiCost.Tag = "Cost"
        Me.txtQualiCost.Text = "0"
        Me.txtQualiCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiCost
        ' 
        Me.lblQualiCost.AutoSize = True
        Me.lblQualiCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiCost.Location = New System.Drawing.Point(54, 239)
        Me.lblQualiCost.Name = "lblQualiCost"
        Me.lblQualiCost.Size = New System.Drawing.Size(31, 15)
        Me.lblQualiCost.TabIndex = 17
        Me.lblQualiCost.Text = "Cost"
        ' 
        ' txtQualiDisposal
        ' 
        Me.txtQualiDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDisposal.DataType = "integer"
        Me.txtQualiDisposal.DecimalPoint = CType(2, Short)
        Me.txtQualiDisposal.Location = New System.Drawing.Point(209, 205)
        Me.txtQualiDisposal.Name = "txtQualiDisposal"
        Me.txtQualiDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDisposal.TabIndex = 7
        Me.txtQualiDisposal.Tag = "DisposalProcessd"
        Me.txtQualiDisposal.Text = "0"
        Me.txtQualiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiDisposal
        ' 
        Me.lblQualiDisposal.AutoSize = True
        Me.lblQualiDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDisposal.Location = New System.Drawing.Point(54, 212)
        Me.lblQualiDisposal.Name = "lblQualiDisposal"
        Me.lblQualiDisposal.Size = New System.Drawing.Size(104, 15)
        Me.lblQualiDisposal.TabIndex = 15
        Me.lblQualiDisposal.Text = "Disposal Proceed"
        ' 
        ' txtFinLeaseCA
        ' 
        Me.txtFinLeaseCA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFinLeaseCA.DataType = "integer"
        Me.txtFinLeaseCA.DecimalPoint = CType(2, Short)
        Me.txtFinLeaseCA.Enabled = False
        Me.txtFinLeaseCA.Location = New System.Drawing.Point(209, 367)
        Me.txtFinLeaseCA.Name = "txtFinLeaseCA"
        Me.txtFinLeaseCA.Size = New System.Drawing.Size(100, 21)
        Me.txtFinLeaseCA.TabIndex = 59
        Me.txtFinLeaseCA.Tag = "NotionAllowance"
        Me.txtFinLeaseCA.Text = "0"
        Me.txtFinLeaseCA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFinLeaseCA.Visible = False
        ' 
        ' lblFinLeaseCA
        ' 
        Me.lblFinLeaseCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinLeaseCA.Location = New System.Drawing.Point(54, 362)
        Me.lblFinLeaseCA.Name = "lblFinLeaseCA"
        Me.lblFinLeaseCA.Size = New System.Drawing.Size(149, 31)
        Me.lblFinLeaseCA.TabIndex = 60
        Me.lblFinLeaseCA.Text = "Finance Lease Crs Less Net Carry Amount"
        Me.lblFinLeaseCA.Visible = False
        ' 
        ' txtQualiNotional
        ' 
        Me.txtQualiNotional.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiNotional.DataType = "integer"
        Me.txtQualiNotional.DecimalPoint = CType(2, Short)
        Me.txtQualiNotional.Location = New System.Drawing.Point(209, 362)
        Me.txtQualiNotional.Name = "txtQualiNotional"
        Me.txtQualiNotional.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiNotional.TabIndex = 13
        Me.txtQualiNotional.Tag = "NotionAllowance"
        Me.txtQualiNotional.Text = "0"
        Me.txtQualiNotional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lblQualiNotional
        ' 
        Me.lblQualiNotional.AutoSize = True
        Me.lblQualiNotional.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiNotional.Location = New System.Drawing.Point(54, 369)
        Me.lblQualiNotional.Name = "lblQualiNotional"
        Me.lblQualiNotional.Size = New System.Drawing.Size(112, 15)
        Me.lblQualiNotional.TabIndex = 27
        Me.lblQualiNotional.Text = "Notional Allowance"
        ' 
        ' TextBox1
        ' 
        Me.TextBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox1.DataType = Nothing
        Me.TextBox1.DecimalPoint = CType(0, Short)
        Me.TextBox1.Location = New System.Drawing.Point(184, 358)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 32
        Me.TextBox1.Text = "0.00"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label2
        ' 
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 361)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "(BA)/BC"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' TextBox2
        ' 
        Me.TextBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox2.DataType = Nothing
        Me.TextBox2.DecimalPoint = CType(0, Short)
        Me.TextBox2.Location = New System.Drawing.Point(184, 330)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 30
        Me.TextBox2.Text = "0.00"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 337)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 15)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Capital Allowance Claimed"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' TextBox3
        ' 
        Me.TextBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox3.DataType = Nothing
        Me.TextBox3.DecimalPoint = CType(0, Short)
        Me.TextBox3.Location = New System.Drawing.Point(184, 304)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 28
        Me.TextBox3.Text = "0.00"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label5
        ' 
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(29, 311)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 15)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Notional Allowance"
        ' 
        ' TextBox4
        ' 
        Me.TextBox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox4.DataType = Nothing
        Me.TextBox4.DecimalPoint = CType(0, Short)
        Me.TextBox4.Location = New System.Drawing.Point(184, 277)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 26
        Me.TextBox4.Text = "0.00"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label6
        ' 
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 284)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 15)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "TWDV"
        ' 
        ' TextBox5
        ' 
        Me.TextBox5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox5.DataType = Nothing
        Me.TextBox5.DecimalPoint = CType(0, Short)
        Me.TextBox5.Location = New System.Drawing.Point(184, 251)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 24
        Me.TextBox5.Text = "0.00"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label7
        ' 
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 15)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Gain/(Loss) on Disposal"
        ' 
        ' TextBox6
        ' 
        Me.TextBox6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox6.DataType = Nothing
        Me.TextBox6.DecimalPoint = CType(0, Short)
        Me.TextBox6.Location = New System.Drawing.Point(184, 225)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 22
        Me.TextBox6.Text = "0.00"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(29, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 15)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Net Carrying Amount"
        ' 
        ' Label9
        ' 
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 207)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(151, 15)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Accumulated Depreciation"
        ' 
        ' TextBox8
        ' 
        Me.TextBox8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox8.DataType = Nothing
        Me.TextBox8.DecimalPoint = CType(0, Short)
        Me.TextBox8.Location = New System.Drawing.Point(184, 147)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.TextBox8.TabIndex = 16
        Me.TextBox8.Text = "0.00"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label10
        ' 
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(29, 154)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 15)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Disposal Proceed"
        ' 
        ' Label11
        ' 
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 181)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 15)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Cost"
        ' 
        ' Label12
        ' 
        Me.Label12.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label12.Location = New System.Drawing.Point(319, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(207, 23)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Non Qualifying"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' Label13
        ' 
        Me.Label13.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label13.Location = New System.Drawing.Point(29, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(255, 23)
        Me.Label13.TabIndex = 33
        Me.Label13.Text = "Qualifying"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' TextBox9
        ' 
        Me.TextBox9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox9.DataType = Nothing
        Me.TextBox9.DecimalPoint = CType(0, Short)
        Me.TextBox9.Location = New System.Drawing.Point(184, 174)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 18
        Me.TextBox9.Text = "0.00"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' ComboBox1
        ' 
        Me.ComboBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(184, 37)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(212, 21)
        Me.ComboBox1.TabIndex = 12
        ' 
        ' CheckBox1
        ' 
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(322, 95)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Clawback?"
        Me.CheckBox1.UseVisualStyleBackColor = True
        ' 
        ' ComboBox2
        ' 
        Me.ComboBox2.BackColor = System.Drawing.Color.AliceBlue
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(368, 10)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox2.TabIndex = 11
        ' 
        ' Label16
        ' 
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(27, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(117, 15)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Categories of Assets"
        ' 
        ' ComboBox3
        ' 
        Me.ComboBox3.BackColor = System.Drawing.Color.AliceBlue
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(184, 10)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox3.TabIndex = 10
        ' 
        ' Label17
        ' 
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(29, 69)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 15)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Item Description"
        ' 
        ' Label18
        ' 
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(319, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 15)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Period"
        ' 
        ' Label19
        ' 
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(29, 97)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 15)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Date of Acquisition"
        ' 
        ' Label20
        ' 
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(29, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(85, 15)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Financial Year"
        ' 
        ' DateTimePicker1
        ' 
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(184, 92)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(121, 20)
        Me.DateTimePicker1.TabIndex = 7
        ' 
        ' Trx_BalancingAllowanceCharges
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 521)
        Me.Controls.Add(Me.tabBalanceAllowanceCharges)
        Me.Controls.Add(Me.tsBalAllChanges)
        Me.Name = "Trx_BalancingAllowanceCharges"
        Me.Text = "Balancing Allowance/ Charges (Sehedule I-1-3)"
        CType(Me.dgBalancingAllowanceCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsBalAllChanges.ResumeLayout(False)
        Me.tsBalAllChanges.PerformLayout()
        CType(Me.tabBalanceAllowanceCharges, System.Windows.Forms.Control).ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpNewBABC.ResumeLayout(False)
        Me.tabpNewBABC.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
