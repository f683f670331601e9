Partial Class W_NewCompany
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(W_NewCompany))
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlGroup = New FMergeControl.FMerge_Panel
        Me.grpbDeferredExpenditureTemplate = New System.Windows.Forms.GroupBox
        Me.ChkDefExUnGain = New FMergeControl.FMerge_CheckBox
        Me.dgvDeferredExpenditure = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnDeferredExpenditureback = New System.Windows.Forms.Button
        Me.btnDeferredExpenditureNext = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.grpbDoubleNonTaxTemplate = New System.Windows.Forms.GroupBox
        Me.ChkDDIncomePD = New FMergeControl.FMerge_CheckBox
        Me.dgvDoubleNonTax = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnDoubleNonTaxBack = New System.Windows.Forms.Button
        Me.btnDoubleNonTaxNext = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.grpbDeferredIncomeTemplate = New System.Windows.Forms.GroupBox
        Me.ChkDefIncomeTD = New FMergeControl.FMerge_CheckBox
        Me.dgvDeferredIncome = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnDeferredIncomeBack = New System.Windows.Forms.Button
        Me.btnDeferredIncomeNext = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.grpbNonDeductTDTemplate = New System.Windows.Forms.GroupBox
        Me.ChkNonDedExpTD = New FMergeControl.FMerge_CheckBox
        Me.dgvNonDeductTD = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnNonDeductTDBack = New System.Windows.Forms.Button
        Me.btnNonDeductTDNext = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.grpbNonDeductPDTemplate = New System.Windows.Forms.GroupBox
        Me.ChkNonDedExpPD = New FMergeControl.FMerge_CheckBox
        Me.dgvNonDeductPD = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnNonDeductPDBack = New System.Windows.Forms.Button
        Me.btnNonDeductPDNext = New System.Windows.Forms.Button
        Me.lblAccCodeHeader = New System.Windows.Forms.Label
        Me.pbDataTemplate = New System.Windows.Forms.PictureBox
        Me.grpbTaxIncentive = New System.Windows.Forms.GroupBox
        Me.lblIAA = New System.Windows.Forms.Label
        Me.txtIAA = New FMergeControl.FMerge_NumberBoxThm
        Me.lblPrevIAA = New System.Windows.Forms.Label
        Me.txtPrevIAA = New FMergeControl.FMerge_NumberBoxThm
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtITASI = New FMergeControl.FMerge_NumberBoxThm
        Me.txtRASI = New FMergeControl.FMerge_NumberBoxThm
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblITA = New System.Windows.Forms.Label
        Me.lblRA = New System.Windows.Forms.Label
        Me.txtPrevITASI = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevRASI = New FMergeControl.FMerge_NumberBoxThm
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnTaxIncentiveBack = New System.Windows.Forms.Button
        Me.btnTaxIncentiveNext = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.grpbPrevTaxRate = New System.Windows.Forms.GroupBox
        Me.txtAboveCI = New FMergeControl.FMerge_NumberBoxThm
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAverageTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtAboveTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtFromTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtToCI = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevAverageTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevAboveTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevAboveCI = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevFromTaxRate = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevToCI = New FMergeControl.FMerge_NumberBoxThm
        Me.txtPrevFrmCI = New FMergeControl.FMerge_NumberBoxThm
        Me.lblStatutoryTaxRate = New System.Windows.Forms.Label
        Me.btnPrevTaxRateBack = New System.Windows.Forms.Button
        Me.btnPrevTaxRateNext = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.grpbYesDefPeriod = New System.Windows.Forms.GroupBox
        Me.txtCurrentFiscalYear = New FMergeControl.FMerge_TextboxThm
        Me.txtPrevFiscalYear = New FMergeControl.FMerge_TextboxThm
        Me.lblPeriodHeader2 = New System.Windows.Forms.Label
        Me.dtpCurrentEndDate = New FMergeControl.FMerge_DatePickerThm
        Me.dtpCurrentStartDate = New FMergeControl.FMerge_DatePickerThm
        Me.dtpPrevEndDate = New FMergeControl.FMerge_DatePickerThm
        Me.dtpPrevStartDate = New FMergeControl.FMerge_DatePickerThm
        Me.btnYesDefPeriodBack = New System.Windows.Forms.Button
        Me.btnYesDefPeriodNext = New System.Windows.Forms.Button
        Me.lblPeriodHeader1 = New System.Windows.Forms.Label
        Me.pbYesDefPeriod = New System.Windows.Forms.PictureBox
        Me.grpbCompanyInfo = New System.Windows.Forms.GroupBox
        Me.txtAuditFileNo = New FMergeControl.FMerge_TextboxThm
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmbSystemType = New FMergeControl.FMerge_ComboBoxThm
        Me.lblSysParameter = New System.Windows.Forms.Label
        Me.btnCompanyInfoBack = New System.Windows.Forms.Button
        Me.btnCompanyInfoNext = New System.Windows.Forms.Button
        Me.lblCompanyHeader = New System.Windows.Forms.Label
        Me.txtCompanyRegNo = New FMergeControl.FMerge_TextboxThm
        Me.lblCoRegNo = New System.Windows.Forms.Label
        Me.txtCompanyName = New FMergeControl.FMerge_TextboxThm
        Me.lblCoName = New System.Windows.Forms.Label
        Me.pbCompanyInfo = New System.Windows.Forms.PictureBox
        Me.grpbWelcome = New System.Windows.Forms.GroupBox
        Me.lblWelcomeHeader2 = New System.Windows.Forms.Label
        Me.btnWelcomeCancel = New System.Windows.Forms.Button
        Me.btnWelcomeNext = New System.Windows.Forms.Button
        Me.lblWelcomeHeader1 = New System.Windows.Forms.Label
        Me.pbWelcome = New System.Windows.Forms.PictureBox
        Me.grpbNonBusinessIncomeTemplate = New System.Windows.Forms.GroupBox
        Me.ChkNonBuss = New FMergeControl.FMerge_CheckBox
        Me.dgvNonBusinessIncome = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.btnNonBusinessIncomeBack = New System.Windows.Forms.Button
        Me.btnNonBusinessIncomeNext = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.grpbTaxRate = New System.Windows.Forms.GroupBox
        Me.txtFrmCI = New FMergeControl.FMerge_NumberBoxThm
        Me.btnTaxRateBack = New System.Windows.Forms.Button
        Me.btnTaxRateNext = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpbFinish = New System.Windows.Forms.GroupBox
        Me.btnFinish = New System.Windows.Forms.Button
        Me.lblFinishHeader = New System.Windows.Forms.Label
        Me.pbFinish = New System.Windows.Forms.PictureBox
        Me.grpbProgress = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBarSetup = New System.Windows.Forms.ProgressBar
        Me.btnProgressBack = New System.Windows.Forms.Button
        Me.btnProgressNext = New System.Windows.Forms.Button
        Me.lblProgressHeader = New System.Windows.Forms.Label
        Me.pbProgress = New System.Windows.Forms.PictureBox
        Me.grpbServer = New System.Windows.Forms.GroupBox
        Me.rbtnNetwork = New System.Windows.Forms.RadioButton
        Me.rbtnLocal = New System.Windows.Forms.RadioButton
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtServerPassword = New FMergeControl.FMerge_TextboxThm
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtServerUserId = New FMergeControl.FMerge_TextboxThm
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtServerName = New FMergeControl.FMerge_TextboxThm
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnServerBack = New System.Windows.Forms.Button
        Me.btnServerNext = New System.Windows.Forms.Button
        Me.PictureBox14 = New System.Windows.Forms.PictureBox
        Me.pnlMain = New FMergeControl.FMerge_Panel
        Me.pbLogo = New System.Windows.Forms.PictureBox
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroup.SuspendLayout()
        Me.grpbDeferredExpenditureTemplate.SuspendLayout()
        CType(Me.dgvDeferredExpenditure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbDoubleNonTaxTemplate.SuspendLayout()
        CType(Me.dgvDoubleNonTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbDeferredIncomeTemplate.SuspendLayout()
        CType(Me.dgvDeferredIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbNonDeductTDTemplate.SuspendLayout()
        CType(Me.dgvNonDeductTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbNonDeductPDTemplate.SuspendLayout()
        CType(Me.dgvNonDeductPD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDataTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbTaxIncentive.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbPrevTaxRate.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbYesDefPeriod.SuspendLayout()
        CType(Me.pbYesDefPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbCompanyInfo.SuspendLayout()
        CType(Me.pbCompanyInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbWelcome.SuspendLayout()
        CType(Me.pbWelcome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbNonBusinessIncomeTemplate.SuspendLayout()
        CType(Me.dgvNonBusinessIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbTaxRate.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbFinish.SuspendLayout()
        CType(Me.pbFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbProgress.SuspendLayout()
        CType(Me.pbProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbServer.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider.ContainerControl = Me
        '
        'pnlGroup
        '
        Me.pnlGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlGroup.BackColor = System.Drawing.Color.Empty
        Me.pnlGroup.BackColor2 = System.Drawing.Color.Empty
        Me.pnlGroup.Controls.Add(Me.grpbDeferredExpenditureTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbDoubleNonTaxTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbDeferredIncomeTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbNonDeductTDTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbNonDeductPDTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbTaxIncentive)
        Me.pnlGroup.Controls.Add(Me.grpbPrevTaxRate)
        Me.pnlGroup.Controls.Add(Me.grpbYesDefPeriod)
        Me.pnlGroup.Controls.Add(Me.grpbCompanyInfo)
        Me.pnlGroup.Controls.Add(Me.grpbWelcome)
        Me.pnlGroup.Controls.Add(Me.grpbNonBusinessIncomeTemplate)
        Me.pnlGroup.Controls.Add(Me.grpbTaxRate)
        Me.pnlGroup.Controls.Add(Me.grpbFinish)
        Me.pnlGroup.Controls.Add(Me.grpbProgress)
        Me.pnlGroup.Controls.Add(Me.grpbServer)
        Me.pnlGroup.Location = New System.Drawing.Point(2, 100)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(738, 454)
        Me.pnlGroup.TabIndex = 0
        '
        'grpbDeferredExpenditureTemplate
        '
        Me.grpbDeferredExpenditureTemplate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.ChkDefExUnGain)
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.dgvDeferredExpenditure)
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.btnDeferredExpenditureback)
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.btnDeferredExpenditureNext)
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.Label9)
        Me.grpbDeferredExpenditureTemplate.Controls.Add(Me.PictureBox7)
        Me.grpbDeferredExpenditureTemplate.Location = New System.Drawing.Point(184, 3)
        Me.grpbDeferredExpenditureTemplate.Name = "grpbDeferredExpenditureTemplate"
        Me.grpbDeferredExpenditureTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbDeferredExpenditureTemplate.TabIndex = 19
        Me.grpbDeferredExpenditureTemplate.TabStop = False
        Me.grpbDeferredExpenditureTemplate.Visible = False
        '
        'ChkDefExUnGain
        '
        Me.ChkDefExUnGain.AutoSize = True
        Me.ChkDefExUnGain.BackColor = System.Drawing.Color.Transparent
        Me.ChkDefExUnGain.ForeColor = System.Drawing.Color.Black
        Me.ChkDefExUnGain.Location = New System.Drawing.Point(623, 57)
        Me.ChkDefExUnGain.Name = "ChkDefExUnGain"
        Me.ChkDefExUnGain.Size = New System.Drawing.Size(99, 17)
        Me.ChkDefExUnGain.TabIndex = 4
        Me.ChkDefExUnGain.Text = "Select/Clear All"
        Me.ChkDefExUnGain.UseVisualStyleBackColor = False
        '
        'dgvDeferredExpenditure
        '
        Me.dgvDeferredExpenditure.AllowUserToAddRows = False
        Me.dgvDeferredExpenditure.AllowUserToResizeColumns = False
        Me.dgvDeferredExpenditure.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvDeferredExpenditure.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDeferredExpenditure.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDeferredExpenditure.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDeferredExpenditure.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDeferredExpenditure.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDeferredExpenditure.Location = New System.Drawing.Point(229, 76)
        Me.dgvDeferredExpenditure.Name = "dgvDeferredExpenditure"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDeferredExpenditure.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDeferredExpenditure.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeferredExpenditure.Size = New System.Drawing.Size(496, 334)
        Me.dgvDeferredExpenditure.TabIndex = 1
        '
        'btnDeferredExpenditureback
        '
        Me.btnDeferredExpenditureback.Location = New System.Drawing.Point(569, 417)
        Me.btnDeferredExpenditureback.Name = "btnDeferredExpenditureback"
        Me.btnDeferredExpenditureback.Size = New System.Drawing.Size(75, 23)
        Me.btnDeferredExpenditureback.TabIndex = 3
        Me.btnDeferredExpenditureback.Text = "Back"
        Me.btnDeferredExpenditureback.UseVisualStyleBackColor = True
        '
        'btnDeferredExpenditureNext
        '
        Me.btnDeferredExpenditureNext.Location = New System.Drawing.Point(650, 417)
        Me.btnDeferredExpenditureNext.Name = "btnDeferredExpenditureNext"
        Me.btnDeferredExpenditureNext.Size = New System.Drawing.Size(75, 23)
        Me.btnDeferredExpenditureNext.TabIndex = 2
        Me.btnDeferredExpenditureNext.Text = "Next"
        Me.btnDeferredExpenditureNext.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(226, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(499, 59)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Please tick to select the accounts for Deferred Expenditures/ Unrealised Gain. Yo" & _
            "u can also create additional accounts in data input form."
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = My.Resources.Resources.fotolia_498620
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox7.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox7.TabIndex = 0
        Me.PictureBox7.TabStop = False
        '
        'grpbDoubleNonTaxTemplate
        '
        Me.grpbDoubleNonTaxTemplate.BackColor = System.Drawing.Color.Orange
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.ChkDDIncomePD)
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.dgvDoubleNonTax)
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.btnDoubleNonTaxBack)
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.btnDoubleNonTaxNext)
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.Label8)
        Me.grpbDoubleNonTaxTemplate.Controls.Add(Me.PictureBox6)
        Me.grpbDoubleNonTaxTemplate.Location = New System.Drawing.Point(160, 3)
        Me.grpbDoubleNonTaxTemplate.Name = "grpbDoubleNonTaxTemplate"
        Me.grpbDoubleNonTaxTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbDoubleNonTaxTemplate.TabIndex = 18
        Me.grpbDoubleNonTaxTemplate.TabStop = False
        Me.grpbDoubleNonTaxTemplate.Visible = False
        '
        'ChkDDIncomePD
        '
        Me.ChkDDIncomePD.AutoSize = True
        Me.ChkDDIncomePD.BackColor = System.Drawing.Color.Transparent
        Me.ChkDDIncomePD.ForeColor = System.Drawing.Color.Black
        Me.ChkDDIncomePD.Location = New System.Drawing.Point(629, 58)
        Me.ChkDDIncomePD.Name = "ChkDDIncomePD"
        Me.ChkDDIncomePD.Size = New System.Drawing.Size(99, 17)
        Me.ChkDDIncomePD.TabIndex = 4
        Me.ChkDDIncomePD.Text = "Select/Clear All"
        Me.ChkDDIncomePD.UseVisualStyleBackColor = False
        '
        'dgvDoubleNonTax
        '
        Me.dgvDoubleNonTax.AllowUserToAddRows = False
        Me.dgvDoubleNonTax.AllowUserToResizeColumns = False
        Me.dgvDoubleNonTax.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.dgvDoubleNonTax.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDoubleNonTax.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDoubleNonTax.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDoubleNonTax.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDoubleNonTax.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDoubleNonTax.Location = New System.Drawing.Point(229, 76)
        Me.dgvDoubleNonTax.Name = "dgvDoubleNonTax"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDoubleNonTax.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDoubleNonTax.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDoubleNonTax.Size = New System.Drawing.Size(502, 334)
        Me.dgvDoubleNonTax.TabIndex = 1
        '
        'btnDoubleNonTaxBack
        '
        Me.btnDoubleNonTaxBack.Location = New System.Drawing.Point(575, 417)
        Me.btnDoubleNonTaxBack.Name = "btnDoubleNonTaxBack"
        Me.btnDoubleNonTaxBack.Size = New System.Drawing.Size(75, 23)
        Me.btnDoubleNonTaxBack.TabIndex = 3
        Me.btnDoubleNonTaxBack.Text = "Back"
        Me.btnDoubleNonTaxBack.UseVisualStyleBackColor = True
        '
        'btnDoubleNonTaxNext
        '
        Me.btnDoubleNonTaxNext.Location = New System.Drawing.Point(656, 417)
        Me.btnDoubleNonTaxNext.Name = "btnDoubleNonTaxNext"
        Me.btnDoubleNonTaxNext.Size = New System.Drawing.Size(75, 23)
        Me.btnDoubleNonTaxNext.TabIndex = 2
        Me.btnDoubleNonTaxNext.Text = "Next"
        Me.btnDoubleNonTaxNext.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(226, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(505, 59)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Please tick to select the accounts for Double Deduction Item/Non Taxable Income " & _
            "(Permanent Difference). You can also create additional accounts in data input fo" & _
            "rm."
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = My.Resources.Resources.fotolia_1261865
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox6.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox6.TabIndex = 0
        Me.PictureBox6.TabStop = False
        '
        'grpbDeferredIncomeTemplate
        '
        Me.grpbDeferredIncomeTemplate.BackColor = System.Drawing.Color.Olive
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.ChkDefIncomeTD)
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.dgvDeferredIncome)
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.btnDeferredIncomeBack)
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.btnDeferredIncomeNext)
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.Label7)
        Me.grpbDeferredIncomeTemplate.Controls.Add(Me.PictureBox5)
        Me.grpbDeferredIncomeTemplate.Location = New System.Drawing.Point(144, 3)
        Me.grpbDeferredIncomeTemplate.Name = "grpbDeferredIncomeTemplate"
        Me.grpbDeferredIncomeTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbDeferredIncomeTemplate.TabIndex = 17
        Me.grpbDeferredIncomeTemplate.TabStop = False
        Me.grpbDeferredIncomeTemplate.Visible = False
        '
        'ChkDefIncomeTD
        '
        Me.ChkDefIncomeTD.AutoSize = True
        Me.ChkDefIncomeTD.BackColor = System.Drawing.Color.Transparent
        Me.ChkDefIncomeTD.ForeColor = System.Drawing.Color.Black
        Me.ChkDefIncomeTD.Location = New System.Drawing.Point(624, 56)
        Me.ChkDefIncomeTD.Name = "ChkDefIncomeTD"
        Me.ChkDefIncomeTD.Size = New System.Drawing.Size(99, 17)
        Me.ChkDefIncomeTD.TabIndex = 4
        Me.ChkDefIncomeTD.Text = "Select/Clear All"
        Me.ChkDefIncomeTD.UseVisualStyleBackColor = False
        '
        'dgvDeferredIncome
        '
        Me.dgvDeferredIncome.AllowUserToAddRows = False
        Me.dgvDeferredIncome.AllowUserToResizeColumns = False
        Me.dgvDeferredIncome.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        Me.dgvDeferredIncome.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDeferredIncome.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDeferredIncome.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvDeferredIncome.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDeferredIncome.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvDeferredIncome.Location = New System.Drawing.Point(229, 75)
        Me.dgvDeferredIncome.Name = "dgvDeferredIncome"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDeferredIncome.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvDeferredIncome.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeferredIncome.Size = New System.Drawing.Size(497, 335)
        Me.dgvDeferredIncome.TabIndex = 1
        '
        'btnDeferredIncomeBack
        '
        Me.btnDeferredIncomeBack.Location = New System.Drawing.Point(570, 418)
        Me.btnDeferredIncomeBack.Name = "btnDeferredIncomeBack"
        Me.btnDeferredIncomeBack.Size = New System.Drawing.Size(75, 23)
        Me.btnDeferredIncomeBack.TabIndex = 3
        Me.btnDeferredIncomeBack.Text = "Back"
        Me.btnDeferredIncomeBack.UseVisualStyleBackColor = True
        '
        'btnDeferredIncomeNext
        '
        Me.btnDeferredIncomeNext.Location = New System.Drawing.Point(651, 418)
        Me.btnDeferredIncomeNext.Name = "btnDeferredIncomeNext"
        Me.btnDeferredIncomeNext.Size = New System.Drawing.Size(75, 23)
        Me.btnDeferredIncomeNext.TabIndex = 2
        Me.btnDeferredIncomeNext.Text = "Next"
        Me.btnDeferredIncomeNext.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(226, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(500, 61)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Please tick to select the accounts for Deferred Income (Temporary Difference). Yo" & _
            "u can also create additional accounts in data input form."
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = My.Resources.Resources.fotolia_1564866
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox5.TabIndex = 0
        Me.PictureBox5.TabStop = False
        '
        'grpbNonDeductTDTemplate
        '
        Me.grpbNonDeductTDTemplate.BackColor = System.Drawing.Color.SteelBlue
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.ChkNonDedExpTD)
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.dgvNonDeductTD)
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.btnNonDeductTDBack)
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.btnNonDeductTDNext)
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.Label6)
        Me.grpbNonDeductTDTemplate.Controls.Add(Me.PictureBox2)
        Me.grpbNonDeductTDTemplate.Location = New System.Drawing.Point(128, 4)
        Me.grpbNonDeductTDTemplate.Name = "grpbNonDeductTDTemplate"
        Me.grpbNonDeductTDTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbNonDeductTDTemplate.TabIndex = 16
        Me.grpbNonDeductTDTemplate.TabStop = False
        Me.grpbNonDeductTDTemplate.Visible = False
        '
        'ChkNonDedExpTD
        '
        Me.ChkNonDedExpTD.AutoSize = True
        Me.ChkNonDedExpTD.BackColor = System.Drawing.Color.Transparent
        Me.ChkNonDedExpTD.ForeColor = System.Drawing.Color.Black
        Me.ChkNonDedExpTD.Location = New System.Drawing.Point(625, 59)
        Me.ChkNonDedExpTD.Name = "ChkNonDedExpTD"
        Me.ChkNonDedExpTD.Size = New System.Drawing.Size(99, 17)
        Me.ChkNonDedExpTD.TabIndex = 4
        Me.ChkNonDedExpTD.Text = "Select/Clear All"
        Me.ChkNonDedExpTD.UseVisualStyleBackColor = False
        '
        'dgvNonDeductTD
        '
        Me.dgvNonDeductTD.AllowUserToAddRows = False
        Me.dgvNonDeductTD.AllowUserToResizeColumns = False
        Me.dgvNonDeductTD.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        Me.dgvNonDeductTD.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvNonDeductTD.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonDeductTD.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvNonDeductTD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNonDeductTD.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvNonDeductTD.Location = New System.Drawing.Point(229, 77)
        Me.dgvNonDeductTD.Name = "dgvNonDeductTD"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonDeductTD.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvNonDeductTD.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNonDeductTD.Size = New System.Drawing.Size(497, 333)
        Me.dgvNonDeductTD.TabIndex = 1
        '
        'btnNonDeductTDBack
        '
        Me.btnNonDeductTDBack.Location = New System.Drawing.Point(570, 419)
        Me.btnNonDeductTDBack.Name = "btnNonDeductTDBack"
        Me.btnNonDeductTDBack.Size = New System.Drawing.Size(75, 23)
        Me.btnNonDeductTDBack.TabIndex = 3
        Me.btnNonDeductTDBack.Text = "Back"
        Me.btnNonDeductTDBack.UseVisualStyleBackColor = True
        '
        'btnNonDeductTDNext
        '
        Me.btnNonDeductTDNext.Location = New System.Drawing.Point(651, 419)
        Me.btnNonDeductTDNext.Name = "btnNonDeductTDNext"
        Me.btnNonDeductTDNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNonDeductTDNext.TabIndex = 2
        Me.btnNonDeductTDNext.Text = "Next"
        Me.btnNonDeductTDNext.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(226, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(500, 58)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Please tick to select the accounts for Non Deductible Expenses (Temporary Differe" & _
            "nce). You can also create additional accounts in data input form."
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = My.Resources.Resources.fotolia_809801
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'grpbNonDeductPDTemplate
        '
        Me.grpbNonDeductPDTemplate.BackColor = System.Drawing.Color.Thistle
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.ChkNonDedExpPD)
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.dgvNonDeductPD)
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.btnNonDeductPDBack)
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.btnNonDeductPDNext)
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.lblAccCodeHeader)
        Me.grpbNonDeductPDTemplate.Controls.Add(Me.pbDataTemplate)
        Me.grpbNonDeductPDTemplate.Location = New System.Drawing.Point(110, 5)
        Me.grpbNonDeductPDTemplate.Name = "grpbNonDeductPDTemplate"
        Me.grpbNonDeductPDTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbNonDeductPDTemplate.TabIndex = 5
        Me.grpbNonDeductPDTemplate.TabStop = False
        Me.grpbNonDeductPDTemplate.Visible = False
        '
        'ChkNonDedExpPD
        '
        Me.ChkNonDedExpPD.AutoSize = True
        Me.ChkNonDedExpPD.BackColor = System.Drawing.Color.Transparent
        Me.ChkNonDedExpPD.ForeColor = System.Drawing.Color.Black
        Me.ChkNonDedExpPD.Location = New System.Drawing.Point(624, 55)
        Me.ChkNonDedExpPD.Name = "ChkNonDedExpPD"
        Me.ChkNonDedExpPD.Size = New System.Drawing.Size(99, 17)
        Me.ChkNonDedExpPD.TabIndex = 4
        Me.ChkNonDedExpPD.Text = "Select/Clear All"
        Me.ChkNonDedExpPD.UseVisualStyleBackColor = False
        '
        'dgvNonDeductPD
        '
        Me.dgvNonDeductPD.AllowUserToAddRows = False
        Me.dgvNonDeductPD.AllowUserToResizeColumns = False
        Me.dgvNonDeductPD.AllowUserToResizeRows = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        Me.dgvNonDeductPD.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvNonDeductPD.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonDeductPD.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvNonDeductPD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNonDeductPD.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgvNonDeductPD.Location = New System.Drawing.Point(229, 75)
        Me.dgvNonDeductPD.Name = "dgvNonDeductPD"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonDeductPD.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvNonDeductPD.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNonDeductPD.Size = New System.Drawing.Size(497, 335)
        Me.dgvNonDeductPD.TabIndex = 1
        '
        'btnNonDeductPDBack
        '
        Me.btnNonDeductPDBack.Location = New System.Drawing.Point(574, 420)
        Me.btnNonDeductPDBack.Name = "btnNonDeductPDBack"
        Me.btnNonDeductPDBack.Size = New System.Drawing.Size(75, 23)
        Me.btnNonDeductPDBack.TabIndex = 3
        Me.btnNonDeductPDBack.Text = "Back"
        Me.btnNonDeductPDBack.UseVisualStyleBackColor = True
        '
        'btnNonDeductPDNext
        '
        Me.btnNonDeductPDNext.Location = New System.Drawing.Point(655, 420)
        Me.btnNonDeductPDNext.Name = "btnNonDeductPDNext"
        Me.btnNonDeductPDNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNonDeductPDNext.TabIndex = 2
        Me.btnNonDeductPDNext.Text = "Next"
        Me.btnNonDeductPDNext.UseVisualStyleBackColor = True
        '
        'lblAccCodeHeader
        '
        Me.lblAccCodeHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccCodeHeader.Location = New System.Drawing.Point(228, 12)
        Me.lblAccCodeHeader.Name = "lblAccCodeHeader"
        Me.lblAccCodeHeader.Size = New System.Drawing.Size(498, 60)
        Me.lblAccCodeHeader.TabIndex = 1
        Me.lblAccCodeHeader.Text = "Please tick to select the accounts for Non-Deductible Expenses (Permanent Differe" & _
            "nce). You can also create additional accounts in data input form."
        '
        'pbDataTemplate
        '
        Me.pbDataTemplate.BackgroundImage = My.Resources.Resources.fotolia_745090
        Me.pbDataTemplate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbDataTemplate.Location = New System.Drawing.Point(6, 12)
        Me.pbDataTemplate.Name = "pbDataTemplate"
        Me.pbDataTemplate.Size = New System.Drawing.Size(216, 428)
        Me.pbDataTemplate.TabIndex = 0
        Me.pbDataTemplate.TabStop = False
        '
        'grpbTaxIncentive
        '
        Me.grpbTaxIncentive.BackColor = System.Drawing.Color.LightCoral
        Me.grpbTaxIncentive.Controls.Add(Me.lblIAA)
        Me.grpbTaxIncentive.Controls.Add(Me.txtIAA)
        Me.grpbTaxIncentive.Controls.Add(Me.lblPrevIAA)
        Me.grpbTaxIncentive.Controls.Add(Me.txtPrevIAA)
        Me.grpbTaxIncentive.Controls.Add(Me.Label2)
        Me.grpbTaxIncentive.Controls.Add(Me.Label3)
        Me.grpbTaxIncentive.Controls.Add(Me.txtITASI)
        Me.grpbTaxIncentive.Controls.Add(Me.txtRASI)
        Me.grpbTaxIncentive.Controls.Add(Me.Label5)
        Me.grpbTaxIncentive.Controls.Add(Me.lblITA)
        Me.grpbTaxIncentive.Controls.Add(Me.lblRA)
        Me.grpbTaxIncentive.Controls.Add(Me.txtPrevITASI)
        Me.grpbTaxIncentive.Controls.Add(Me.txtPrevRASI)
        Me.grpbTaxIncentive.Controls.Add(Me.Label4)
        Me.grpbTaxIncentive.Controls.Add(Me.btnTaxIncentiveBack)
        Me.grpbTaxIncentive.Controls.Add(Me.btnTaxIncentiveNext)
        Me.grpbTaxIncentive.Controls.Add(Me.PictureBox4)
        Me.grpbTaxIncentive.Location = New System.Drawing.Point(91, 4)
        Me.grpbTaxIncentive.Name = "grpbTaxIncentive"
        Me.grpbTaxIncentive.Size = New System.Drawing.Size(10, 451)
        Me.grpbTaxIncentive.TabIndex = 15
        Me.grpbTaxIncentive.TabStop = False
        Me.grpbTaxIncentive.Visible = False
        '
        'lblIAA
        '
        Me.lblIAA.AutoSize = True
        Me.lblIAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIAA.Location = New System.Drawing.Point(256, 346)
        Me.lblIAA.Name = "lblIAA"
        Me.lblIAA.Size = New System.Drawing.Size(211, 15)
        Me.lblIAA.TabIndex = 24
        Me.lblIAA.Text = "Industrial Adjustment Allowance"
        '
        'txtIAA
        '
        Me.txtIAA.BackColor = System.Drawing.Color.Empty
        Me.txtIAA.BackColor2 = System.Drawing.Color.Empty
        Me.txtIAA.DataType = "integer"
        Me.txtIAA.DecimalPoint = CType(0, Short)
        Me.txtIAA.LabelText = "Restriction to % of Statutory Income"
        Me.txtIAA.Location = New System.Drawing.Point(237, 366)
        Me.txtIAA.MaxLength = 32767
        Me.txtIAA.Multiline = False
        Me.txtIAA.Name = "txtIAA"
        Me.txtIAA.Size = New System.Drawing.Size(301, 27)
        Me.txtIAA.TabIndex = 6
        Me.txtIAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrevIAA
        '
        Me.lblPrevIAA.AutoSize = True
        Me.lblPrevIAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevIAA.Location = New System.Drawing.Point(255, 149)
        Me.lblPrevIAA.Name = "lblPrevIAA"
        Me.lblPrevIAA.Size = New System.Drawing.Size(211, 15)
        Me.lblPrevIAA.TabIndex = 22
        Me.lblPrevIAA.Text = "Industrial Adjustment Allowance"
        '
        'txtPrevIAA
        '
        Me.txtPrevIAA.BackColor = System.Drawing.Color.Empty
        Me.txtPrevIAA.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevIAA.DataType = "integer"
        Me.txtPrevIAA.DecimalPoint = CType(0, Short)
        Me.txtPrevIAA.LabelText = "Restriction to % of Statutory Income"
        Me.txtPrevIAA.Location = New System.Drawing.Point(236, 169)
        Me.txtPrevIAA.MaxLength = 32767
        Me.txtPrevIAA.Multiline = False
        Me.txtPrevIAA.Name = "txtPrevIAA"
        Me.txtPrevIAA.Size = New System.Drawing.Size(301, 27)
        Me.txtPrevIAA.TabIndex = 3
        Me.txtPrevIAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(255, 296)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(206, 15)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Investment Tax Allowance (ITA)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(255, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(163, 15)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Reinvestment Allowance"
        '
        'txtITASI
        '
        Me.txtITASI.BackColor = System.Drawing.Color.Empty
        Me.txtITASI.BackColor2 = System.Drawing.Color.Empty
        Me.txtITASI.DataType = "integer"
        Me.txtITASI.DecimalPoint = CType(0, Short)
        Me.txtITASI.LabelText = "Restriction to % of Statutory Income"
        Me.txtITASI.Location = New System.Drawing.Point(236, 316)
        Me.txtITASI.MaxLength = 32767
        Me.txtITASI.Multiline = False
        Me.txtITASI.Name = "txtITASI"
        Me.txtITASI.Size = New System.Drawing.Size(301, 27)
        Me.txtITASI.TabIndex = 5
        Me.txtITASI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRASI
        '
        Me.txtRASI.BackColor = System.Drawing.Color.Empty
        Me.txtRASI.BackColor2 = System.Drawing.Color.Empty
        Me.txtRASI.DataType = "integer"
        Me.txtRASI.DecimalPoint = CType(0, Short)
        Me.txtRASI.LabelText = "Restriction to % of Statutory Income"
        Me.txtRASI.Location = New System.Drawing.Point(236, 262)
        Me.txtRASI.MaxLength = 32767
        Me.txtRASI.Multiline = False
        Me.txtRASI.Name = "txtRASI"
        Me.txtRASI.Size = New System.Drawing.Size(301, 27)
        Me.txtRASI.TabIndex = 4
        Me.txtRASI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(236, 215)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(405, 18)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Please specify current year tax incentive information"
        '
        'lblITA
        '
        Me.lblITA.AutoSize = True
        Me.lblITA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblITA.Location = New System.Drawing.Point(254, 98)
        Me.lblITA.Name = "lblITA"
        Me.lblITA.Size = New System.Drawing.Size(206, 15)
        Me.lblITA.TabIndex = 15
        Me.lblITA.Text = "Investment Tax Allowance (ITA)"
        '
        'lblRA
        '
        Me.lblRA.AutoSize = True
        Me.lblRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRA.Location = New System.Drawing.Point(253, 50)
        Me.lblRA.Name = "lblRA"
        Me.lblRA.Size = New System.Drawing.Size(163, 15)
        Me.lblRA.TabIndex = 14
        Me.lblRA.Text = "Reinvestment Allowance"
        '
        'txtPrevITASI
        '
        Me.txtPrevITASI.BackColor = System.Drawing.Color.Empty
        Me.txtPrevITASI.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevITASI.DataType = "integer"
        Me.txtPrevITASI.DecimalPoint = CType(0, Short)
        Me.txtPrevITASI.LabelText = "Restriction to % of Statutory Income"
        Me.txtPrevITASI.Location = New System.Drawing.Point(235, 118)
        Me.txtPrevITASI.MaxLength = 32767
        Me.txtPrevITASI.Multiline = False
        Me.txtPrevITASI.Name = "txtPrevITASI"
        Me.txtPrevITASI.Size = New System.Drawing.Size(301, 27)
        Me.txtPrevITASI.TabIndex = 2
        Me.txtPrevITASI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevRASI
        '
        Me.txtPrevRASI.BackColor = System.Drawing.Color.Empty
        Me.txtPrevRASI.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevRASI.DataType = "integer"
        Me.txtPrevRASI.DecimalPoint = CType(0, Short)
        Me.txtPrevRASI.LabelText = "Restriction to % of Statutory Income"
        Me.txtPrevRASI.Location = New System.Drawing.Point(235, 64)
        Me.txtPrevRASI.MaxLength = 32767
        Me.txtPrevRASI.Multiline = False
        Me.txtPrevRASI.Name = "txtPrevRASI"
        Me.txtPrevRASI.Size = New System.Drawing.Size(301, 27)
        Me.txtPrevRASI.TabIndex = 1
        Me.txtPrevRASI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(239, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(415, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Please specify previous year tax incentive information"
        '
        'btnTaxIncentiveBack
        '
        Me.btnTaxIncentiveBack.Location = New System.Drawing.Point(569, 416)
        Me.btnTaxIncentiveBack.Name = "btnTaxIncentiveBack"
        Me.btnTaxIncentiveBack.Size = New System.Drawing.Size(75, 23)
        Me.btnTaxIncentiveBack.TabIndex = 8
        Me.btnTaxIncentiveBack.Text = "Back"
        Me.btnTaxIncentiveBack.UseVisualStyleBackColor = True
        '
        'btnTaxIncentiveNext
        '
        Me.btnTaxIncentiveNext.Location = New System.Drawing.Point(650, 416)
        Me.btnTaxIncentiveNext.Name = "btnTaxIncentiveNext"
        Me.btnTaxIncentiveNext.Size = New System.Drawing.Size(75, 23)
        Me.btnTaxIncentiveNext.TabIndex = 7
        Me.btnTaxIncentiveNext.Text = "Next"
        Me.btnTaxIncentiveNext.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.j0403582
        Me.PictureBox4.InitialImage = Nothing
        Me.PictureBox4.Location = New System.Drawing.Point(6, 10)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(216, 436)
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'grpbPrevTaxRate
        '
        Me.grpbPrevTaxRate.BackColor = System.Drawing.Color.Silver
        Me.grpbPrevTaxRate.Controls.Add(Me.txtAboveCI)
        Me.grpbPrevTaxRate.Controls.Add(Me.Label1)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtAverageTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtAboveTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtFromTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtToCI)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevAverageTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevAboveTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevAboveCI)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevFromTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevToCI)
        Me.grpbPrevTaxRate.Controls.Add(Me.txtPrevFrmCI)
        Me.grpbPrevTaxRate.Controls.Add(Me.lblStatutoryTaxRate)
        Me.grpbPrevTaxRate.Controls.Add(Me.btnPrevTaxRateBack)
        Me.grpbPrevTaxRate.Controls.Add(Me.btnPrevTaxRateNext)
        Me.grpbPrevTaxRate.Controls.Add(Me.PictureBox3)
        Me.grpbPrevTaxRate.Location = New System.Drawing.Point(61, 4)
        Me.grpbPrevTaxRate.Name = "grpbPrevTaxRate"
        Me.grpbPrevTaxRate.Size = New System.Drawing.Size(10, 451)
        Me.grpbPrevTaxRate.TabIndex = 13
        Me.grpbPrevTaxRate.TabStop = False
        Me.grpbPrevTaxRate.Visible = False
        '
        'txtAboveCI
        '
        Me.txtAboveCI.BackColor = System.Drawing.Color.Empty
        Me.txtAboveCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtAboveCI.DataType = "integer"
        Me.txtAboveCI.DecimalPoint = CType(0, Short)
        Me.txtAboveCI.Enabled = False
        Me.txtAboveCI.LabelText = "Above Chargeable Income"
        Me.txtAboveCI.Location = New System.Drawing.Point(253, 313)
        Me.txtAboveCI.MaxLength = 32767
        Me.txtAboveCI.Multiline = False
        Me.txtAboveCI.Name = "txtAboveCI"
        Me.txtAboveCI.Size = New System.Drawing.Size(249, 27)
        Me.txtAboveCI.TabIndex = 8
        Me.txtAboveCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(230, 203)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(349, 18)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Please specify current year statutory tax rate"
        '
        'txtAverageTaxRate
        '
        Me.txtAverageTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtAverageTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtAverageTaxRate.DataType = "numeric"
        Me.txtAverageTaxRate.DecimalPoint = CType(0, Short)
        Me.txtAverageTaxRate.LabelText = "Average Tax Rate             "
        Me.txtAverageTaxRate.Location = New System.Drawing.Point(255, 378)
        Me.txtAverageTaxRate.MaxLength = 32767
        Me.txtAverageTaxRate.Multiline = False
        Me.txtAverageTaxRate.Name = "txtAverageTaxRate"
        Me.txtAverageTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtAverageTaxRate.TabIndex = 10
        Me.txtAverageTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAboveTaxRate
        '
        Me.txtAboveTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtAboveTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtAboveTaxRate.DataType = "numeric"
        Me.txtAboveTaxRate.DecimalPoint = CType(0, Short)
        Me.txtAboveTaxRate.LabelText = "Tax Rate                           "
        Me.txtAboveTaxRate.Location = New System.Drawing.Point(255, 346)
        Me.txtAboveTaxRate.MaxLength = 32767
        Me.txtAboveTaxRate.Multiline = False
        Me.txtAboveTaxRate.Name = "txtAboveTaxRate"
        Me.txtAboveTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtAboveTaxRate.TabIndex = 9
        Me.txtAboveTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFromTaxRate
        '
        Me.txtFromTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtFromTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtFromTaxRate.DataType = "numeric"
        Me.txtFromTaxRate.DecimalPoint = CType(0, Short)
        Me.txtFromTaxRate.LabelText = "Tax Rate                           "
        Me.txtFromTaxRate.Location = New System.Drawing.Point(254, 266)
        Me.txtFromTaxRate.MaxLength = 32767
        Me.txtFromTaxRate.Multiline = False
        Me.txtFromTaxRate.Name = "txtFromTaxRate"
        Me.txtFromTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtFromTaxRate.TabIndex = 7
        Me.txtFromTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtToCI
        '
        Me.txtToCI.BackColor = System.Drawing.Color.Empty
        Me.txtToCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtToCI.DataType = "integer"
        Me.txtToCI.DecimalPoint = CType(0, Short)
        Me.txtToCI.LabelText = "Up To                               "
        Me.txtToCI.Location = New System.Drawing.Point(255, 232)
        Me.txtToCI.MaxLength = 32767
        Me.txtToCI.Multiline = False
        Me.txtToCI.Name = "txtToCI"
        Me.txtToCI.Size = New System.Drawing.Size(249, 27)
        Me.txtToCI.TabIndex = 6
        Me.txtToCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevAverageTaxRate
        '
        Me.txtPrevAverageTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtPrevAverageTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevAverageTaxRate.DataType = "numeric"
        Me.txtPrevAverageTaxRate.DecimalPoint = CType(0, Short)
        Me.txtPrevAverageTaxRate.LabelText = "Average Tax Rate             "
        Me.txtPrevAverageTaxRate.Location = New System.Drawing.Point(254, 171)
        Me.txtPrevAverageTaxRate.MaxLength = 32767
        Me.txtPrevAverageTaxRate.Multiline = False
        Me.txtPrevAverageTaxRate.Name = "txtPrevAverageTaxRate"
        Me.txtPrevAverageTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevAverageTaxRate.TabIndex = 5
        Me.txtPrevAverageTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevAboveTaxRate
        '
        Me.txtPrevAboveTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtPrevAboveTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevAboveTaxRate.DataType = "numeric"
        Me.txtPrevAboveTaxRate.DecimalPoint = CType(0, Short)
        Me.txtPrevAboveTaxRate.LabelText = "Tax Rate                           "
        Me.txtPrevAboveTaxRate.Location = New System.Drawing.Point(256, 138)
        Me.txtPrevAboveTaxRate.MaxLength = 32767
        Me.txtPrevAboveTaxRate.Multiline = False
        Me.txtPrevAboveTaxRate.Name = "txtPrevAboveTaxRate"
        Me.txtPrevAboveTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevAboveTaxRate.TabIndex = 4
        Me.txtPrevAboveTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevAboveCI
        '
        Me.txtPrevAboveCI.BackColor = System.Drawing.Color.Empty
        Me.txtPrevAboveCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevAboveCI.DataType = "integer"
        Me.txtPrevAboveCI.DecimalPoint = CType(0, Short)
        Me.txtPrevAboveCI.Enabled = False
        Me.txtPrevAboveCI.LabelText = "Above Chargeable Income"
        Me.txtPrevAboveCI.Location = New System.Drawing.Point(254, 107)
        Me.txtPrevAboveCI.MaxLength = 32767
        Me.txtPrevAboveCI.Multiline = False
        Me.txtPrevAboveCI.Name = "txtPrevAboveCI"
        Me.txtPrevAboveCI.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevAboveCI.TabIndex = 3
        Me.txtPrevAboveCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevFromTaxRate
        '
        Me.txtPrevFromTaxRate.BackColor = System.Drawing.Color.Empty
        Me.txtPrevFromTaxRate.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevFromTaxRate.DataType = "numeric"
        Me.txtPrevFromTaxRate.DecimalPoint = CType(0, Short)
        Me.txtPrevFromTaxRate.LabelText = "Tax Rate                           "
        Me.txtPrevFromTaxRate.Location = New System.Drawing.Point(254, 67)
        Me.txtPrevFromTaxRate.MaxLength = 32767
        Me.txtPrevFromTaxRate.Multiline = False
        Me.txtPrevFromTaxRate.Name = "txtPrevFromTaxRate"
        Me.txtPrevFromTaxRate.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevFromTaxRate.TabIndex = 2
        Me.txtPrevFromTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevToCI
        '
        Me.txtPrevToCI.BackColor = System.Drawing.Color.Empty
        Me.txtPrevToCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevToCI.DataType = "integer"
        Me.txtPrevToCI.DecimalPoint = CType(0, Short)
        Me.txtPrevToCI.LabelText = "Up To                                "
        Me.txtPrevToCI.Location = New System.Drawing.Point(254, 35)
        Me.txtPrevToCI.MaxLength = 32767
        Me.txtPrevToCI.Multiline = False
        Me.txtPrevToCI.Name = "txtPrevToCI"
        Me.txtPrevToCI.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevToCI.TabIndex = 1
        Me.txtPrevToCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrevFrmCI
        '
        Me.txtPrevFrmCI.BackColor = System.Drawing.Color.Empty
        Me.txtPrevFrmCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevFrmCI.DataType = "integer"
        Me.txtPrevFrmCI.DecimalPoint = CType(0, Short)
        Me.txtPrevFrmCI.Enabled = False
        Me.txtPrevFrmCI.LabelText = "From Chargeable Income  "
        Me.txtPrevFrmCI.Location = New System.Drawing.Point(237, 417)
        Me.txtPrevFrmCI.MaxLength = 32767
        Me.txtPrevFrmCI.Multiline = False
        Me.txtPrevFrmCI.Name = "txtPrevFrmCI"
        Me.txtPrevFrmCI.Size = New System.Drawing.Size(249, 27)
        Me.txtPrevFrmCI.TabIndex = 11
        Me.txtPrevFrmCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrevFrmCI.Visible = False
        '
        'lblStatutoryTaxRate
        '
        Me.lblStatutoryTaxRate.AutoSize = True
        Me.lblStatutoryTaxRate.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatutoryTaxRate.Location = New System.Drawing.Point(226, 12)
        Me.lblStatutoryTaxRate.Name = "lblStatutoryTaxRate"
        Me.lblStatutoryTaxRate.Size = New System.Drawing.Size(359, 18)
        Me.lblStatutoryTaxRate.TabIndex = 8
        Me.lblStatutoryTaxRate.Text = "Please specify previous year statutory tax rate"
        '
        'btnPrevTaxRateBack
        '
        Me.btnPrevTaxRateBack.Location = New System.Drawing.Point(575, 414)
        Me.btnPrevTaxRateBack.Name = "btnPrevTaxRateBack"
        Me.btnPrevTaxRateBack.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevTaxRateBack.TabIndex = 13
        Me.btnPrevTaxRateBack.Text = "Back"
        Me.btnPrevTaxRateBack.UseVisualStyleBackColor = True
        '
        'btnPrevTaxRateNext
        '
        Me.btnPrevTaxRateNext.Location = New System.Drawing.Point(656, 414)
        Me.btnPrevTaxRateNext.Name = "btnPrevTaxRateNext"
        Me.btnPrevTaxRateNext.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevTaxRateNext.TabIndex = 12
        Me.btnPrevTaxRateNext.Text = "Next"
        Me.btnPrevTaxRateNext.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.fotolia_164036
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(4, 9)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(216, 436)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'grpbYesDefPeriod
        '
        Me.grpbYesDefPeriod.BackColor = System.Drawing.Color.Lavender
        Me.grpbYesDefPeriod.Controls.Add(Me.txtCurrentFiscalYear)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtPrevFiscalYear)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblPeriodHeader2)
        Me.grpbYesDefPeriod.Controls.Add(Me.dtpCurrentEndDate)
        Me.grpbYesDefPeriod.Controls.Add(Me.dtpCurrentStartDate)
        Me.grpbYesDefPeriod.Controls.Add(Me.dtpPrevEndDate)
        Me.grpbYesDefPeriod.Controls.Add(Me.dtpPrevStartDate)
        Me.grpbYesDefPeriod.Controls.Add(Me.btnYesDefPeriodBack)
        Me.grpbYesDefPeriod.Controls.Add(Me.btnYesDefPeriodNext)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblPeriodHeader1)
        Me.grpbYesDefPeriod.Controls.Add(Me.pbYesDefPeriod)
        Me.grpbYesDefPeriod.Location = New System.Drawing.Point(41, 5)
        Me.grpbYesDefPeriod.Name = "grpbYesDefPeriod"
        Me.grpbYesDefPeriod.Size = New System.Drawing.Size(10, 451)
        Me.grpbYesDefPeriod.TabIndex = 3
        Me.grpbYesDefPeriod.TabStop = False
        Me.grpbYesDefPeriod.Visible = False
        '
        'txtCurrentFiscalYear
        '
        Me.txtCurrentFiscalYear.BackColor = System.Drawing.Color.Empty
        Me.txtCurrentFiscalYear.BackColor2 = System.Drawing.Color.Empty
        Me.txtCurrentFiscalYear.DataType = Nothing
        Me.txtCurrentFiscalYear.DecimalPoint = CType(0, Short)
        Me.txtCurrentFiscalYear.LabelText = "Financial Year"
        Me.txtCurrentFiscalYear.Location = New System.Drawing.Point(262, 250)
        Me.txtCurrentFiscalYear.MaxLength = 32767
        Me.txtCurrentFiscalYear.Multiline = False
        Me.txtCurrentFiscalYear.Name = "txtCurrentFiscalYear"
        Me.txtCurrentFiscalYear.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentFiscalYear.Size = New System.Drawing.Size(294, 29)
        Me.txtCurrentFiscalYear.TabIndex = 4
        '
        'txtPrevFiscalYear
        '
        Me.txtPrevFiscalYear.BackColor = System.Drawing.Color.Empty
        Me.txtPrevFiscalYear.BackColor2 = System.Drawing.Color.Empty
        Me.txtPrevFiscalYear.DataType = Nothing
        Me.txtPrevFiscalYear.DecimalPoint = CType(0, Short)
        Me.txtPrevFiscalYear.LabelText = "Financial Year"
        Me.txtPrevFiscalYear.Location = New System.Drawing.Point(262, 58)
        Me.txtPrevFiscalYear.MaxLength = 32767
        Me.txtPrevFiscalYear.Multiline = False
        Me.txtPrevFiscalYear.Name = "txtPrevFiscalYear"
        Me.txtPrevFiscalYear.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPrevFiscalYear.Size = New System.Drawing.Size(274, 29)
        Me.txtPrevFiscalYear.TabIndex = 1
        '
        'lblPeriodHeader2
        '
        Me.lblPeriodHeader2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodHeader2.Location = New System.Drawing.Point(226, 196)
        Me.lblPeriodHeader2.Name = "lblPeriodHeader2"
        Me.lblPeriodHeader2.Size = New System.Drawing.Size(490, 49)
        Me.lblPeriodHeader2.TabIndex = 16
        Me.lblPeriodHeader2.Text = "Please specify start and end date of current financial year"
        '
        'dtpCurrentEndDate
        '
        Me.dtpCurrentEndDate.BackColor = System.Drawing.Color.Empty
        Me.dtpCurrentEndDate.BackColor2 = System.Drawing.Color.Empty
        Me.dtpCurrentEndDate.LabelText = "End Date       "
        Me.dtpCurrentEndDate.Location = New System.Drawing.Point(262, 326)
        Me.dtpCurrentEndDate.Name = "dtpCurrentEndDate"
        Me.dtpCurrentEndDate.Size = New System.Drawing.Size(294, 29)
        Me.dtpCurrentEndDate.TabIndex = 6
        Me.dtpCurrentEndDate.Value = "12-05-2006 1:47:50 PM"
        '
        'dtpCurrentStartDate
        '
        Me.dtpCurrentStartDate.BackColor = System.Drawing.Color.Empty
        Me.dtpCurrentStartDate.BackColor2 = System.Drawing.Color.Empty
        Me.dtpCurrentStartDate.Enabled = False
        Me.dtpCurrentStartDate.LabelText = "Start Date      "
        Me.dtpCurrentStartDate.Location = New System.Drawing.Point(262, 287)
        Me.dtpCurrentStartDate.Name = "dtpCurrentStartDate"
        Me.dtpCurrentStartDate.Size = New System.Drawing.Size(294, 29)
        Me.dtpCurrentStartDate.TabIndex = 5
        Me.dtpCurrentStartDate.Value = "12-05-2006 1:47:50 PM"
        '
        'dtpPrevEndDate
        '
        Me.dtpPrevEndDate.BackColor = System.Drawing.Color.Empty
        Me.dtpPrevEndDate.BackColor2 = System.Drawing.Color.Empty
        Me.dtpPrevEndDate.LabelText = "End Date       "
        Me.dtpPrevEndDate.Location = New System.Drawing.Point(262, 133)
        Me.dtpPrevEndDate.Name = "dtpPrevEndDate"
        Me.dtpPrevEndDate.Size = New System.Drawing.Size(271, 29)
        Me.dtpPrevEndDate.TabIndex = 3
        Me.dtpPrevEndDate.Value = "12-05-2006 1:47:50 PM"
        '
        'dtpPrevStartDate
        '
        Me.dtpPrevStartDate.BackColor = System.Drawing.Color.Empty
        Me.dtpPrevStartDate.BackColor2 = System.Drawing.Color.Empty
        Me.dtpPrevStartDate.LabelText = "Start Date      "
        Me.dtpPrevStartDate.Location = New System.Drawing.Point(262, 95)
        Me.dtpPrevStartDate.Name = "dtpPrevStartDate"
        Me.dtpPrevStartDate.Size = New System.Drawing.Size(274, 29)
        Me.dtpPrevStartDate.TabIndex = 2
        Me.dtpPrevStartDate.Value = "12-05-2006 1:47:50 PM"
        '
        'btnYesDefPeriodBack
        '
        Me.btnYesDefPeriodBack.Location = New System.Drawing.Point(551, 418)
        Me.btnYesDefPeriodBack.Name = "btnYesDefPeriodBack"
        Me.btnYesDefPeriodBack.Size = New System.Drawing.Size(75, 23)
        Me.btnYesDefPeriodBack.TabIndex = 8
        Me.btnYesDefPeriodBack.Text = "Back"
        Me.btnYesDefPeriodBack.UseVisualStyleBackColor = True
        '
        'btnYesDefPeriodNext
        '
        Me.btnYesDefPeriodNext.Location = New System.Drawing.Point(641, 418)
        Me.btnYesDefPeriodNext.Name = "btnYesDefPeriodNext"
        Me.btnYesDefPeriodNext.Size = New System.Drawing.Size(75, 23)
        Me.btnYesDefPeriodNext.TabIndex = 7
        Me.btnYesDefPeriodNext.Text = "Next"
        Me.btnYesDefPeriodNext.UseVisualStyleBackColor = True
        '
        'lblPeriodHeader1
        '
        Me.lblPeriodHeader1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodHeader1.Location = New System.Drawing.Point(226, 16)
        Me.lblPeriodHeader1.Name = "lblPeriodHeader1"
        Me.lblPeriodHeader1.Size = New System.Drawing.Size(490, 49)
        Me.lblPeriodHeader1.TabIndex = 1
        Me.lblPeriodHeader1.Text = "Please specify start and end date of Previous financial year"
        '
        'pbYesDefPeriod
        '
        Me.pbYesDefPeriod.BackgroundImage = My.Resources.Resources.fotolia_821885
        Me.pbYesDefPeriod.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbYesDefPeriod.Location = New System.Drawing.Point(6, 12)
        Me.pbYesDefPeriod.Name = "pbYesDefPeriod"
        Me.pbYesDefPeriod.Size = New System.Drawing.Size(216, 428)
        Me.pbYesDefPeriod.TabIndex = 0
        Me.pbYesDefPeriod.TabStop = False
        '
        'grpbCompanyInfo
        '
        Me.grpbCompanyInfo.BackColor = System.Drawing.Color.Honeydew
        Me.grpbCompanyInfo.Controls.Add(Me.txtAuditFileNo)
        Me.grpbCompanyInfo.Controls.Add(Me.Label21)
        Me.grpbCompanyInfo.Controls.Add(Me.cmbSystemType)
        Me.grpbCompanyInfo.Controls.Add(Me.lblSysParameter)
        Me.grpbCompanyInfo.Controls.Add(Me.btnCompanyInfoBack)
        Me.grpbCompanyInfo.Controls.Add(Me.btnCompanyInfoNext)
        Me.grpbCompanyInfo.Controls.Add(Me.lblCompanyHeader)
        Me.grpbCompanyInfo.Controls.Add(Me.txtCompanyRegNo)
        Me.grpbCompanyInfo.Controls.Add(Me.lblCoRegNo)
        Me.grpbCompanyInfo.Controls.Add(Me.txtCompanyName)
        Me.grpbCompanyInfo.Controls.Add(Me.lblCoName)
        Me.grpbCompanyInfo.Controls.Add(Me.pbCompanyInfo)
        Me.grpbCompanyInfo.Location = New System.Drawing.Point(22, 5)
        Me.grpbCompanyInfo.Name = "grpbCompanyInfo"
        Me.grpbCompanyInfo.Size = New System.Drawing.Size(10, 446)
        Me.grpbCompanyInfo.TabIndex = 0
        Me.grpbCompanyInfo.TabStop = False
        Me.grpbCompanyInfo.Visible = False
        '
        'txtAuditFileNo
        '
        Me.txtAuditFileNo.BackColor = System.Drawing.Color.Empty
        Me.txtAuditFileNo.BackColor2 = System.Drawing.Color.Empty
        Me.txtAuditFileNo.DataType = Nothing
        Me.txtAuditFileNo.DecimalPoint = CType(0, Short)
        Me.txtAuditFileNo.LabelText = "Audit File No.                  "
        Me.txtAuditFileNo.Location = New System.Drawing.Point(242, 332)
        Me.txtAuditFileNo.MaxLength = 32767
        Me.txtAuditFileNo.Multiline = False
        Me.txtAuditFileNo.Name = "txtAuditFileNo"
        Me.txtAuditFileNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAuditFileNo.Size = New System.Drawing.Size(402, 29)
        Me.txtAuditFileNo.TabIndex = 4
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(239, 315)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(236, 14)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Please specify the audit file no. (Optional)"
        '
        'cmbSystemType
        '
        Me.cmbSystemType.BackColor = System.Drawing.Color.Empty
        Me.cmbSystemType.BackColor2 = System.Drawing.Color.Empty
        Me.cmbSystemType.DataSource = Nothing
        Me.cmbSystemType.DisplayMember = ""
        Me.cmbSystemType.DropDownStyle = FMergeControl.FMerge_ComboBoxThm.DropDwonStyle.DropDownList
        Me.cmbSystemType.FormattingEnabled = True
        Me.cmbSystemType.LabelText = "Transaction Mode"
        Me.cmbSystemType.Location = New System.Drawing.Point(242, 271)
        Me.cmbSystemType.Name = "cmbSystemType"
        Me.cmbSystemType.SelectedText = ""
        Me.cmbSystemType.SelectedValue = Nothing
        Me.cmbSystemType.Size = New System.Drawing.Size(413, 29)
        Me.cmbSystemType.TabIndex = 3
        Me.cmbSystemType.ValueMember = ""
        '
        'lblSysParameter
        '
        Me.lblSysParameter.AutoSize = True
        Me.lblSysParameter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysParameter.Location = New System.Drawing.Point(239, 248)
        Me.lblSysParameter.Name = "lblSysParameter"
        Me.lblSysParameter.Size = New System.Drawing.Size(392, 14)
        Me.lblSysParameter.TabIndex = 8
        Me.lblSysParameter.Text = "Please specify whether the Transaction Mode is Yearly or Periodically ?"
        '
        'btnCompanyInfoBack
        '
        Me.btnCompanyInfoBack.Location = New System.Drawing.Point(569, 417)
        Me.btnCompanyInfoBack.Name = "btnCompanyInfoBack"
        Me.btnCompanyInfoBack.Size = New System.Drawing.Size(75, 23)
        Me.btnCompanyInfoBack.TabIndex = 6
        Me.btnCompanyInfoBack.Text = "Back"
        Me.btnCompanyInfoBack.UseVisualStyleBackColor = True
        '
        'btnCompanyInfoNext
        '
        Me.btnCompanyInfoNext.Location = New System.Drawing.Point(650, 417)
        Me.btnCompanyInfoNext.Name = "btnCompanyInfoNext"
        Me.btnCompanyInfoNext.Size = New System.Drawing.Size(75, 23)
        Me.btnCompanyInfoNext.TabIndex = 5
        Me.btnCompanyInfoNext.Text = "Next"
        Me.btnCompanyInfoNext.UseVisualStyleBackColor = True
        '
        'lblCompanyHeader
        '
        Me.lblCompanyHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyHeader.Location = New System.Drawing.Point(239, 16)
        Me.lblCompanyHeader.Name = "lblCompanyHeader"
        Me.lblCompanyHeader.Size = New System.Drawing.Size(486, 61)
        Me.lblCompanyHeader.TabIndex = 5
        Me.lblCompanyHeader.Text = "FinDeferTax requires Company Information for creating a new company, kindly fill i" & _
            "n the following information in order to create a new company"
        '
        'txtCompanyRegNo
        '
        Me.txtCompanyRegNo.BackColor = System.Drawing.Color.Empty
        Me.txtCompanyRegNo.BackColor2 = System.Drawing.Color.Empty
        Me.txtCompanyRegNo.DataType = Nothing
        Me.txtCompanyRegNo.DecimalPoint = CType(0, Short)
        Me.txtCompanyRegNo.LabelText = "Company Registration No"
        Me.txtCompanyRegNo.Location = New System.Drawing.Point(242, 195)
        Me.txtCompanyRegNo.MaxLength = 32767
        Me.txtCompanyRegNo.Multiline = False
        Me.txtCompanyRegNo.Name = "txtCompanyRegNo"
        Me.txtCompanyRegNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCompanyRegNo.Size = New System.Drawing.Size(402, 29)
        Me.txtCompanyRegNo.TabIndex = 2
        '
        'lblCoRegNo
        '
        Me.lblCoRegNo.AutoSize = True
        Me.lblCoRegNo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoRegNo.Location = New System.Drawing.Point(239, 178)
        Me.lblCoRegNo.Name = "lblCoRegNo"
        Me.lblCoRegNo.Size = New System.Drawing.Size(241, 14)
        Me.lblCoRegNo.TabIndex = 3
        Me.lblCoRegNo.Text = "Please specify the company registration no"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.BackColor = System.Drawing.Color.Empty
        Me.txtCompanyName.BackColor2 = System.Drawing.Color.Empty
        Me.txtCompanyName.DataType = Nothing
        Me.txtCompanyName.DecimalPoint = CType(0, Short)
        Me.txtCompanyName.LabelText = "Company Name               "
        Me.txtCompanyName.Location = New System.Drawing.Point(242, 126)
        Me.txtCompanyName.MaxLength = 32767
        Me.txtCompanyName.Multiline = False
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCompanyName.Size = New System.Drawing.Size(402, 29)
        Me.txtCompanyName.TabIndex = 1
        '
        'lblCoName
        '
        Me.lblCoName.AutoSize = True
        Me.lblCoName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoName.Location = New System.Drawing.Point(239, 107)
        Me.lblCoName.Name = "lblCoName"
        Me.lblCoName.Size = New System.Drawing.Size(295, 14)
        Me.lblCoName.TabIndex = 1
        Me.lblCoName.Text = "What is the company name for using in FinDeferTax "
        '
        'pbCompanyInfo
        '
        Me.pbCompanyInfo.BackgroundImage = My.Resources.Resources.fotolia_6893
        Me.pbCompanyInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbCompanyInfo.Location = New System.Drawing.Point(6, 12)
        Me.pbCompanyInfo.Name = "pbCompanyInfo"
        Me.pbCompanyInfo.Size = New System.Drawing.Size(216, 428)
        Me.pbCompanyInfo.TabIndex = 0
        Me.pbCompanyInfo.TabStop = False
        '
        'grpbWelcome
        '
        Me.grpbWelcome.BackColor = System.Drawing.Color.LightSteelBlue
        Me.grpbWelcome.Controls.Add(Me.lblWelcomeHeader2)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeCancel)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeNext)
        Me.grpbWelcome.Controls.Add(Me.lblWelcomeHeader1)
        Me.grpbWelcome.Controls.Add(Me.pbWelcome)
        Me.grpbWelcome.Location = New System.Drawing.Point(7, 5)
        Me.grpbWelcome.Name = "grpbWelcome"
        Me.grpbWelcome.Size = New System.Drawing.Size(10, 448)
        Me.grpbWelcome.TabIndex = 6
        Me.grpbWelcome.TabStop = False
        Me.grpbWelcome.Visible = False
        '
        'lblWelcomeHeader2
        '
        Me.lblWelcomeHeader2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeHeader2.Location = New System.Drawing.Point(225, 54)
        Me.lblWelcomeHeader2.Name = "lblWelcomeHeader2"
        Me.lblWelcomeHeader2.Size = New System.Drawing.Size(491, 88)
        Me.lblWelcomeHeader2.TabIndex = 8
        Me.lblWelcomeHeader2.Text = resources.GetString("lblWelcomeHeader2.Text")
        '
        'btnWelcomeCancel
        '
        Me.btnWelcomeCancel.Location = New System.Drawing.Point(558, 417)
        Me.btnWelcomeCancel.Name = "btnWelcomeCancel"
        Me.btnWelcomeCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeCancel.TabIndex = 2
        Me.btnWelcomeCancel.Text = "Cancel"
        Me.btnWelcomeCancel.UseVisualStyleBackColor = True
        '
        'btnWelcomeNext
        '
        Me.btnWelcomeNext.Location = New System.Drawing.Point(639, 417)
        Me.btnWelcomeNext.Name = "btnWelcomeNext"
        Me.btnWelcomeNext.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeNext.TabIndex = 1
        Me.btnWelcomeNext.Text = "Next"
        Me.btnWelcomeNext.UseVisualStyleBackColor = True
        '
        'lblWelcomeHeader1
        '
        Me.lblWelcomeHeader1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeHeader1.Location = New System.Drawing.Point(226, 16)
        Me.lblWelcomeHeader1.Name = "lblWelcomeHeader1"
        Me.lblWelcomeHeader1.Size = New System.Drawing.Size(442, 49)
        Me.lblWelcomeHeader1.TabIndex = 1
        Me.lblWelcomeHeader1.Text = "Welcome to FinDeferTax New Company Setup Wizard"
        '
        'pbWelcome
        '
        Me.pbWelcome.BackgroundImage = My.Resources.Resources.fotolia_1856196
        Me.pbWelcome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbWelcome.InitialImage = Nothing
        Me.pbWelcome.Location = New System.Drawing.Point(6, 12)
        Me.pbWelcome.Name = "pbWelcome"
        Me.pbWelcome.Size = New System.Drawing.Size(216, 427)
        Me.pbWelcome.TabIndex = 0
        Me.pbWelcome.TabStop = False
        '
        'grpbNonBusinessIncomeTemplate
        '
        Me.grpbNonBusinessIncomeTemplate.BackColor = System.Drawing.Color.LightSalmon
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.ChkNonBuss)
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.dgvNonBusinessIncome)
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.btnNonBusinessIncomeBack)
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.btnNonBusinessIncomeNext)
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.Label10)
        Me.grpbNonBusinessIncomeTemplate.Controls.Add(Me.PictureBox8)
        Me.grpbNonBusinessIncomeTemplate.Location = New System.Drawing.Point(201, 3)
        Me.grpbNonBusinessIncomeTemplate.Name = "grpbNonBusinessIncomeTemplate"
        Me.grpbNonBusinessIncomeTemplate.Size = New System.Drawing.Size(10, 451)
        Me.grpbNonBusinessIncomeTemplate.TabIndex = 20
        Me.grpbNonBusinessIncomeTemplate.TabStop = False
        Me.grpbNonBusinessIncomeTemplate.Visible = False
        '
        'ChkNonBuss
        '
        Me.ChkNonBuss.AutoSize = True
        Me.ChkNonBuss.BackColor = System.Drawing.Color.Transparent
        Me.ChkNonBuss.ForeColor = System.Drawing.Color.Black
        Me.ChkNonBuss.Location = New System.Drawing.Point(624, 56)
        Me.ChkNonBuss.Name = "ChkNonBuss"
        Me.ChkNonBuss.Size = New System.Drawing.Size(99, 17)
        Me.ChkNonBuss.TabIndex = 4
        Me.ChkNonBuss.Text = "Select/Clear All"
        Me.ChkNonBuss.UseVisualStyleBackColor = False
        '
        'dgvNonBusinessIncome
        '
        Me.dgvNonBusinessIncome.AllowUserToAddRows = False
        Me.dgvNonBusinessIncome.AllowUserToResizeColumns = False
        Me.dgvNonBusinessIncome.AllowUserToResizeRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.White
        Me.dgvNonBusinessIncome.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvNonBusinessIncome.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonBusinessIncome.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvNonBusinessIncome.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNonBusinessIncome.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgvNonBusinessIncome.Location = New System.Drawing.Point(229, 76)
        Me.dgvNonBusinessIncome.Name = "dgvNonBusinessIncome"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNonBusinessIncome.RowHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvNonBusinessIncome.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNonBusinessIncome.Size = New System.Drawing.Size(497, 334)
        Me.dgvNonBusinessIncome.TabIndex = 1
        '
        'btnNonBusinessIncomeBack
        '
        Me.btnNonBusinessIncomeBack.Location = New System.Drawing.Point(570, 417)
        Me.btnNonBusinessIncomeBack.Name = "btnNonBusinessIncomeBack"
        Me.btnNonBusinessIncomeBack.Size = New System.Drawing.Size(75, 23)
        Me.btnNonBusinessIncomeBack.TabIndex = 3
        Me.btnNonBusinessIncomeBack.Text = "Back"
        Me.btnNonBusinessIncomeBack.UseVisualStyleBackColor = True
        '
        'btnNonBusinessIncomeNext
        '
        Me.btnNonBusinessIncomeNext.Location = New System.Drawing.Point(651, 417)
        Me.btnNonBusinessIncomeNext.Name = "btnNonBusinessIncomeNext"
        Me.btnNonBusinessIncomeNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNonBusinessIncomeNext.TabIndex = 2
        Me.btnNonBusinessIncomeNext.Text = "Next"
        Me.btnNonBusinessIncomeNext.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(226, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(500, 59)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Please tick to select the accounts for Non-Business Income. You can also create a" & _
            "dditional accounts in data input form."
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = My.Resources.Resources.fotolia_1549811
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox8.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox8.TabIndex = 0
        Me.PictureBox8.TabStop = False
        '
        'grpbTaxRate
        '
        Me.grpbTaxRate.BackColor = System.Drawing.Color.Maroon
        Me.grpbTaxRate.Controls.Add(Me.txtFrmCI)
        Me.grpbTaxRate.Controls.Add(Me.btnTaxRateBack)
        Me.grpbTaxRate.Controls.Add(Me.btnTaxRateNext)
        Me.grpbTaxRate.Controls.Add(Me.PictureBox1)
        Me.grpbTaxRate.Location = New System.Drawing.Point(76, 5)
        Me.grpbTaxRate.Name = "grpbTaxRate"
        Me.grpbTaxRate.Size = New System.Drawing.Size(10, 451)
        Me.grpbTaxRate.TabIndex = 14
        Me.grpbTaxRate.TabStop = False
        Me.grpbTaxRate.Visible = False
        '
        'txtFrmCI
        '
        Me.txtFrmCI.BackColor = System.Drawing.Color.Empty
        Me.txtFrmCI.BackColor2 = System.Drawing.Color.Empty
        Me.txtFrmCI.DataType = "integer"
        Me.txtFrmCI.DecimalPoint = CType(0, Short)
        Me.txtFrmCI.Enabled = False
        Me.txtFrmCI.LabelText = "From Chargeable Income  "
        Me.txtFrmCI.Location = New System.Drawing.Point(242, 53)
        Me.txtFrmCI.MaxLength = 32767
        Me.txtFrmCI.Multiline = False
        Me.txtFrmCI.Name = "txtFrmCI"
        Me.txtFrmCI.Size = New System.Drawing.Size(249, 27)
        Me.txtFrmCI.TabIndex = 1
        Me.txtFrmCI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFrmCI.Visible = False
        '
        'btnTaxRateBack
        '
        Me.btnTaxRateBack.Location = New System.Drawing.Point(506, 414)
        Me.btnTaxRateBack.Name = "btnTaxRateBack"
        Me.btnTaxRateBack.Size = New System.Drawing.Size(75, 23)
        Me.btnTaxRateBack.TabIndex = 3
        Me.btnTaxRateBack.Text = "Back"
        Me.btnTaxRateBack.UseVisualStyleBackColor = True
        '
        'btnTaxRateNext
        '
        Me.btnTaxRateNext.Location = New System.Drawing.Point(587, 414)
        Me.btnTaxRateNext.Name = "btnTaxRateNext"
        Me.btnTaxRateNext.Size = New System.Drawing.Size(75, 23)
        Me.btnTaxRateNext.TabIndex = 2
        Me.btnTaxRateNext.Text = "Next"
        Me.btnTaxRateNext.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.j0405000
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(4, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 436)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'grpbFinish
        '
        Me.grpbFinish.BackColor = System.Drawing.Color.AliceBlue
        Me.grpbFinish.Controls.Add(Me.btnFinish)
        Me.grpbFinish.Controls.Add(Me.lblFinishHeader)
        Me.grpbFinish.Controls.Add(Me.pbFinish)
        Me.grpbFinish.Location = New System.Drawing.Point(371, 2)
        Me.grpbFinish.Name = "grpbFinish"
        Me.grpbFinish.Size = New System.Drawing.Size(10, 451)
        Me.grpbFinish.TabIndex = 8
        Me.grpbFinish.TabStop = False
        Me.grpbFinish.Visible = False
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(650, 421)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 23)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'lblFinishHeader
        '
        Me.lblFinishHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishHeader.Location = New System.Drawing.Point(226, 16)
        Me.lblFinishHeader.Name = "lblFinishHeader"
        Me.lblFinishHeader.Size = New System.Drawing.Size(442, 32)
        Me.lblFinishHeader.TabIndex = 1
        Me.lblFinishHeader.Text = "New company setup completed. Thank You"
        '
        'pbFinish
        '
        Me.pbFinish.BackgroundImage = My.Resources.Resources.fotolia_57749
        Me.pbFinish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbFinish.Location = New System.Drawing.Point(6, 12)
        Me.pbFinish.Name = "pbFinish"
        Me.pbFinish.Size = New System.Drawing.Size(216, 428)
        Me.pbFinish.TabIndex = 0
        Me.pbFinish.TabStop = False
        '
        'grpbProgress
        '
        Me.grpbProgress.BackColor = System.Drawing.Color.LavenderBlush
        Me.grpbProgress.Controls.Add(Me.lblStatus)
        Me.grpbProgress.Controls.Add(Me.ProgressBarSetup)
        Me.grpbProgress.Controls.Add(Me.btnProgressBack)
        Me.grpbProgress.Controls.Add(Me.btnProgressNext)
        Me.grpbProgress.Controls.Add(Me.lblProgressHeader)
        Me.grpbProgress.Controls.Add(Me.pbProgress)
        Me.grpbProgress.Location = New System.Drawing.Point(350, 3)
        Me.grpbProgress.Name = "grpbProgress"
        Me.grpbProgress.Size = New System.Drawing.Size(10, 451)
        Me.grpbProgress.TabIndex = 7
        Me.grpbProgress.TabStop = False
        Me.grpbProgress.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(233, 48)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(421, 195)
        Me.lblStatus.TabIndex = 9
        '
        'ProgressBarSetup
        '
        Me.ProgressBarSetup.Location = New System.Drawing.Point(228, 416)
        Me.ProgressBarSetup.Name = "ProgressBarSetup"
        Me.ProgressBarSetup.Size = New System.Drawing.Size(495, 23)
        Me.ProgressBarSetup.TabIndex = 8
        '
        'btnProgressBack
        '
        Me.btnProgressBack.Location = New System.Drawing.Point(567, 387)
        Me.btnProgressBack.Name = "btnProgressBack"
        Me.btnProgressBack.Size = New System.Drawing.Size(75, 23)
        Me.btnProgressBack.TabIndex = 2
        Me.btnProgressBack.Text = "Back"
        Me.btnProgressBack.UseVisualStyleBackColor = True
        Me.btnProgressBack.Visible = False
        '
        'btnProgressNext
        '
        Me.btnProgressNext.Location = New System.Drawing.Point(648, 387)
        Me.btnProgressNext.Name = "btnProgressNext"
        Me.btnProgressNext.Size = New System.Drawing.Size(75, 23)
        Me.btnProgressNext.TabIndex = 1
        Me.btnProgressNext.Text = "Next"
        Me.btnProgressNext.UseVisualStyleBackColor = True
        Me.btnProgressNext.Visible = False
        '
        'lblProgressHeader
        '
        Me.lblProgressHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgressHeader.Location = New System.Drawing.Point(226, 16)
        Me.lblProgressHeader.Name = "lblProgressHeader"
        Me.lblProgressHeader.Size = New System.Drawing.Size(442, 32)
        Me.lblProgressHeader.TabIndex = 1
        Me.lblProgressHeader.Text = "Setup in progress, please wait. .........."
        '
        'pbProgress
        '
        Me.pbProgress.BackgroundImage = My.Resources.Resources.fotolia_899770
        Me.pbProgress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbProgress.Location = New System.Drawing.Point(6, 12)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(216, 428)
        Me.pbProgress.TabIndex = 0
        Me.pbProgress.TabStop = False
        '
        'grpbServer
        '
        Me.grpbServer.BackColor = System.Drawing.Color.DarkSlateBlue
        Me.grpbServer.Controls.Add(Me.rbtnNetwork)
        Me.grpbServer.Controls.Add(Me.rbtnLocal)
        Me.grpbServer.Controls.Add(Me.Label20)
        Me.grpbServer.Controls.Add(Me.txtServerPassword)
        Me.grpbServer.Controls.Add(Me.Label17)
        Me.grpbServer.Controls.Add(Me.txtServerUserId)
        Me.grpbServer.Controls.Add(Me.Label18)
        Me.grpbServer.Controls.Add(Me.txtServerName)
        Me.grpbServer.Controls.Add(Me.Label19)
        Me.grpbServer.Controls.Add(Me.Label16)
        Me.grpbServer.Controls.Add(Me.btnServerBack)
        Me.grpbServer.Controls.Add(Me.btnServerNext)
        Me.grpbServer.Controls.Add(Me.PictureBox14)
        Me.grpbServer.Location = New System.Drawing.Point(333, 5)
        Me.grpbServer.Name = "grpbServer"
        Me.grpbServer.Size = New System.Drawing.Size(10, 446)
        Me.grpbServer.TabIndex = 26
        Me.grpbServer.TabStop = False
        Me.grpbServer.Visible = False
        '
        'rbtnNetwork
        '
        Me.rbtnNetwork.AutoSize = True
        Me.rbtnNetwork.Location = New System.Drawing.Point(335, 68)
        Me.rbtnNetwork.Name = "rbtnNetwork"
        Me.rbtnNetwork.Size = New System.Drawing.Size(65, 17)
        Me.rbtnNetwork.TabIndex = 1
        Me.rbtnNetwork.Text = "Network"
        Me.rbtnNetwork.UseVisualStyleBackColor = True
        '
        'rbtnLocal
        '
        Me.rbtnLocal.AutoSize = True
        Me.rbtnLocal.Checked = True
        Me.rbtnLocal.Location = New System.Drawing.Point(231, 67)
        Me.rbtnLocal.Name = "rbtnLocal"
        Me.rbtnLocal.Size = New System.Drawing.Size(51, 17)
        Me.rbtnLocal.TabIndex = 1
        Me.rbtnLocal.TabStop = True
        Me.rbtnLocal.Text = "Local"
        Me.rbtnLocal.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(225, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(234, 14)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "FinDefer Tax runiing at Local or Netowrk?"
        '
        'txtServerPassword
        '
        Me.txtServerPassword.BackColor = System.Drawing.Color.Empty
        Me.txtServerPassword.BackColor2 = System.Drawing.Color.Empty
        Me.txtServerPassword.DataType = Nothing
        Me.txtServerPassword.DecimalPoint = CType(0, Short)
        Me.txtServerPassword.LabelText = "Password       "
        Me.txtServerPassword.Location = New System.Drawing.Point(228, 238)
        Me.txtServerPassword.MaxLength = 32767
        Me.txtServerPassword.Multiline = False
        Me.txtServerPassword.Name = "txtServerPassword"
        Me.txtServerPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtServerPassword.Size = New System.Drawing.Size(402, 29)
        Me.txtServerPassword.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(225, 217)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(314, 14)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "Please provide server password for login to FinDefer Tax"
        '
        'txtServerUserId
        '
        Me.txtServerUserId.BackColor = System.Drawing.Color.Empty
        Me.txtServerUserId.BackColor2 = System.Drawing.Color.Empty
        Me.txtServerUserId.DataType = Nothing
        Me.txtServerUserId.DecimalPoint = CType(0, Short)
        Me.txtServerUserId.LabelText = "User Id          "
        Me.txtServerUserId.Location = New System.Drawing.Point(228, 172)
        Me.txtServerUserId.MaxLength = 32767
        Me.txtServerUserId.Multiline = False
        Me.txtServerUserId.Name = "txtServerUserId"
        Me.txtServerUserId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtServerUserId.Size = New System.Drawing.Size(402, 29)
        Me.txtServerUserId.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(225, 155)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(301, 14)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Please provide server user Id for login to FinDefer Tax"
        '
        'txtServerName
        '
        Me.txtServerName.BackColor = System.Drawing.Color.Empty
        Me.txtServerName.BackColor2 = System.Drawing.Color.Empty
        Me.txtServerName.DataType = Nothing
        Me.txtServerName.DecimalPoint = CType(0, Short)
        Me.txtServerName.Enabled = False
        Me.txtServerName.LabelText = "Server Name "
        Me.txtServerName.Location = New System.Drawing.Point(228, 114)
        Me.txtServerName.MaxLength = 32767
        Me.txtServerName.Multiline = False
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtServerName.Size = New System.Drawing.Size(402, 29)
        Me.txtServerName.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(225, 95)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(256, 14)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "What is server name for using in FinDefer Tax"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(235, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(423, 24)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Please specified FinDefer Tax server"
        '
        'btnServerBack
        '
        Me.btnServerBack.Location = New System.Drawing.Point(564, 416)
        Me.btnServerBack.Name = "btnServerBack"
        Me.btnServerBack.Size = New System.Drawing.Size(75, 23)
        Me.btnServerBack.TabIndex = 6
        Me.btnServerBack.Text = "Back"
        Me.btnServerBack.UseVisualStyleBackColor = True
        '
        'btnServerNext
        '
        Me.btnServerNext.Location = New System.Drawing.Point(645, 416)
        Me.btnServerNext.Name = "btnServerNext"
        Me.btnServerNext.Size = New System.Drawing.Size(75, 23)
        Me.btnServerNext.TabIndex = 5
        Me.btnServerNext.Text = "Next"
        Me.btnServerNext.UseVisualStyleBackColor = True
        '
        'PictureBox14
        '
        Me.PictureBox14.BackgroundImage = My.Resources.Resources.fotolia_1957311
        Me.PictureBox14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox14.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox14.TabIndex = 0
        Me.PictureBox14.TabStop = False
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.Empty
        Me.pnlMain.BackColor2 = System.Drawing.Color.Empty
        Me.pnlMain.Controls.Add(Me.pbLogo)
        Me.pnlMain.Location = New System.Drawing.Point(2, 5)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(745, 557)
        Me.pnlMain.TabIndex = 0
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(3, 4)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(735, 90)
        Me.pbLogo.TabIndex = 1
        Me.pbLogo.TabStop = False
        '
        'W_NewCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 566)
        Me.Controls.Add(Me.pnlGroup)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "W_NewCompany"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Company Setup Wizard"
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroup.ResumeLayout(False)
        Me.grpbDeferredExpenditureTemplate.ResumeLayout(False)
        Me.grpbDeferredExpenditureTemplate.PerformLayout()
        CType(Me.dgvDeferredExpenditure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbDoubleNonTaxTemplate.ResumeLayout(False)
        Me.grpbDoubleNonTaxTemplate.PerformLayout()
        CType(Me.dgvDoubleNonTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbDeferredIncomeTemplate.ResumeLayout(False)
        Me.grpbDeferredIncomeTemplate.PerformLayout()
        CType(Me.dgvDeferredIncome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbNonDeductTDTemplate.ResumeLayout(False)
        Me.grpbNonDeductTDTemplate.PerformLayout()
        CType(Me.dgvNonDeductTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbNonDeductPDTemplate.ResumeLayout(False)
        Me.grpbNonDeductPDTemplate.PerformLayout()
        CType(Me.dgvNonDeductPD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDataTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbTaxIncentive.ResumeLayout(False)
        Me.grpbTaxIncentive.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbPrevTaxRate.ResumeLayout(False)
        Me.grpbPrevTaxRate.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbYesDefPeriod.ResumeLayout(False)
        CType(Me.pbYesDefPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbCompanyInfo.ResumeLayout(False)
        Me.grpbCompanyInfo.PerformLayout()
        CType(Me.pbCompanyInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbWelcome.ResumeLayout(False)
        CType(Me.pbWelcome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbNonBusinessIncomeTemplate.ResumeLayout(False)
        Me.grpbNonBusinessIncomeTemplate.PerformLayout()
        CType(Me.dgvNonBusinessIncome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbTaxRate.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbFinish.ResumeLayout(False)
        CType(Me.pbFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbProgress.ResumeLayout(False)
        CType(Me.pbProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbServer.ResumeLayout(False)
        Me.grpbServer.PerformLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
