<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_TaxRate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(M_TaxRate))
        Me.dgTaxRate = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tsTaxRate = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabTaxRate = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.tabpTaxRate = New System.Windows.Forms.TabPage
        Me.grpbDetails = New System.Windows.Forms.GroupBox
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.cmbFinancialYear = New FMergeControl.FMerge_ComboBox
        Me.lblFromChargeIncome = New System.Windows.Forms.Label
        Me.txtFromChargeIncome = New FMergeControl.FMerge_NumberBox
        Me.lblToChargeIncome = New System.Windows.Forms.Label
        Me.txtToChargeIncome = New FMergeControl.FMerge_NumberBox
        Me.lblFromTaxRate = New System.Windows.Forms.Label
        Me.txtFromTaxRate = New FMergeControl.FMerge_NumberBox
        Me.lblAboveChargeIncome = New System.Windows.Forms.Label
        Me.txtAboveChargeIncome = New FMergeControl.FMerge_NumberBox
        Me.lblAboveTaxRate = New System.Windows.Forms.Label
        Me.txtAboveTaxRate = New FMergeControl.FMerge_NumberBox
        Me.lblAverageTaxRate = New System.Windows.Forms.Label
        Me.txtAverageTaxRate = New FMergeControl.FMerge_NumberBox
        Me.lblRA = New System.Windows.Forms.Label
        Me.txtRA = New FMergeControl.FMerge_NumberBox
        Me.lblITA = New System.Windows.Forms.Label
        Me.txtITA = New FMergeControl.FMerge_NumberBox
        Me.lblIAA = New System.Windows.Forms.Label
        Me.txtIAA = New FMergeControl.FMerge_NumberBox
        Me.txtCompanyID = New FMergeControl.Fmerge_TextBox
        CType(Me.dgTaxRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTaxRate.SuspendLayout()
        Me.tabTaxRate.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpTaxRate.SuspendLayout()
        Me.grpbDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgTaxRate
        '
        Me.dgTaxRate.AllowUserToAddRows = False
        Me.dgTaxRate.AllowUserToDeleteRows = False
        Me.dgTaxRate.AllowUserToResizeColumns = False
        Me.dgTaxRate.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgTaxRate.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTaxRate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTaxRate.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgTaxRate.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgTaxRate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTaxRate.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgTaxRate.Location = New System.Drawing.Point(3, 3)
        Me.dgTaxRate.Name = "dgTaxRate"
        Me.dgTaxRate.ReadOnly = True
        Me.dgTaxRate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTaxRate.Size = New System.Drawing.Size(494, 311)
        Me.dgTaxRate.TabIndex = 0
        '
        'tsTaxRate
        '
        Me.tsTaxRate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsTaxRate.Location = New System.Drawing.Point(0, 0)
        Me.tsTaxRate.Name = "tsTaxRate"
        Me.tsTaxRate.Size = New System.Drawing.Size(508, 38)
        Me.tsTaxRate.TabIndex = 0
        Me.tsTaxRate.Text = "ToolStrip1"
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
        'tabTaxRate
        '
        Me.tabTaxRate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTaxRate.Controls.Add(Me.tabpSummary)
        Me.tabTaxRate.Controls.Add(Me.tabpTaxRate)
        Me.tabTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabTaxRate.Location = New System.Drawing.Point(0, 39)
        Me.tabTaxRate.Name = "tabTaxRate"
        Me.tabTaxRate.SelectedIndex = 0
        Me.tabTaxRate.Size = New System.Drawing.Size(508, 345)
        Me.tabTaxRate.TabIndex = 1
        Me.tabTaxRate.TabStop = False
        Me.tabTaxRate.ToolBar = Me.tsTaxRate
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgTaxRate)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(500, 317)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'tabpTaxRate
        '
        Me.tabpTaxRate.Controls.Add(Me.grpbDetails)
        Me.tabpTaxRate.Location = New System.Drawing.Point(4, 24)
        Me.tabpTaxRate.Name = "tabpTaxRate"
        Me.tabpTaxRate.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpTaxRate.Size = New System.Drawing.Size(500, 317)
        Me.tabpTaxRate.TabIndex = 1
        Me.tabpTaxRate.Text = "Income Tax Rates Data Entry"
        Me.tabpTaxRate.UseVisualStyleBackColor = True
        '
        'grpbDetails
        '
        Me.grpbDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpbDetails.Controls.Add(Me.lblFinancialYear)
        Me.grpbDetails.Controls.Add(Me.cmbFinancialYear)
        Me.grpbDetails.Controls.Add(Me.lblFromChargeIncome)
        Me.grpbDetails.Controls.Add(Me.txtFromChargeIncome)
        Me.grpbDetails.Controls.Add(Me.lblToChargeIncome)
        Me.grpbDetails.Controls.Add(Me.txtToChargeIncome)
        Me.grpbDetails.Controls.Add(Me.lblFromTaxRate)
        Me.grpbDetails.Controls.Add(Me.txtFromTaxRate)
        Me.grpbDetails.Controls.Add(Me.lblAboveChargeIncome)
        Me.grpbDetails.Controls.Add(Me.txtAboveChargeIncome)
        Me.grpbDetails.Controls.Add(Me.lblAboveTaxRate)
        Me.grpbDetails.Controls.Add(Me.txtAboveTaxRate)
        Me.grpbDetails.Controls.Add(Me.lblAverageTaxRate)
        Me.grpbDetails.Controls.Add(Me.txtAverageTaxRate)
        Me.grpbDetails.Controls.Add(Me.lblRA)
        Me.grpbDetails.Controls.Add(Me.txtRA)
        Me.grpbDetails.Controls.Add(Me.lblITA)
        Me.grpbDetails.Controls.Add(Me.txtITA)
        Me.grpbDetails.Controls.Add(Me.lblIAA)
        Me.grpbDetails.Controls.Add(Me.txtIAA)
        Me.grpbDetails.Controls.Add(Me.txtCompanyID)
        Me.grpbDetails.Location = New System.Drawing.Point(17, 10)
        Me.grpbDetails.Name = "grpbDetails"
        Me.grpbDetails.Size = New System.Drawing.Size(466, 305)
        Me.grpbDetails.TabIndex = 0
        Me.grpbDetails.TabStop = False
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(15, 28)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(98, 15)
        Me.lblFinancialYear.TabIndex = 1
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'cmbFinancialYear
        '
        Me.cmbFinancialYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFinancialYear.FormattingEnabled = True
        Me.cmbFinancialYear.Location = New System.Drawing.Point(260, 25)
        Me.cmbFinancialYear.Name = "cmbFinancialYear"
        Me.cmbFinancialYear.Size = New System.Drawing.Size(140, 23)
        Me.cmbFinancialYear.TabIndex = 2
        '
        'lblFromChargeIncome
        '
        Me.lblFromChargeIncome.AutoSize = True
        Me.lblFromChargeIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromChargeIncome.Location = New System.Drawing.Point(15, 55)
        Me.lblFromChargeIncome.Name = "lblFromChargeIncome"
        Me.lblFromChargeIncome.Size = New System.Drawing.Size(154, 15)
        Me.lblFromChargeIncome.TabIndex = 3
        Me.lblFromChargeIncome.Text = "From Chargeable Income"
        '
        'txtFromChargeIncome
        '
        Me.txtFromChargeIncome.DataType = "integer"
        Me.txtFromChargeIncome.DecimalPoint = CType(0, Short)
        Me.txtFromChargeIncome.Location = New System.Drawing.Point(260, 52)
        Me.txtFromChargeIncome.Name = "txtFromChargeIncome"
        Me.txtFromChargeIncome.Size = New System.Drawing.Size(140, 21)
        Me.txtFromChargeIncome.TabIndex = 4
        Me.txtFromChargeIncome.Text = "0"
        Me.txtFromChargeIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblToChargeIncome
        '
        Me.lblToChargeIncome.AutoSize = True
        Me.lblToChargeIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToChargeIncome.Location = New System.Drawing.Point(15, 82)
        Me.lblToChargeIncome.Name = "lblToChargeIncome"
        Me.lblToChargeIncome.Size = New System.Drawing.Size(161, 15)
        Me.lblToChargeIncome.TabIndex = 5
        Me.lblToChargeIncome.Text = "Up To Chargeable Income"
        '
        'txtToChargeIncome
        '
        Me.txtToChargeIncome.DataType = "integer"
        Me.txtToChargeIncome.DecimalPoint = CType(0, Short)
        Me.txtToChargeIncome.Location = New System.Drawing.Point(260, 79)
        Me.txtToChargeIncome.Name = "txtToChargeIncome"
        Me.txtToChargeIncome.Size = New System.Drawing.Size(140, 21)
        Me.txtToChargeIncome.TabIndex = 6
        Me.txtToChargeIncome.Text = "0"
        Me.txtToChargeIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFromTaxRate
        '
        Me.lblFromTaxRate.AutoSize = True
        Me.lblFromTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromTaxRate.Location = New System.Drawing.Point(15, 109)
        Me.lblFromTaxRate.Name = "lblFromTaxRate"
        Me.lblFromTaxRate.Size = New System.Drawing.Size(84, 15)
        Me.lblFromTaxRate.TabIndex = 7
        Me.lblFromTaxRate.Text = "Tax Rate (%)"
        '
        'txtFromTaxRate
        '
        Me.txtFromTaxRate.DataType = "numeric"
        Me.txtFromTaxRate.DecimalPoint = CType(0, Short)
        Me.txtFromTaxRate.Location = New System.Drawing.Point(260, 106)
        Me.txtFromTaxRate.Name = "txtFromTaxRate"
        Me.txtFromTaxRate.Size = New System.Drawing.Size(140, 21)
        Me.txtFromTaxRate.TabIndex = 8
        Me.txtFromTaxRate.Text = "0"
        Me.txtFromTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAboveChargeIncome
        '
        Me.lblAboveChargeIncome.AutoSize = True
        Me.lblAboveChargeIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboveChargeIncome.Location = New System.Drawing.Point(15, 136)
        Me.lblAboveChargeIncome.Name = "lblAboveChargeIncome"
        Me.lblAboveChargeIncome.Size = New System.Drawing.Size(161, 15)
        Me.lblAboveChargeIncome.TabIndex = 9
        Me.lblAboveChargeIncome.Text = "Above Chargeable Income"
        '
        'txtAboveChargeIncome
        '
        Me.txtAboveChargeIncome.DataType = "integer"
        Me.txtAboveChargeIncome.DecimalPoint = CType(0, Short)
        Me.txtAboveChargeIncome.Location = New System.Drawing.Point(260, 133)
        Me.txtAboveChargeIncome.Name = "txtAboveChargeIncome"
        Me.txtAboveChargeIncome.Size = New System.Drawing.Size(140, 21)
        Me.txtAboveChargeIncome.TabIndex = 10
        Me.txtAboveChargeIncome.Text = "0"
        Me.txtAboveChargeIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAboveTaxRate
        '
        Me.lblAboveTaxRate.AutoSize = True
        Me.lblAboveTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboveTaxRate.Location = New System.Drawing.Point(15, 163)
        Me.lblAboveTaxRate.Name = "lblAboveTaxRate"
        Me.lblAboveTaxRate.Size = New System.Drawing.Size(126, 15)
        Me.lblAboveTaxRate.TabIndex = 11
        Me.lblAboveTaxRate.Text = "Tax Rate Above (%)"
        '
        'txtAboveTaxRate
        '
        Me.txtAboveTaxRate.DataType = "numeric"
        Me.txtAboveTaxRate.DecimalPoint = CType(0, Short)
        Me.txtAboveTaxRate.Location = New System.Drawing.Point(260, 160)
        Me.txtAboveTaxRate.Name = "txtAboveTaxRate"
        Me.txtAboveTaxRate.Size = New System.Drawing.Size(140, 21)
        Me.txtAboveTaxRate.TabIndex = 12
        Me.txtAboveTaxRate.Text = "0"
        Me.txtAboveTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAverageTaxRate
        '
        Me.lblAverageTaxRate.AutoSize = True
        Me.lblAverageTaxRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverageTaxRate.Location = New System.Drawing.Point(15, 190)
        Me.lblAverageTaxRate.Name = "lblAverageTaxRate"
        Me.lblAverageTaxRate.Size = New System.Drawing.Size(140, 15)
        Me.lblAverageTaxRate.TabIndex = 13
        Me.lblAverageTaxRate.Text = "Average Tax Rate (%)"
        '
        'txtAverageTaxRate
        '
        Me.txtAverageTaxRate.DataType = "numeric"
        Me.txtAverageTaxRate.DecimalPoint = CType(0, Short)
        Me.txtAverageTaxRate.Location = New System.Drawing.Point(260, 187)
        Me.txtAverageTaxRate.Name = "txtAverageTaxRate"
        Me.txtAverageTaxRate.Size = New System.Drawing.Size(140, 21)
        Me.txtAverageTaxRate.TabIndex = 14
        Me.txtAverageTaxRate.Text = "0"
        Me.txtAverageTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRA
        '
        Me.lblRA.AutoSize = True
        Me.lblRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRA.Location = New System.Drawing.Point(15, 217)
        Me.lblRA.Name = "lblRA"
        Me.lblRA.Size = New System.Drawing.Size(182, 15)
        Me.lblRA.TabIndex = 15
        Me.lblRA.Text = "Reinvestment Allowance (%)"
        '
        'txtRA
        '
        Me.txtRA.DataType = "numeric"
        Me.txtRA.DecimalPoint = CType(0, Short)
        Me.txtRA.Location = New System.Drawing.Point(260, 214)
        Me.txtRA.Name = "txtRA"
        Me.txtRA.Size = New System.Drawing.Size(140, 21)
        Me.txtRA.TabIndex = 16
        Me.txtRA.Text = "0"
        Me.txtRA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblITA
        '
        Me.lblITA.AutoSize = True
        Me.lblITA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblITA.Location = New System.Drawing.Point(15, 244)
        Me.lblITA.Name = "lblITA"
        Me.lblITA.Size = New System.Drawing.Size(196, 15)
        Me.lblITA.TabIndex = 17
        Me.lblITA.Text = "Investment Tax Allowance (%)"
        '
        'txtITA
        '
        Me.txtITA.DataType = "numeric"
        Me.txtITA.DecimalPoint = CType(0, Short)
        Me.txtITA.Location = New System.Drawing.Point(260, 241)
        Me.txtITA.Name = "txtITA"
        Me.txtITA.Size = New System.Drawing.Size(140, 21)
        Me.txtITA.TabIndex = 18
        Me.txtITA.Text = "0"
        Me.txtITA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIAA
        '
        Me.lblIAA.AutoSize = True
        Me.lblIAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIAA.Location = New System.Drawing.Point(15, 271)
        Me.lblIAA.Name = "lblIAA"
        Me.lblIAA.Size = New System.Drawing.Size(245, 15)
        Me.lblIAA.TabIndex = 19
        Me.lblIAA.Text = "Industrial Adjustment Allowance (%)"
        '
        'txtIAA
        '
        Me.txtIAA.DataType = "numeric"
        Me.txtIAA.DecimalPoint = CType(0, Short)
        Me.txtIAA.Location = New System.Drawing.Point(260, 268)
        Me.txtIAA.Name = "txtIAA"
        Me.txtIAA.Size = New System.Drawing.Size(140, 21)
        Me.txtIAA.TabIndex = 20
        Me.txtIAA.Text = "0"
        Me.txtIAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCompanyID
        '
        Me.txtCompanyID.Visible = False
        Me.txtCompanyID.Location = New System.Drawing.Point(410, 25)
        Me.txtCompanyID.Name = "txtCompanyID"
        Me.txtCompanyID.Size = New System.Drawing.Size(60, 21)
        Me.txtCompanyID.TabIndex = 21
        '
        'M_TaxRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 384)
        Me.Controls.Add(Me.tabTaxRate)
        Me.Controls.Add(Me.tsTaxRate)
        Me.Name = "M_TaxRate"
        Me.Text = "Income Tax Rates"
        CType(Me.dgTaxRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTaxRate.ResumeLayout(False)
        Me.tsTaxRate.PerformLayout()
        Me.tabTaxRate.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpTaxRate.ResumeLayout(False)
        Me.grpbDetails.ResumeLayout(False)
        Me.grpbDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgTaxRate As FMergeControl.FMerge_DataGridView
    Friend WithEvents tsTaxRate As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabTaxRate As FMergeControl.FMerge_TabControl
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpTaxRate As System.Windows.Forms.TabPage
    Friend WithEvents grpbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents cmbFinancialYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblFromChargeIncome As System.Windows.Forms.Label
    Friend WithEvents txtFromChargeIncome As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblToChargeIncome As System.Windows.Forms.Label
    Friend WithEvents txtToChargeIncome As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblFromTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtFromTaxRate As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAboveChargeIncome As System.Windows.Forms.Label
    Friend WithEvents txtAboveChargeIncome As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAboveTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtAboveTaxRate As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblAverageTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtAverageTaxRate As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblRA As System.Windows.Forms.Label
    Friend WithEvents txtRA As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblITA As System.Windows.Forms.Label
    Friend WithEvents txtITA As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblIAA As System.Windows.Forms.Label
    Friend WithEvents txtIAA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtCompanyID As FMergeControl.Fmerge_TextBox
End Class
