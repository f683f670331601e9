Partial Class W_WorkFlow
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(W_WorkFlow))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grpbWelcome = New System.Windows.Forms.GroupBox()
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblWelcomeHeader2 = New System.Windows.Forms.Label()
        Me.btnWelcomeCancel = New System.Windows.Forms.Button()
        Me.btnWelcomeNext = New System.Windows.Forms.Button()
        Me.lblWelcomeHeader1 = New System.Windows.Forms.Label()
        Me.pbWelcome = New System.Windows.Forms.PictureBox()
        Me.grpbFinish = New System.Windows.Forms.GroupBox()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.lblFinishHeader = New System.Windows.Forms.Label()
        Me.pbFinish = New System.Windows.Forms.PictureBox()
        Me.grpbDisposal = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnDisposal = New System.Windows.Forms.Button()
        Me.btnDisposalBack = New System.Windows.Forms.Button()
        Me.btnDisposalNext = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.grpbProgress = New System.Windows.Forms.GroupBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBarSetup = New System.Windows.Forms.ProgressBar()
        Me.btnProgressBack = New System.Windows.Forms.Button()
        Me.btnProgressNext = New System.Windows.Forms.Button()
        Me.lblProgressHeader = New System.Windows.Forms.Label()
        Me.pbProgress = New System.Windows.Forms.PictureBox()
        Me.grpbQandNQ = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tabQualiDetails = New System.Windows.Forms.TabControl()
        Me.tabAtCost = New System.Windows.Forms.TabPage()
        Me.txtNonQualiACTransfer = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACTransfer = New System.Windows.Forms.Label()
        Me.txtNonQualiACDisposal = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACDisposal = New System.Windows.Forms.Label()
        Me.txtQualiACTransfer = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACTransfer = New System.Windows.Forms.Label()
        Me.txtQualiACDisposal = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACDisposal = New System.Windows.Forms.Label()
        Me.txtNonQualiACBalCF = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACBalCF = New System.Windows.Forms.Label()
        Me.txtNonQualiACAdditions = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACAdditions = New System.Windows.Forms.Label()
        Me.txtNonQualiACHistoricalAdj = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACHistoricalAdj = New System.Windows.Forms.Label()
        Me.txtNonQualiACBalBF = New FMergeControl.FMerge_NumberBox()
        Me.lblNonACBalBF = New System.Windows.Forms.Label()
        Me.lblNonQualifying = New System.Windows.Forms.Label()
        Me.lblQualifying = New System.Windows.Forms.Label()
        Me.txtQualiACBalCF = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACBalCF = New System.Windows.Forms.Label()
        Me.txtQualiACAdditions = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACAdditions = New System.Windows.Forms.Label()
        Me.txtQualiACHistoricalAdj = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACHistoricalAdj = New System.Windows.Forms.Label()
        Me.txtQualiACBalBF = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiACBalBF = New System.Windows.Forms.Label()
        Me.tabDep = New System.Windows.Forms.TabPage()
        Me.btnQualiPercent = New System.Windows.Forms.Button()
        Me.txtNonQualiDepTransfer = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepTransfer = New System.Windows.Forms.Label()
        Me.txtNonQualiDepDisposal = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepDisposal = New System.Windows.Forms.Label()
        Me.txtQualiDepTransfer = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepTransfer = New System.Windows.Forms.Label()
        Me.txtQualiDepDisposal = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepDisposal = New System.Windows.Forms.Label()
        Me.txtNonQualiDepBalCF = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepBalCF = New System.Windows.Forms.Label()
        Me.txtNonQualiDepAdditions = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepAdditions = New System.Windows.Forms.Label()
        Me.txtNonQualiDepHistoricalAdj = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepHistoricalAdj = New System.Windows.Forms.Label()
        Me.txtNonQualiDepBalBF = New FMergeControl.FMerge_NumberBox()
        Me.lblNonQualiDepBalBF = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtQualiDepBalCF = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepBalCF = New System.Windows.Forms.Label()
        Me.txtQualiDepAdditions = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepAdditions = New System.Windows.Forms.Label()
        Me.txtQualiDepHistoricalAdj = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepHistoricalAdj = New System.Windows.Forms.Label()
        Me.txtQualiDepBalBF = New FMergeControl.FMerge_NumberBox()
        Me.lblQualiDepBalBF = New System.Windows.Forms.Label()
        Me.txtQA_DEP = New FMergeControl.FMerge_NumberBox()
        Me.txtTotalAdd_DEP = New FMergeControl.FMerge_NumberBox()
        Me.txtQHA_DEP = New FMergeControl.FMerge_NumberBox()
        Me.txtTotalHA_DEP = New FMergeControl.FMerge_NumberBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQA_AC = New FMergeControl.FMerge_NumberBox()
        Me.txtTotalHA_AC = New FMergeControl.FMerge_NumberBox()
        Me.txtTotalAdd_AC = New FMergeControl.FMerge_NumberBox()
        Me.txtQHA_AC = New FMergeControl.FMerge_NumberBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblHA_DEP = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblHA_AC = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnQandNQBack = New System.Windows.Forms.Button()
        Me.btnQandNQNext = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.grpbMainCat = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnMainCatBack = New System.Windows.Forms.Button()
        Me.btnMainCatNext = New System.Windows.Forms.Button()
        Me.lblCompanyHeader = New System.Windows.Forms.Label()
        Me.txtMainCat = New FMergeControl.FMerge_TextboxThm()
        Me.lblCoName = New System.Windows.Forms.Label()
        Me.pbCompanyInfo = New System.Windows.Forms.PictureBox()
        Me.grpbSubCat = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.rdbtnFin = New System.Windows.Forms.RadioButton()
        Me.rdbtnOwn = New System.Windows.Forms.RadioButton()
        Me.btnSubCatBack = New System.Windows.Forms.Button()
        Me.btnSubCatNext = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCoRegNo = New System.Windows.Forms.Label()
        Me.txtSubCat = New FMergeControl.FMerge_TextboxThm()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.grpbTransfer = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tabTransferDetail = New System.Windows.Forms.TabControl()
        Me.tabpAtCost = New System.Windows.Forms.TabPage()
        Me.lblAmountAtCost = New System.Windows.Forms.Label()
        Me.txtAmountAtCost2 = New FMergeControl.FMerge_NumberBox()
        Me.lblFromAtCost = New System.Windows.Forms.Label()
        Me.txtAmountAtCost1 = New FMergeControl.FMerge_NumberBox()
        Me.lblToAtCost = New System.Windows.Forms.Label()
        Me.cmbToAtCost2 = New FMergeControl.FMerge_ComboBox()
        Me.cmbFromAtCost1 = New FMergeControl.FMerge_ComboBox()
        Me.cmbFromAtCost2 = New FMergeControl.FMerge_ComboBox()
        Me.cmbToAtCost1 = New FMergeControl.FMerge_ComboBox()
        Me.tabpDepreciation = New System.Windows.Forms.TabPage()
        Me.lblAmountDepreciation = New System.Windows.Forms.Label()
        Me.lblFromDepreciation = New System.Windows.Forms.Label()
        Me.txtAmountDepreciation2 = New FMergeControl.FMerge_NumberBox()
        Me.lblToDepreciation = New System.Windows.Forms.Label()
        Me.txtAmountDepreciation1 = New FMergeControl.FMerge_NumberBox()
        Me.cmbFromDepreciation1 = New FMergeControl.FMerge_ComboBox()
        Me.cmbToDepreciation2 = New FMergeControl.FMerge_ComboBox()
        Me.cmbToDepreciation1 = New FMergeControl.FMerge_ComboBox()
        Me.cmbFromDepreciation2 = New FMergeControl.FMerge_ComboBox()
        Me.txtTotalTransfer = New FMergeControl.FMerge_NumberBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnTransferBack = New System.Windows.Forms.Button()
        Me.btnTransferNext = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.grpbWelcome.SuspendLayout()
        CType(Me.pbWelcome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbFinish.SuspendLayout()
        CType(Me.pbFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbDisposal.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbProgress.SuspendLayout()
        CType(Me.pbProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbQandNQ.SuspendLayout()
        Me.tabQualiDetails.SuspendLayout()
        Me.tabAtCost.SuspendLayout()
        Me.tabDep.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbMainCat.SuspendLayout()
        CType(Me.pbCompanyInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbSubCat.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbTransfer.SuspendLayout()
        Me.tabTransferDetail.SuspendLayout()
        Me.tabpAtCost.SuspendLayout()
        Me.tabpDepreciation.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 578)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.grpbWelcome)
        Me.Panel3.Controls.Add(Me.grpbFinish)
        Me.Panel3.Controls.Add(Me.grpbDisposal)
        Me.Panel3.Controls.Add(Me.grpbProgress)
        Me.Panel3.Controls.Add(Me.grpbQandNQ)
        Me.Panel3.Controls.Add(Me.grpbMainCat)
        Me.Panel3.Controls.Add(Me.grpbSubCat)
        Me.Panel3.Controls.Add(Me.grpbTransfer)
        Me.Panel3.Location = New System.Drawing.Point(3, 109)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(732, 466)
        Me.Panel3.TabIndex = 1
        '
        'grpbWelcome
        '
        Me.grpbWelcome.BackColor = System.Drawing.Color.LightSteelBlue
        Me.grpbWelcome.Controls.Add(Me.cmbPeriod)
        Me.grpbWelcome.Controls.Add(Me.lblPeriod)
        Me.grpbWelcome.Controls.Add(Me.lblWelcomeHeader2)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeCancel)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeNext)
        Me.grpbWelcome.Controls.Add(Me.lblWelcomeHeader1)
        Me.grpbWelcome.Controls.Add(Me.pbWelcome)
        Me.grpbWelcome.Location = New System.Drawing.Point(7, 9)
        Me.grpbWelcome.Name = "grpbWelcome"
        Me.grpbWelcome.Size = New System.Drawing.Size(10, 448)
        Me.grpbWelcome.TabIndex = 7
        Me.grpbWelcome.TabStop = False
        Me.grpbWelcome.Visible = False
        '
        'cmbPeriod
        '
        Me.cmbPeriod.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(375, 214)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(258, 21)
        Me.cmbPeriod.TabIndex = 1
        Me.cmbPeriod.Tag = "FiscalMonth"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(280, 214)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 67
        Me.lblPeriod.Text = "Period"
        '
        'lblWelcomeHeader2
        '
        Me.lblWelcomeHeader2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeHeader2.Location = New System.Drawing.Point(225, 54)
        Me.lblWelcomeHeader2.Name = "lblWelcomeHeader2"
        Me.lblWelcomeHeader2.Size = New System.Drawing.Size(491, 86)
        Me.lblWelcomeHeader2.TabIndex = 8
        Me.lblWelcomeHeader2.Text = resources.GetString("lblWelcomeHeader2.Text")
        '
        'btnWelcomeCancel
        '
        Me.btnWelcomeCancel.Location = New System.Drawing.Point(558, 417)
        Me.btnWelcomeCancel.Name = "btnWelcomeCancel"
        Me.btnWelcomeCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeCancel.TabIndex = 3
        Me.btnWelcomeCancel.Text = "Cancel"
        Me.btnWelcomeCancel.UseVisualStyleBackColor = True
        '
        'btnWelcomeNext
        '
        Me.btnWelcomeNext.Location = New System.Drawing.Point(639, 417)
        Me.btnWelcomeNext.Name = "btnWelcomeNext"
        Me.btnWelcomeNext.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeNext.TabIndex = 2
        Me.btnWelcomeNext.Text = "Next"
        Me.btnWelcomeNext.UseVisualStyleBackColor = True
        '
        'lblWelcomeHeader1
        '
        Me.lblWelcomeHeader1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeHeader1.Location = New System.Drawing.Point(226, 16)
        Me.lblWelcomeHeader1.Name = "lblWelcomeHeader1"
        Me.lblWelcomeHeader1.Size = New System.Drawing.Size(466, 22)
        Me.lblWelcomeHeader1.TabIndex = 1
        Me.lblWelcomeHeader1.Text = "Welcome to Wizard for Property, Plant and Equipment"
        '
        'pbWelcome
        '
        Me.pbWelcome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbWelcome.Image = My.Resources.Resources.fotolia_1856196
        Me.pbWelcome.InitialImage = Nothing
        Me.pbWelcome.Location = New System.Drawing.Point(6, 12)
        Me.pbWelcome.Name = "pbWelcome"
        Me.pbWelcome.Size = New System.Drawing.Size(216, 427)
        Me.pbWelcome.TabIndex = 0
        Me.pbWelcome.TabStop = False
        '
        'grpbFinish
        '
        Me.grpbFinish.BackColor = System.Drawing.Color.AliceBlue
        Me.grpbFinish.Controls.Add(Me.btnFinish)
        Me.grpbFinish.Controls.Add(Me.lblFinishHeader)
        Me.grpbFinish.Controls.Add(Me.pbFinish)
        Me.grpbFinish.Location = New System.Drawing.Point(121, 8)
        Me.grpbFinish.Name = "grpbFinish"
        Me.grpbFinish.Size = New System.Drawing.Size(10, 451)
        Me.grpbFinish.TabIndex = 11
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
        Me.lblFinishHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishHeader.Location = New System.Drawing.Point(233, 15)
        Me.lblFinishHeader.Name = "lblFinishHeader"
        Me.lblFinishHeader.Size = New System.Drawing.Size(393, 64)
        Me.lblFinishHeader.TabIndex = 1
        Me.lblFinishHeader.Text = "Wizard for Property, Plant and Equipment completed. Thank You."
        '
        'pbFinish
        '
        Me.pbFinish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbFinish.Image = My.Resources.Resources.fotolia_164036
        Me.pbFinish.Location = New System.Drawing.Point(6, 12)
        Me.pbFinish.Name = "pbFinish"
        Me.pbFinish.Size = New System.Drawing.Size(216, 428)
        Me.pbFinish.TabIndex = 0
        Me.pbFinish.TabStop = False
        '
        'grpbDisposal
        '
        Me.grpbDisposal.BackColor = System.Drawing.Color.HotPink
        Me.grpbDisposal.Controls.Add(Me.Label25)
        Me.grpbDisposal.Controls.Add(Me.btnDisposal)
        Me.grpbDisposal.Controls.Add(Me.btnDisposalBack)
        Me.grpbDisposal.Controls.Add(Me.btnDisposalNext)
        Me.grpbDisposal.Controls.Add(Me.Label13)
        Me.grpbDisposal.Controls.Add(Me.Label14)
        Me.grpbDisposal.Controls.Add(Me.PictureBox4)
        Me.grpbDisposal.Location = New System.Drawing.Point(103, 11)
        Me.grpbDisposal.Name = "grpbDisposal"
        Me.grpbDisposal.Size = New System.Drawing.Size(10, 446)
        Me.grpbDisposal.TabIndex = 9
        Me.grpbDisposal.TabStop = False
        Me.grpbDisposal.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(238, 19)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(460, 57)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Qualifying and Non Qualifying Expenditure Transaction " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "– Disposal/Written Off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(With Compu" & _
            "tation of Balancing Allowances/Charges)"
        '
        'btnDisposal
        '
        Me.btnDisposal.FlatAppearance.BorderSize = 0
        Me.btnDisposal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisposal.ForeColor = System.Drawing.Color.Black
        Me.btnDisposal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDisposal.Location = New System.Drawing.Point(377, 278)
        Me.btnDisposal.Name = "btnDisposal"
        Me.btnDisposal.Size = New System.Drawing.Size(199, 100)
        Me.btnDisposal.TabIndex = 7
        Me.btnDisposal.UseVisualStyleBackColor = True
        '
        'btnDisposalBack
        '
        Me.btnDisposalBack.Location = New System.Drawing.Point(569, 417)
        Me.btnDisposalBack.Name = "btnDisposalBack"
        Me.btnDisposalBack.Size = New System.Drawing.Size(75, 23)
        Me.btnDisposalBack.TabIndex = 6
        Me.btnDisposalBack.Text = "Back"
        Me.btnDisposalBack.UseVisualStyleBackColor = True
        Me.btnDisposalBack.Visible = False
        '
        'btnDisposalNext
        '
        Me.btnDisposalNext.Location = New System.Drawing.Point(650, 417)
        Me.btnDisposalNext.Name = "btnDisposalNext"
        Me.btnDisposalNext.Size = New System.Drawing.Size(75, 23)
        Me.btnDisposalNext.TabIndex = 5
        Me.btnDisposalNext.Text = "Next"
        Me.btnDisposalNext.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label13.Location = New System.Drawing.Point(239, 83)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(486, 81)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(239, 191)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(447, 70)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = resources.GetString("Label14.Text")
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox4.Image = My.Resources.Resources.fotolia_809801
        Me.PictureBox4.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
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
        Me.grpbProgress.Location = New System.Drawing.Point(87, 8)
        Me.grpbProgress.Name = "grpbProgress"
        Me.grpbProgress.Size = New System.Drawing.Size(10, 451)
        Me.grpbProgress.TabIndex = 8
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
        Me.lblProgressHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgressHeader.Location = New System.Drawing.Point(226, 16)
        Me.lblProgressHeader.Name = "lblProgressHeader"
        Me.lblProgressHeader.Size = New System.Drawing.Size(442, 32)
        Me.lblProgressHeader.TabIndex = 1
        Me.lblProgressHeader.Text = "Saving your data, please wait ..........."
        '
        'pbProgress
        '
        Me.pbProgress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbProgress.Image = My.Resources.Resources.fotolia_1033789
        Me.pbProgress.InitialImage = Nothing
        Me.pbProgress.Location = New System.Drawing.Point(6, 12)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(216, 428)
        Me.pbProgress.TabIndex = 0
        Me.pbProgress.TabStop = False
        '
        'grpbQandNQ
        '
        Me.grpbQandNQ.BackColor = System.Drawing.Color.NavajoWhite
        Me.grpbQandNQ.Controls.Add(Me.Label23)
        Me.grpbQandNQ.Controls.Add(Me.tabQualiDetails)
        Me.grpbQandNQ.Controls.Add(Me.txtQA_DEP)
        Me.grpbQandNQ.Controls.Add(Me.txtTotalAdd_DEP)
        Me.grpbQandNQ.Controls.Add(Me.txtQHA_DEP)
        Me.grpbQandNQ.Controls.Add(Me.txtTotalHA_DEP)
        Me.grpbQandNQ.Controls.Add(Me.Label17)
        Me.grpbQandNQ.Controls.Add(Me.Label12)
        Me.grpbQandNQ.Controls.Add(Me.txtQA_AC)
        Me.grpbQandNQ.Controls.Add(Me.txtTotalHA_AC)
        Me.grpbQandNQ.Controls.Add(Me.txtTotalAdd_AC)
        Me.grpbQandNQ.Controls.Add(Me.txtQHA_AC)
        Me.grpbQandNQ.Controls.Add(Me.Label11)
        Me.grpbQandNQ.Controls.Add(Me.lblHA_DEP)
        Me.grpbQandNQ.Controls.Add(Me.Label9)
        Me.grpbQandNQ.Controls.Add(Me.lblHA_AC)
        Me.grpbQandNQ.Controls.Add(Me.Label7)
        Me.grpbQandNQ.Controls.Add(Me.btnQandNQBack)
        Me.grpbQandNQ.Controls.Add(Me.btnQandNQNext)
        Me.grpbQandNQ.Controls.Add(Me.Label3)
        Me.grpbQandNQ.Controls.Add(Me.Label5)
        Me.grpbQandNQ.Controls.Add(Me.PictureBox2)
        Me.grpbQandNQ.Location = New System.Drawing.Point(55, 9)
        Me.grpbQandNQ.Name = "grpbQandNQ"
        Me.grpbQandNQ.Size = New System.Drawing.Size(10, 446)
        Me.grpbQandNQ.TabIndex = 3
        Me.grpbQandNQ.TabStop = False
        Me.grpbQandNQ.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(238, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(455, 38)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "Qualifying and Non Qualifying Expenditure Transaction" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " – Opening Balance and Addition"
        '
        'tabQualiDetails
        '
        Me.tabQualiDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabQualiDetails.Controls.Add(Me.tabAtCost)
        Me.tabQualiDetails.Controls.Add(Me.tabDep)
        Me.tabQualiDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabQualiDetails.Location = New System.Drawing.Point(244, 388)
        Me.tabQualiDetails.Name = "tabQualiDetails"
        Me.tabQualiDetails.SelectedIndex = 0
        Me.tabQualiDetails.Size = New System.Drawing.Size(0, 45)
        Me.tabQualiDetails.TabIndex = 20
        Me.tabQualiDetails.TabStop = False
        Me.tabQualiDetails.Visible = False
        '
        'tabAtCost
        '
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.lblNonACTransfer)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.lblNonACDisposal)
        Me.tabAtCost.Controls.Add(Me.txtQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.lblQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.txtQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.lblQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.lblNonACBalCF)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.lblNonACAdditions)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.lblNonACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACBalBF)
        Me.tabAtCost.Controls.Add(Me.lblNonACBalBF)
        Me.tabAtCost.Controls.Add(Me.lblNonQualifying)
        Me.tabAtCost.Controls.Add(Me.lblQualifying)
        Me.tabAtCost.Controls.Add(Me.txtQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.lblQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.txtQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.lblQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.txtQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.lblQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.txtQualiACBalBF)
        Me.tabAtCost.Controls.Add(Me.lblQualiACBalBF)
        Me.tabAtCost.Location = New System.Drawing.Point(4, 24)
        Me.tabAtCost.Name = "tabAtCost"
        Me.tabAtCost.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAtCost.Size = New System.Drawing.Size(0, 17)
        Me.tabAtCost.TabIndex = 0
        Me.tabAtCost.Text = "At Cost/Valuation"
        Me.tabAtCost.UseVisualStyleBackColor = True
        '
        'txtNonQualiACTransfer
        '
        Me.txtNonQualiACTransfer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACTransfer.DataType = "integer"
        Me.txtNonQualiACTransfer.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACTransfer.Enabled = False
        Me.txtNonQualiACTransfer.Location = New System.Drawing.Point(465, 164)
        Me.txtNonQualiACTransfer.Name = "txtNonQualiACTransfer"
        Me.txtNonQualiACTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACTransfer.TabIndex = 16
        Me.txtNonQualiACTransfer.Text = "0"
        Me.txtNonQualiACTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACTransfer
        '
        Me.lblNonACTransfer.AutoSize = True
        Me.lblNonACTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACTransfer.Location = New System.Drawing.Point(310, 169)
        Me.lblNonACTransfer.Name = "lblNonACTransfer"
        Me.lblNonACTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblNonACTransfer.TabIndex = 85
        Me.lblNonACTransfer.Text = "Transfer"
        '
        'txtNonQualiACDisposal
        '
        Me.txtNonQualiACDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACDisposal.DataType = "integer"
        Me.txtNonQualiACDisposal.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACDisposal.Enabled = False
        Me.txtNonQualiACDisposal.Location = New System.Drawing.Point(465, 137)
        Me.txtNonQualiACDisposal.Name = "txtNonQualiACDisposal"
        Me.txtNonQualiACDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACDisposal.TabIndex = 15
        Me.txtNonQualiACDisposal.Tag = "Disposal"
        Me.txtNonQualiACDisposal.Text = "0"
        Me.txtNonQualiACDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACDisposal
        '
        Me.lblNonACDisposal.AutoSize = True
        Me.lblNonACDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACDisposal.Location = New System.Drawing.Point(310, 142)
        Me.lblNonACDisposal.Name = "lblNonACDisposal"
        Me.lblNonACDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblNonACDisposal.TabIndex = 83
        Me.lblNonACDisposal.Text = "Disposal"
        '
        'txtQualiACTransfer
        '
        Me.txtQualiACTransfer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiACTransfer.DataType = "integer"
        Me.txtQualiACTransfer.DecimalPoint = CType(0, Short)
        Me.txtQualiACTransfer.Enabled = False
        Me.txtQualiACTransfer.Location = New System.Drawing.Point(177, 163)
        Me.txtQualiACTransfer.Name = "txtQualiACTransfer"
        Me.txtQualiACTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACTransfer.TabIndex = 10
        Me.txtQualiACTransfer.Text = "0"
        Me.txtQualiACTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACTransfer
        '
        Me.lblQualiACTransfer.AutoSize = True
        Me.lblQualiACTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACTransfer.Location = New System.Drawing.Point(22, 168)
        Me.lblQualiACTransfer.Name = "lblQualiACTransfer"
        Me.lblQualiACTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblQualiACTransfer.TabIndex = 81
        Me.lblQualiACTransfer.Text = "Transfer"
        '
        'txtQualiACDisposal
        '
        Me.txtQualiACDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiACDisposal.DataType = "integer"
        Me.txtQualiACDisposal.DecimalPoint = CType(0, Short)
        Me.txtQualiACDisposal.Enabled = False
        Me.txtQualiACDisposal.Location = New System.Drawing.Point(177, 136)
        Me.txtQualiACDisposal.Name = "txtQualiACDisposal"
        Me.txtQualiACDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACDisposal.TabIndex = 9
        Me.txtQualiACDisposal.Tag = "Disposal"
        Me.txtQualiACDisposal.Text = "0"
        Me.txtQualiACDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACDisposal
        '
        Me.lblQualiACDisposal.AutoSize = True
        Me.lblQualiACDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACDisposal.Location = New System.Drawing.Point(22, 141)
        Me.lblQualiACDisposal.Name = "lblQualiACDisposal"
        Me.lblQualiACDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblQualiACDisposal.TabIndex = 79
        Me.lblQualiACDisposal.Text = "Disposal"
        '
        'txtNonQualiACBalCF
        '
        Me.txtNonQualiACBalCF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACBalCF.DataType = "integer"
        Me.txtNonQualiACBalCF.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACBalCF.Enabled = False
        Me.txtNonQualiACBalCF.Location = New System.Drawing.Point(465, 191)
        Me.txtNonQualiACBalCF.Name = "txtNonQualiACBalCF"
        Me.txtNonQualiACBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACBalCF.TabIndex = 17
        Me.txtNonQualiACBalCF.Text = "0"
        Me.txtNonQualiACBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACBalCF
        '
        Me.lblNonACBalCF.AutoSize = True
        Me.lblNonACBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACBalCF.Location = New System.Drawing.Point(310, 198)
        Me.lblNonACBalCF.Name = "lblNonACBalCF"
        Me.lblNonACBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblNonACBalCF.TabIndex = 77
        Me.lblNonACBalCF.Text = "Balance C/F"
        '
        'txtNonQualiACAdditions
        '
        Me.txtNonQualiACAdditions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACAdditions.DataType = "integer"
        Me.txtNonQualiACAdditions.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACAdditions.Location = New System.Drawing.Point(465, 109)
        Me.txtNonQualiACAdditions.Name = "txtNonQualiACAdditions"
        Me.txtNonQualiACAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACAdditions.TabIndex = 14
        Me.txtNonQualiACAdditions.Tag = "Addition"
        Me.txtNonQualiACAdditions.Text = "0"
        Me.txtNonQualiACAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACAdditions
        '
        Me.lblNonACAdditions.AutoSize = True
        Me.lblNonACAdditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACAdditions.Location = New System.Drawing.Point(310, 116)
        Me.lblNonACAdditions.Name = "lblNonACAdditions"
        Me.lblNonACAdditions.Size = New System.Drawing.Size(57, 15)
        Me.lblNonACAdditions.TabIndex = 75
        Me.lblNonACAdditions.Text = "Additions"
        '
        'txtNonQualiACHistoricalAdj
        '
        Me.txtNonQualiACHistoricalAdj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACHistoricalAdj.DataType = "integer"
        Me.txtNonQualiACHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACHistoricalAdj.Location = New System.Drawing.Point(465, 56)
        Me.txtNonQualiACHistoricalAdj.Name = "txtNonQualiACHistoricalAdj"
        Me.txtNonQualiACHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACHistoricalAdj.TabIndex = 13
        Me.txtNonQualiACHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtNonQualiACHistoricalAdj.Text = "0"
        Me.txtNonQualiACHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACHistoricalAdj
        '
        Me.lblNonACHistoricalAdj.AutoSize = True
        Me.lblNonACHistoricalAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACHistoricalAdj.Location = New System.Drawing.Point(310, 59)
        Me.lblNonACHistoricalAdj.Name = "lblNonACHistoricalAdj"
        Me.lblNonACHistoricalAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblNonACHistoricalAdj.TabIndex = 73
        Me.lblNonACHistoricalAdj.Text = "Historical Adjustmnet"
        '
        'txtNonQualiACBalBF
        '
        Me.txtNonQualiACBalBF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiACBalBF.DataType = "integer"
        Me.txtNonQualiACBalBF.DecimalPoint = CType(0, Short)
        Me.txtNonQualiACBalBF.Enabled = False
        Me.txtNonQualiACBalBF.Location = New System.Drawing.Point(465, 82)
        Me.txtNonQualiACBalBF.Name = "txtNonQualiACBalBF"
        Me.txtNonQualiACBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiACBalBF.TabIndex = 12
        Me.txtNonQualiACBalBF.Text = "0"
        Me.txtNonQualiACBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonACBalBF
        '
        Me.lblNonACBalBF.AutoSize = True
        Me.lblNonACBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonACBalBF.Location = New System.Drawing.Point(312, 86)
        Me.lblNonACBalBF.Name = "lblNonACBalBF"
        Me.lblNonACBalBF.Size = New System.Drawing.Size(73, 15)
        Me.lblNonACBalBF.TabIndex = 71
        Me.lblNonACBalBF.Text = "Balance B/F"
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNonQualifying.Location = New System.Drawing.Point(312, 30)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(253, 23)
        Me.lblNonQualifying.TabIndex = 70
        Me.lblNonQualifying.Text = "Non Qualifying"
        Me.lblNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQualifying
        '
        Me.lblQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblQualifying.Location = New System.Drawing.Point(22, 30)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(255, 23)
        Me.lblQualifying.TabIndex = 69
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtQualiACBalCF
        '
        Me.txtQualiACBalCF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiACBalCF.DataType = "integer"
        Me.txtQualiACBalCF.DecimalPoint = CType(0, Short)
        Me.txtQualiACBalCF.Enabled = False
        Me.txtQualiACBalCF.Location = New System.Drawing.Point(177, 192)
        Me.txtQualiACBalCF.Name = "txtQualiACBalCF"
        Me.txtQualiACBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACBalCF.TabIndex = 11
        Me.txtQualiACBalCF.Text = "0"
        Me.txtQualiACBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACBalCF
        '
        Me.lblQualiACBalCF.AutoSize = True
        Me.lblQualiACBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACBalCF.Location = New System.Drawing.Point(22, 197)
        Me.lblQualiACBalCF.Name = "lblQualiACBalCF"
        Me.lblQualiACBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblQualiACBalCF.TabIndex = 67
        Me.lblQualiACBalCF.Text = "Balance C/F"
        '
        'txtQualiACAdditions
        '
        Me.txtQualiACAdditions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiACAdditions.DataType = "integer"
        Me.txtQualiACAdditions.DecimalPoint = CType(0, Short)
        Me.txtQualiACAdditions.Location = New System.Drawing.Point(177, 109)
        Me.txtQualiACAdditions.Name = "txtQualiACAdditions"
        Me.txtQualiACAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACAdditions.TabIndex = 8
        Me.txtQualiACAdditions.Tag = "Addition"
        Me.txtQualiACAdditions.Text = "0"
        Me.txtQualiACAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACAdditions
        '
        Me.lblQualiACAdditions.AutoSize = True
        Me.lblQualiACAdditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACAdditions.Location = New System.Drawing.Point(22, 114)
        Me.lblQualiACAdditions.Name = "lblQualiACAdditions"
        Me.lblQualiACAdditions.Size = New System.Drawing.Size(57, 15)
        Me.lblQualiACAdditions.TabIndex = 65
        Me.lblQualiACAdditions.Text = "Additions"
        '
        'txtQualiACHistoricalAdj
        '
        Me.txtQualiACHistoricalAdj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiACHistoricalAdj.DataType = "integer"
        Me.txtQualiACHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtQualiACHistoricalAdj.Location = New System.Drawing.Point(177, 56)
        Me.txtQualiACHistoricalAdj.Name = "txtQualiACHistoricalAdj"
        Me.txtQualiACHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACHistoricalAdj.TabIndex = 7
        Me.txtQualiACHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtQualiACHistoricalAdj.Text = "0"
        Me.txtQualiACHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACHistoricalAdj
        '
        Me.lblQualiACHistoricalAdj.AutoSize = True
        Me.lblQualiACHistoricalAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACHistoricalAdj.Location = New System.Drawing.Point(22, 59)
        Me.lblQualiACHistoricalAdj.Name = "lblQualiACHistoricalAdj"
        Me.lblQualiACHistoricalAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblQualiACHistoricalAdj.TabIndex = 63
        Me.lblQualiACHistoricalAdj.Text = "Historical Adjustment"
        '
        'txtQualiACBalBF
        '
        Me.txtQualiACBalBF.BackColor = System.Drawing.Color.White
        Me.txtQualiACBalBF.DataType = "integer"
        Me.txtQualiACBalBF.DecimalPoint = CType(0, Short)
        Me.txtQualiACBalBF.Enabled = False
        Me.txtQualiACBalBF.Location = New System.Drawing.Point(177, 82)
        Me.txtQualiACBalBF.Name = "txtQualiACBalBF"
        Me.txtQualiACBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiACBalBF.TabIndex = 6
        Me.txtQualiACBalBF.Text = "0"
        Me.txtQualiACBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACBalBF
        '
        Me.lblQualiACBalBF.AutoSize = True
        Me.lblQualiACBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiACBalBF.Location = New System.Drawing.Point(22, 86)
        Me.lblQualiACBalBF.Name = "lblQualiACBalBF"
        Me.lblQualiACBalBF.Size = New System.Drawing.Size(73, 15)
        Me.lblQualiACBalBF.TabIndex = 61
        Me.lblQualiACBalBF.Text = "Balance B/F"
        '
        'tabDep
        '
        Me.tabDep.Controls.Add(Me.btnQualiPercent)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.txtQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.lblQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.txtQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.lblQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.Label21)
        Me.tabDep.Controls.Add(Me.Label22)
        Me.tabDep.Controls.Add(Me.txtQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.lblQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.txtQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.lblQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.txtQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.lblQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.txtQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.lblQualiDepBalBF)
        Me.tabDep.Location = New System.Drawing.Point(4, 24)
        Me.tabDep.Name = "tabDep"
        Me.tabDep.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDep.Size = New System.Drawing.Size(0, 17)
        Me.tabDep.TabIndex = 1
        Me.tabDep.Text = "Accumulated Depreciation"
        Me.tabDep.UseVisualStyleBackColor = True
        '
        'btnQualiPercent
        '
        Me.btnQualiPercent.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQualiPercent.Location = New System.Drawing.Point(29, 3)
        Me.btnQualiPercent.Name = "btnQualiPercent"
        Me.btnQualiPercent.Size = New System.Drawing.Size(173, 23)
        Me.btnQualiPercent.TabIndex = 104
        Me.btnQualiPercent.Text = "Compute Depreciation"
        Me.btnQualiPercent.UseVisualStyleBackColor = True
        '
        'txtNonQualiDepTransfer
        '
        Me.txtNonQualiDepTransfer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepTransfer.DataType = "integer"
        Me.txtNonQualiDepTransfer.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepTransfer.Enabled = False
        Me.txtNonQualiDepTransfer.Location = New System.Drawing.Point(469, 164)
        Me.txtNonQualiDepTransfer.Name = "txtNonQualiDepTransfer"
        Me.txtNonQualiDepTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepTransfer.TabIndex = 28
        Me.txtNonQualiDepTransfer.Text = "0"
        Me.txtNonQualiDepTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepTransfer
        '
        Me.lblNonQualiDepTransfer.AutoSize = True
        Me.lblNonQualiDepTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepTransfer.Location = New System.Drawing.Point(314, 169)
        Me.lblNonQualiDepTransfer.Name = "lblNonQualiDepTransfer"
        Me.lblNonQualiDepTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblNonQualiDepTransfer.TabIndex = 103
        Me.lblNonQualiDepTransfer.Text = "Transfer"
        '
        'txtNonQualiDepDisposal
        '
        Me.txtNonQualiDepDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepDisposal.DataType = "integer"
        Me.txtNonQualiDepDisposal.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepDisposal.Enabled = False
        Me.txtNonQualiDepDisposal.Location = New System.Drawing.Point(469, 137)
        Me.txtNonQualiDepDisposal.Name = "txtNonQualiDepDisposal"
        Me.txtNonQualiDepDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepDisposal.TabIndex = 27
        Me.txtNonQualiDepDisposal.Tag = "Disposal"
        Me.txtNonQualiDepDisposal.Text = "0"
        Me.txtNonQualiDepDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepDisposal
        '
        Me.lblNonQualiDepDisposal.AutoSize = True
        Me.lblNonQualiDepDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepDisposal.Location = New System.Drawing.Point(314, 142)
        Me.lblNonQualiDepDisposal.Name = "lblNonQualiDepDisposal"
        Me.lblNonQualiDepDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblNonQualiDepDisposal.TabIndex = 101
        Me.lblNonQualiDepDisposal.Text = "Disposal"
        '
        'txtQualiDepTransfer
        '
        Me.txtQualiDepTransfer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDepTransfer.DataType = "integer"
        Me.txtQualiDepTransfer.DecimalPoint = CType(0, Short)
        Me.txtQualiDepTransfer.Enabled = False
        Me.txtQualiDepTransfer.Location = New System.Drawing.Point(181, 163)
        Me.txtQualiDepTransfer.Name = "txtQualiDepTransfer"
        Me.txtQualiDepTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepTransfer.TabIndex = 22
        Me.txtQualiDepTransfer.Text = "0"
        Me.txtQualiDepTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepTransfer
        '
        Me.lblQualiDepTransfer.AutoSize = True
        Me.lblQualiDepTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepTransfer.Location = New System.Drawing.Point(26, 168)
        Me.lblQualiDepTransfer.Name = "lblQualiDepTransfer"
        Me.lblQualiDepTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblQualiDepTransfer.TabIndex = 99
        Me.lblQualiDepTransfer.Text = "Transfer"
        '
        'txtQualiDepDisposal
        '
        Me.txtQualiDepDisposal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDepDisposal.DataType = "integer"
        Me.txtQualiDepDisposal.DecimalPoint = CType(0, Short)
        Me.txtQualiDepDisposal.Enabled = False
        Me.txtQualiDepDisposal.Location = New System.Drawing.Point(181, 136)
        Me.txtQualiDepDisposal.Name = "txtQualiDepDisposal"
        Me.txtQualiDepDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepDisposal.TabIndex = 21
        Me.txtQualiDepDisposal.Tag = "Disposal"
        Me.txtQualiDepDisposal.Text = "0"
        Me.txtQualiDepDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepDisposal
        '
        Me.lblQualiDepDisposal.AutoSize = True
        Me.lblQualiDepDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepDisposal.Location = New System.Drawing.Point(26, 141)
        Me.lblQualiDepDisposal.Name = "lblQualiDepDisposal"
        Me.lblQualiDepDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblQualiDepDisposal.TabIndex = 97
        Me.lblQualiDepDisposal.Text = "Disposal"
        '
        'txtNonQualiDepBalCF
        '
        Me.txtNonQualiDepBalCF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepBalCF.DataType = "integer"
        Me.txtNonQualiDepBalCF.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepBalCF.Enabled = False
        Me.txtNonQualiDepBalCF.Location = New System.Drawing.Point(469, 191)
        Me.txtNonQualiDepBalCF.Name = "txtNonQualiDepBalCF"
        Me.txtNonQualiDepBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepBalCF.TabIndex = 29
        Me.txtNonQualiDepBalCF.Text = "0"
        Me.txtNonQualiDepBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepBalCF
        '
        Me.lblNonQualiDepBalCF.AutoSize = True
        Me.lblNonQualiDepBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepBalCF.Location = New System.Drawing.Point(314, 198)
        Me.lblNonQualiDepBalCF.Name = "lblNonQualiDepBalCF"
        Me.lblNonQualiDepBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblNonQualiDepBalCF.TabIndex = 95
        Me.lblNonQualiDepBalCF.Text = "Balance C/F"
        '
        'txtNonQualiDepAdditions
        '
        Me.txtNonQualiDepAdditions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepAdditions.DataType = "integer"
        Me.txtNonQualiDepAdditions.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepAdditions.Location = New System.Drawing.Point(469, 110)
        Me.txtNonQualiDepAdditions.Name = "txtNonQualiDepAdditions"
        Me.txtNonQualiDepAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepAdditions.TabIndex = 26
        Me.txtNonQualiDepAdditions.Tag = "Addition"
        Me.txtNonQualiDepAdditions.Text = "0"
        Me.txtNonQualiDepAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepAdditions
        '
        Me.lblNonQualiDepAdditions.AutoSize = True
        Me.lblNonQualiDepAdditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepAdditions.Location = New System.Drawing.Point(314, 117)
        Me.lblNonQualiDepAdditions.Name = "lblNonQualiDepAdditions"
        Me.lblNonQualiDepAdditions.Size = New System.Drawing.Size(131, 15)
        Me.lblNonQualiDepAdditions.TabIndex = 93
        Me.lblNonQualiDepAdditions.Text = "Charge For The Period"
        '
        'txtNonQualiDepHistoricalAdj
        '
        Me.txtNonQualiDepHistoricalAdj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepHistoricalAdj.DataType = "integer"
        Me.txtNonQualiDepHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepHistoricalAdj.Location = New System.Drawing.Point(469, 57)
        Me.txtNonQualiDepHistoricalAdj.Name = "txtNonQualiDepHistoricalAdj"
        Me.txtNonQualiDepHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepHistoricalAdj.TabIndex = 25
        Me.txtNonQualiDepHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtNonQualiDepHistoricalAdj.Text = "0"
        Me.txtNonQualiDepHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepHistoricalAdj
        '
        Me.lblNonQualiDepHistoricalAdj.AutoSize = True
        Me.lblNonQualiDepHistoricalAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepHistoricalAdj.Location = New System.Drawing.Point(314, 60)
        Me.lblNonQualiDepHistoricalAdj.Name = "lblNonQualiDepHistoricalAdj"
        Me.lblNonQualiDepHistoricalAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblNonQualiDepHistoricalAdj.TabIndex = 91
        Me.lblNonQualiDepHistoricalAdj.Text = "Historical Adjustmnet"
        '
        'txtNonQualiDepBalBF
        '
        Me.txtNonQualiDepBalBF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNonQualiDepBalBF.DataType = "integer"
        Me.txtNonQualiDepBalBF.DecimalPoint = CType(0, Short)
        Me.txtNonQualiDepBalBF.Enabled = False
        Me.txtNonQualiDepBalBF.Location = New System.Drawing.Point(469, 84)
        Me.txtNonQualiDepBalBF.Name = "txtNonQualiDepBalBF"
        Me.txtNonQualiDepBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtNonQualiDepBalBF.TabIndex = 24
        Me.txtNonQualiDepBalBF.Text = "0"
        Me.txtNonQualiDepBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualiDepBalBF
        '
        Me.lblNonQualiDepBalBF.AutoSize = True
        Me.lblNonQualiDepBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualiDepBalBF.Location = New System.Drawing.Point(316, 87)
        Me.lblNonQualiDepBalBF.Name = "lblNonQualiDepBalBF"
        Me.lblNonQualiDepBalBF.Size = New System.Drawing.Size(73, 15)
        Me.lblNonQualiDepBalBF.TabIndex = 89
        Me.lblNonQualiDepBalBF.Text = "Balance B/F"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label21.Location = New System.Drawing.Point(316, 31)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(253, 23)
        Me.Label21.TabIndex = 88
        Me.Label21.Text = "Non Qualifying"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Label22.Location = New System.Drawing.Point(26, 31)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(255, 23)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "Qualifying"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtQualiDepBalCF
        '
        Me.txtQualiDepBalCF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDepBalCF.DataType = "integer"
        Me.txtQualiDepBalCF.DecimalPoint = CType(0, Short)
        Me.txtQualiDepBalCF.Enabled = False
        Me.txtQualiDepBalCF.Location = New System.Drawing.Point(181, 191)
        Me.txtQualiDepBalCF.Name = "txtQualiDepBalCF"
        Me.txtQualiDepBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepBalCF.TabIndex = 23
        Me.txtQualiDepBalCF.Text = "0"
        Me.txtQualiDepBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepBalCF
        '
        Me.lblQualiDepBalCF.AutoSize = True
        Me.lblQualiDepBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepBalCF.Location = New System.Drawing.Point(26, 196)
        Me.lblQualiDepBalCF.Name = "lblQualiDepBalCF"
        Me.lblQualiDepBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblQualiDepBalCF.TabIndex = 85
        Me.lblQualiDepBalCF.Text = "Balance C/F"
        '
        'txtQualiDepAdditions
        '
        Me.txtQualiDepAdditions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDepAdditions.DataType = "integer"
        Me.txtQualiDepAdditions.DecimalPoint = CType(0, Short)
        Me.txtQualiDepAdditions.Location = New System.Drawing.Point(181, 110)
        Me.txtQualiDepAdditions.Name = "txtQualiDepAdditions"
        Me.txtQualiDepAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepAdditions.TabIndex = 20
        Me.txtQualiDepAdditions.Tag = "Addition"
        Me.txtQualiDepAdditions.Text = "0"
        Me.txtQualiDepAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepAdditions
        '
        Me.lblQualiDepAdditions.AutoSize = True
        Me.lblQualiDepAdditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepAdditions.Location = New System.Drawing.Point(26, 115)
        Me.lblQualiDepAdditions.Name = "lblQualiDepAdditions"
        Me.lblQualiDepAdditions.Size = New System.Drawing.Size(131, 15)
        Me.lblQualiDepAdditions.TabIndex = 83
        Me.lblQualiDepAdditions.Text = "Charge For The Period"
        '
        'txtQualiDepHistoricalAdj
        '
        Me.txtQualiDepHistoricalAdj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQualiDepHistoricalAdj.DataType = "integer"
        Me.txtQualiDepHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtQualiDepHistoricalAdj.Location = New System.Drawing.Point(181, 57)
        Me.txtQualiDepHistoricalAdj.Name = "txtQualiDepHistoricalAdj"
        Me.txtQualiDepHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepHistoricalAdj.TabIndex = 19
        Me.txtQualiDepHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtQualiDepHistoricalAdj.Text = "0"
        Me.txtQualiDepHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepHistoricalAdj
        '
        Me.lblQualiDepHistoricalAdj.AutoSize = True
        Me.lblQualiDepHistoricalAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepHistoricalAdj.Location = New System.Drawing.Point(26, 60)
        Me.lblQualiDepHistoricalAdj.Name = "lblQualiDepHistoricalAdj"
        Me.lblQualiDepHistoricalAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblQualiDepHistoricalAdj.TabIndex = 81
        Me.lblQualiDepHistoricalAdj.Text = "Historical Adjustment"
        '
        'txtQualiDepBalBF
        '
        Me.txtQualiDepBalBF.BackColor = System.Drawing.Color.White
        Me.txtQualiDepBalBF.DataType = "integer"
        Me.txtQualiDepBalBF.DecimalPoint = CType(0, Short)
        Me.txtQualiDepBalBF.Enabled = False
        Me.txtQualiDepBalBF.Location = New System.Drawing.Point(181, 84)
        Me.txtQualiDepBalBF.Name = "txtQualiDepBalBF"
        Me.txtQualiDepBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiDepBalBF.TabIndex = 18
        Me.txtQualiDepBalBF.Text = "0"
        Me.txtQualiDepBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepBalBF
        '
        Me.lblQualiDepBalBF.AutoSize = True
        Me.lblQualiDepBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualiDepBalBF.Location = New System.Drawing.Point(26, 87)
        Me.lblQualiDepBalBF.Name = "lblQualiDepBalBF"
        Me.lblQualiDepBalBF.Size = New System.Drawing.Size(73, 15)
        Me.lblQualiDepBalBF.TabIndex = 79
        Me.lblQualiDepBalBF.Text = "Balance B/F"
        '
        'txtQA_DEP
        '
        Me.txtQA_DEP.DataType = "integer"
        Me.txtQA_DEP.DecimalPoint = CType(0, Short)
        Me.txtQA_DEP.Location = New System.Drawing.Point(577, 342)
        Me.txtQA_DEP.Name = "txtQA_DEP"
        Me.txtQA_DEP.Size = New System.Drawing.Size(115, 20)
        Me.txtQA_DEP.TabIndex = 8
        Me.txtQA_DEP.Text = "0"
        Me.txtQA_DEP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAdd_DEP
        '
        Me.txtTotalAdd_DEP.DataType = "integer"
        Me.txtTotalAdd_DEP.DecimalPoint = CType(0, Short)
        Me.txtTotalAdd_DEP.Location = New System.Drawing.Point(426, 342)
        Me.txtTotalAdd_DEP.Name = "txtTotalAdd_DEP"
        Me.txtTotalAdd_DEP.Size = New System.Drawing.Size(115, 20)
        Me.txtTotalAdd_DEP.TabIndex = 7
        Me.txtTotalAdd_DEP.Text = "0"
        Me.txtTotalAdd_DEP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQHA_DEP
        '
        Me.txtQHA_DEP.DataType = "integer"
        Me.txtQHA_DEP.DecimalPoint = CType(0, Short)
        Me.txtQHA_DEP.Location = New System.Drawing.Point(577, 309)
        Me.txtQHA_DEP.Name = "txtQHA_DEP"
        Me.txtQHA_DEP.Size = New System.Drawing.Size(115, 20)
        Me.txtQHA_DEP.TabIndex = 6
        Me.txtQHA_DEP.Text = "0"
        Me.txtQHA_DEP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalHA_DEP
        '
        Me.txtTotalHA_DEP.DataType = "integer"
        Me.txtTotalHA_DEP.DecimalPoint = CType(0, Short)
        Me.txtTotalHA_DEP.Location = New System.Drawing.Point(426, 309)
        Me.txtTotalHA_DEP.Name = "txtTotalHA_DEP"
        Me.txtTotalHA_DEP.Size = New System.Drawing.Size(115, 20)
        Me.txtTotalHA_DEP.TabIndex = 5
        Me.txtTotalHA_DEP.Text = "0"
        Me.txtTotalHA_DEP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(471, 153)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Total"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(596, 153)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Qualifying"
        '
        'txtQA_AC
        '
        Me.txtQA_AC.DataType = "integer"
        Me.txtQA_AC.DecimalPoint = CType(0, Short)
        Me.txtQA_AC.Location = New System.Drawing.Point(577, 231)
        Me.txtQA_AC.Name = "txtQA_AC"
        Me.txtQA_AC.Size = New System.Drawing.Size(115, 20)
        Me.txtQA_AC.TabIndex = 4
        Me.txtQA_AC.Text = "0"
        Me.txtQA_AC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalHA_AC
        '
        Me.txtTotalHA_AC.DataType = "integer"
        Me.txtTotalHA_AC.DecimalPoint = CType(0, Short)
        Me.txtTotalHA_AC.Location = New System.Drawing.Point(426, 197)
        Me.txtTotalHA_AC.Name = "txtTotalHA_AC"
        Me.txtTotalHA_AC.Size = New System.Drawing.Size(115, 20)
        Me.txtTotalHA_AC.TabIndex = 1
        Me.txtTotalHA_AC.Text = "0"
        Me.txtTotalHA_AC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAdd_AC
        '
        Me.txtTotalAdd_AC.DataType = "integer"
        Me.txtTotalAdd_AC.DecimalPoint = CType(0, Short)
        Me.txtTotalAdd_AC.Location = New System.Drawing.Point(425, 231)
        Me.txtTotalAdd_AC.Name = "txtTotalAdd_AC"
        Me.txtTotalAdd_AC.Size = New System.Drawing.Size(115, 20)
        Me.txtTotalAdd_AC.TabIndex = 3
        Me.txtTotalAdd_AC.Text = "0"
        Me.txtTotalAdd_AC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQHA_AC
        '
        Me.txtQHA_AC.DataType = "integer"
        Me.txtQHA_AC.DecimalPoint = CType(0, Short)
        Me.txtQHA_AC.Location = New System.Drawing.Point(577, 197)
        Me.txtQHA_AC.Name = "txtQHA_AC"
        Me.txtQHA_AC.Size = New System.Drawing.Size(115, 20)
        Me.txtQHA_AC.TabIndex = 2
        Me.txtQHA_AC.Text = "0"
        Me.txtQHA_AC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(260, 345)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Charge For The Period"
        '
        'lblHA_DEP
        '
        Me.lblHA_DEP.AutoSize = True
        Me.lblHA_DEP.Location = New System.Drawing.Point(257, 312)
        Me.lblHA_DEP.Name = "lblHA_DEP"
        Me.lblHA_DEP.Size = New System.Drawing.Size(105, 13)
        Me.lblHA_DEP.TabIndex = 13
        Me.lblHA_DEP.Text = "Historical Adjustment"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(257, 231)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Additions"
        '
        'lblHA_AC
        '
        Me.lblHA_AC.AutoSize = True
        Me.lblHA_AC.Location = New System.Drawing.Point(255, 202)
        Me.lblHA_AC.Name = "lblHA_AC"
        Me.lblHA_AC.Size = New System.Drawing.Size(105, 13)
        Me.lblHA_AC.TabIndex = 11
        Me.lblHA_AC.Text = "Historical Adjustment"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(237, 283)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(167, 14)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Accumulated Depreciation"
        '
        'btnQandNQBack
        '
        Me.btnQandNQBack.Location = New System.Drawing.Point(569, 417)
        Me.btnQandNQBack.Name = "btnQandNQBack"
        Me.btnQandNQBack.Size = New System.Drawing.Size(75, 23)
        Me.btnQandNQBack.TabIndex = 10
        Me.btnQandNQBack.Text = "Back"
        Me.btnQandNQBack.UseVisualStyleBackColor = True
        '
        'btnQandNQNext
        '
        Me.btnQandNQNext.Location = New System.Drawing.Point(650, 417)
        Me.btnQandNQNext.Name = "btnQandNQNext"
        Me.btnQandNQNext.Size = New System.Drawing.Size(75, 23)
        Me.btnQandNQNext.TabIndex = 9
        Me.btnQandNQNext.Text = "Next"
        Me.btnQandNQNext.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label3.Location = New System.Drawing.Point(239, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(470, 70)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(241, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 14)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "At Cost/Valuation"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = My.Resources.Resources.fotolia_745090
        Me.PictureBox2.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'grpbMainCat
        '
        Me.grpbMainCat.BackColor = System.Drawing.Color.Honeydew
        Me.grpbMainCat.Controls.Add(Me.Label16)
        Me.grpbMainCat.Controls.Add(Me.btnMainCatBack)
        Me.grpbMainCat.Controls.Add(Me.btnMainCatNext)
        Me.grpbMainCat.Controls.Add(Me.lblCompanyHeader)
        Me.grpbMainCat.Controls.Add(Me.txtMainCat)
        Me.grpbMainCat.Controls.Add(Me.lblCoName)
        Me.grpbMainCat.Controls.Add(Me.pbCompanyInfo)
        Me.grpbMainCat.Location = New System.Drawing.Point(23, 6)
        Me.grpbMainCat.Name = "grpbMainCat"
        Me.grpbMainCat.Size = New System.Drawing.Size(10, 446)
        Me.grpbMainCat.TabIndex = 1
        Me.grpbMainCat.TabStop = False
        Me.grpbMainCat.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(237, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 19)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Main Category"
        '
        'btnMainCatBack
        '
        Me.btnMainCatBack.Location = New System.Drawing.Point(569, 417)
        Me.btnMainCatBack.Name = "btnMainCatBack"
        Me.btnMainCatBack.Size = New System.Drawing.Size(75, 23)
        Me.btnMainCatBack.TabIndex = 3
        Me.btnMainCatBack.Text = "Back"
        Me.btnMainCatBack.UseVisualStyleBackColor = True
        '
        'btnMainCatNext
        '
        Me.btnMainCatNext.Location = New System.Drawing.Point(650, 417)
        Me.btnMainCatNext.Name = "btnMainCatNext"
        Me.btnMainCatNext.Size = New System.Drawing.Size(75, 23)
        Me.btnMainCatNext.TabIndex = 2
        Me.btnMainCatNext.Text = "Next"
        Me.btnMainCatNext.UseVisualStyleBackColor = True
        '
        'lblCompanyHeader
        '
        Me.lblCompanyHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lblCompanyHeader.Location = New System.Drawing.Point(239, 64)
        Me.lblCompanyHeader.Name = "lblCompanyHeader"
        Me.lblCompanyHeader.Size = New System.Drawing.Size(486, 35)
        Me.lblCompanyHeader.TabIndex = 5
        Me.lblCompanyHeader.Text = "This level is intended to be used as a title of a group of sub-categories. Main c" & _
            "ategory is required before any subcategory can be created."
        '
        'txtMainCat
        '
        Me.txtMainCat.BackColor = System.Drawing.Color.Empty
        Me.txtMainCat.BackColor2 = System.Drawing.Color.Empty
        Me.txtMainCat.DataType = Nothing
        Me.txtMainCat.DecimalPoint = CType(0, Short)
        Me.txtMainCat.LabelText = "Description               "
        Me.txtMainCat.Location = New System.Drawing.Point(242, 188)
        Me.txtMainCat.MaxLength = 100
        Me.txtMainCat.Multiline = False
        Me.txtMainCat.Name = "txtMainCat"
        Me.txtMainCat.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtMainCat.Size = New System.Drawing.Size(402, 29)
        Me.txtMainCat.TabIndex = 1
        '
        'lblCoName
        '
        Me.lblCoName.AutoSize = True
        Me.lblCoName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoName.Location = New System.Drawing.Point(239, 161)
        Me.lblCoName.Name = "lblCoName"
        Me.lblCoName.Size = New System.Drawing.Size(234, 14)
        Me.lblCoName.TabIndex = 1
        Me.lblCoName.Text = "Please enter description of main category"
        '
        'pbCompanyInfo
        '
        Me.pbCompanyInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbCompanyInfo.Image = My.Resources.Resources.fotolia_6893
        Me.pbCompanyInfo.Location = New System.Drawing.Point(6, 12)
        Me.pbCompanyInfo.Name = "pbCompanyInfo"
        Me.pbCompanyInfo.Size = New System.Drawing.Size(216, 428)
        Me.pbCompanyInfo.TabIndex = 0
        Me.pbCompanyInfo.TabStop = False
        '
        'grpbSubCat
        '
        Me.grpbSubCat.BackColor = System.Drawing.Color.LightSkyBlue
        Me.grpbSubCat.Controls.Add(Me.Label19)
        Me.grpbSubCat.Controls.Add(Me.rdbtnFin)
        Me.grpbSubCat.Controls.Add(Me.rdbtnOwn)
        Me.grpbSubCat.Controls.Add(Me.btnSubCatBack)
        Me.grpbSubCat.Controls.Add(Me.btnSubCatNext)
        Me.grpbSubCat.Controls.Add(Me.Label1)
        Me.grpbSubCat.Controls.Add(Me.lblCoRegNo)
        Me.grpbSubCat.Controls.Add(Me.txtSubCat)
        Me.grpbSubCat.Controls.Add(Me.Label2)
        Me.grpbSubCat.Controls.Add(Me.PictureBox1)
        Me.grpbSubCat.Location = New System.Drawing.Point(39, 9)
        Me.grpbSubCat.Name = "grpbSubCat"
        Me.grpbSubCat.Size = New System.Drawing.Size(10, 446)
        Me.grpbSubCat.TabIndex = 2
        Me.grpbSubCat.TabStop = False
        Me.grpbSubCat.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(247, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(118, 19)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Sub Category"
        '
        'rdbtnFin
        '
        Me.rdbtnFin.AutoSize = True
        Me.rdbtnFin.Location = New System.Drawing.Point(383, 327)
        Me.rdbtnFin.Name = "rdbtnFin"
        Me.rdbtnFin.Size = New System.Drawing.Size(95, 17)
        Me.rdbtnFin.TabIndex = 3
        Me.rdbtnFin.Text = "Finance Lease"
        Me.rdbtnFin.UseVisualStyleBackColor = True
        '
        'rdbtnOwn
        '
        Me.rdbtnOwn.AutoSize = True
        Me.rdbtnOwn.Checked = True
        Me.rdbtnOwn.Location = New System.Drawing.Point(383, 292)
        Me.rdbtnOwn.Name = "rdbtnOwn"
        Me.rdbtnOwn.Size = New System.Drawing.Size(125, 17)
        Me.rdbtnOwn.TabIndex = 2
        Me.rdbtnOwn.TabStop = True
        Me.rdbtnOwn.Text = "Own/Hired Purchase"
        Me.rdbtnOwn.UseVisualStyleBackColor = True
        '
        'btnSubCatBack
        '
        Me.btnSubCatBack.Location = New System.Drawing.Point(569, 417)
        Me.btnSubCatBack.Name = "btnSubCatBack"
        Me.btnSubCatBack.Size = New System.Drawing.Size(75, 23)
        Me.btnSubCatBack.TabIndex = 5
        Me.btnSubCatBack.Text = "Back"
        Me.btnSubCatBack.UseVisualStyleBackColor = True
        '
        'btnSubCatNext
        '
        Me.btnSubCatNext.Location = New System.Drawing.Point(650, 417)
        Me.btnSubCatNext.Name = "btnSubCatNext"
        Me.btnSubCatNext.Size = New System.Drawing.Size(75, 23)
        Me.btnSubCatNext.TabIndex = 4
        Me.btnSubCatNext.Text = "Next"
        Me.btnSubCatNext.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(244, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(486, 97)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'lblCoRegNo
        '
        Me.lblCoRegNo.AutoSize = True
        Me.lblCoRegNo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoRegNo.Location = New System.Drawing.Point(244, 261)
        Me.lblCoRegNo.Name = "lblCoRegNo"
        Me.lblCoRegNo.Size = New System.Drawing.Size(298, 14)
        Me.lblCoRegNo.TabIndex = 3
        Me.lblCoRegNo.Text = "Please select one of the following Types of Financing"
        '
        'txtSubCat
        '
        Me.txtSubCat.BackColor = System.Drawing.Color.Empty
        Me.txtSubCat.BackColor2 = System.Drawing.Color.Empty
        Me.txtSubCat.DataType = Nothing
        Me.txtSubCat.DecimalPoint = CType(0, Short)
        Me.txtSubCat.LabelText = "Description               "
        Me.txtSubCat.Location = New System.Drawing.Point(247, 215)
        Me.txtSubCat.MaxLength = 100
        Me.txtSubCat.Multiline = False
        Me.txtSubCat.Name = "txtSubCat"
        Me.txtSubCat.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSubCat.Size = New System.Drawing.Size(402, 29)
        Me.txtSubCat.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(244, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(228, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Please enter description of sub category"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = My.Resources.Resources.fotolia_288735
        Me.PictureBox1.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'grpbTransfer
        '
        Me.grpbTransfer.BackColor = System.Drawing.Color.Tomato
        Me.grpbTransfer.Controls.Add(Me.Label24)
        Me.grpbTransfer.Controls.Add(Me.tabTransferDetail)
        Me.grpbTransfer.Controls.Add(Me.txtTotalTransfer)
        Me.grpbTransfer.Controls.Add(Me.Label15)
        Me.grpbTransfer.Controls.Add(Me.btnTransferBack)
        Me.grpbTransfer.Controls.Add(Me.btnTransferNext)
        Me.grpbTransfer.Controls.Add(Me.Label18)
        Me.grpbTransfer.Controls.Add(Me.Label20)
        Me.grpbTransfer.Controls.Add(Me.PictureBox3)
        Me.grpbTransfer.Location = New System.Drawing.Point(71, 9)
        Me.grpbTransfer.Name = "grpbTransfer"
        Me.grpbTransfer.Size = New System.Drawing.Size(10, 446)
        Me.grpbTransfer.TabIndex = 4
        Me.grpbTransfer.TabStop = False
        Me.grpbTransfer.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(240, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(354, 38)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Qualifying and Non Qualifying Expenditure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Transaction - Transfer"
        '
        'tabTransferDetail
        '
        Me.tabTransferDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabTransferDetail.Controls.Add(Me.tabpAtCost)
        Me.tabTransferDetail.Controls.Add(Me.tabpDepreciation)
        Me.tabTransferDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabTransferDetail.Location = New System.Drawing.Point(265, 308)
        Me.tabTransferDetail.Name = "tabTransferDetail"
        Me.tabTransferDetail.SelectedIndex = 0
        Me.tabTransferDetail.Size = New System.Drawing.Size(0, 78)
        Me.tabTransferDetail.TabIndex = 19
        Me.tabTransferDetail.TabStop = False
        Me.tabTransferDetail.Visible = False
        '
        'tabpAtCost
        '
        Me.tabpAtCost.Controls.Add(Me.lblAmountAtCost)
        Me.tabpAtCost.Controls.Add(Me.txtAmountAtCost2)
        Me.tabpAtCost.Controls.Add(Me.lblFromAtCost)
        Me.tabpAtCost.Controls.Add(Me.txtAmountAtCost1)
        Me.tabpAtCost.Controls.Add(Me.lblToAtCost)
        Me.tabpAtCost.Controls.Add(Me.cmbToAtCost2)
        Me.tabpAtCost.Controls.Add(Me.cmbFromAtCost1)
        Me.tabpAtCost.Controls.Add(Me.cmbFromAtCost2)
        Me.tabpAtCost.Controls.Add(Me.cmbToAtCost1)
        Me.tabpAtCost.Location = New System.Drawing.Point(4, 24)
        Me.tabpAtCost.Name = "tabpAtCost"
        Me.tabpAtCost.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpAtCost.Size = New System.Drawing.Size(0, 50)
        Me.tabpAtCost.TabIndex = 0
        Me.tabpAtCost.Text = "At Cost/Valuation"
        Me.tabpAtCost.UseVisualStyleBackColor = True
        '
        'lblAmountAtCost
        '
        Me.lblAmountAtCost.AutoSize = True
        Me.lblAmountAtCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmountAtCost.Location = New System.Drawing.Point(330, 16)
        Me.lblAmountAtCost.Name = "lblAmountAtCost"
        Me.lblAmountAtCost.Size = New System.Drawing.Size(49, 15)
        Me.lblAmountAtCost.TabIndex = 21
        Me.lblAmountAtCost.Text = "Amount"
        '
        'txtAmountAtCost2
        '
        Me.txtAmountAtCost2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAmountAtCost2.DataType = "integer"
        Me.txtAmountAtCost2.DecimalPoint = CType(0, Short)
        Me.txtAmountAtCost2.Location = New System.Drawing.Point(333, 81)
        Me.txtAmountAtCost2.Name = "txtAmountAtCost2"
        Me.txtAmountAtCost2.Size = New System.Drawing.Size(100, 21)
        Me.txtAmountAtCost2.TabIndex = 11
        Me.txtAmountAtCost2.Tag = "Amount"
        Me.txtAmountAtCost2.Text = "0"
        Me.txtAmountAtCost2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFromAtCost
        '
        Me.lblFromAtCost.AutoSize = True
        Me.lblFromAtCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromAtCost.Location = New System.Drawing.Point(6, 16)
        Me.lblFromAtCost.Name = "lblFromAtCost"
        Me.lblFromAtCost.Size = New System.Drawing.Size(36, 15)
        Me.lblFromAtCost.TabIndex = 9
        Me.lblFromAtCost.Text = "From"
        '
        'txtAmountAtCost1
        '
        Me.txtAmountAtCost1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAmountAtCost1.DataType = "integer"
        Me.txtAmountAtCost1.DecimalPoint = CType(0, Short)
        Me.txtAmountAtCost1.Location = New System.Drawing.Point(333, 50)
        Me.txtAmountAtCost1.Name = "txtAmountAtCost1"
        Me.txtAmountAtCost1.Size = New System.Drawing.Size(100, 21)
        Me.txtAmountAtCost1.TabIndex = 8
        Me.txtAmountAtCost1.Tag = "Amount"
        Me.txtAmountAtCost1.Text = "0"
        Me.txtAmountAtCost1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblToAtCost
        '
        Me.lblToAtCost.AutoSize = True
        Me.lblToAtCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToAtCost.Location = New System.Drawing.Point(170, 16)
        Me.lblToAtCost.Name = "lblToAtCost"
        Me.lblToAtCost.Size = New System.Drawing.Size(24, 15)
        Me.lblToAtCost.TabIndex = 10
        Me.lblToAtCost.Text = "To "
        '
        'cmbToAtCost2
        '
        Me.cmbToAtCost2.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbToAtCost2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbToAtCost2.Enabled = False
        Me.cmbToAtCost2.FormattingEnabled = True
        Me.cmbToAtCost2.Location = New System.Drawing.Point(173, 79)
        Me.cmbToAtCost2.Name = "cmbToAtCost2"
        Me.cmbToAtCost2.Size = New System.Drawing.Size(146, 23)
        Me.cmbToAtCost2.TabIndex = 10
        Me.cmbToAtCost2.Tag = "Description"
        '
        'cmbFromAtCost1
        '
        Me.cmbFromAtCost1.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFromAtCost1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbFromAtCost1.Enabled = False
        Me.cmbFromAtCost1.FormattingEnabled = True
        Me.cmbFromAtCost1.Location = New System.Drawing.Point(8, 49)
        Me.cmbFromAtCost1.Name = "cmbFromAtCost1"
        Me.cmbFromAtCost1.Size = New System.Drawing.Size(146, 23)
        Me.cmbFromAtCost1.TabIndex = 6
        Me.cmbFromAtCost1.Tag = "Description"
        '
        'cmbFromAtCost2
        '
        Me.cmbFromAtCost2.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFromAtCost2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbFromAtCost2.Enabled = False
        Me.cmbFromAtCost2.FormattingEnabled = True
        Me.cmbFromAtCost2.Location = New System.Drawing.Point(9, 78)
        Me.cmbFromAtCost2.Name = "cmbFromAtCost2"
        Me.cmbFromAtCost2.Size = New System.Drawing.Size(145, 23)
        Me.cmbFromAtCost2.TabIndex = 9
        Me.cmbFromAtCost2.Tag = "Description"
        '
        'cmbToAtCost1
        '
        Me.cmbToAtCost1.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbToAtCost1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbToAtCost1.Enabled = False
        Me.cmbToAtCost1.FormattingEnabled = True
        Me.cmbToAtCost1.Location = New System.Drawing.Point(172, 50)
        Me.cmbToAtCost1.Name = "cmbToAtCost1"
        Me.cmbToAtCost1.Size = New System.Drawing.Size(146, 23)
        Me.cmbToAtCost1.TabIndex = 7
        Me.cmbToAtCost1.Tag = "Description"
        '
        'tabpDepreciation
        '
        Me.tabpDepreciation.Controls.Add(Me.lblAmountDepreciation)
        Me.tabpDepreciation.Controls.Add(Me.lblFromDepreciation)
        Me.tabpDepreciation.Controls.Add(Me.txtAmountDepreciation2)
        Me.tabpDepreciation.Controls.Add(Me.lblToDepreciation)
        Me.tabpDepreciation.Controls.Add(Me.txtAmountDepreciation1)
        Me.tabpDepreciation.Controls.Add(Me.cmbFromDepreciation1)
        Me.tabpDepreciation.Controls.Add(Me.cmbToDepreciation2)
        Me.tabpDepreciation.Controls.Add(Me.cmbToDepreciation1)
        Me.tabpDepreciation.Controls.Add(Me.cmbFromDepreciation2)
        Me.tabpDepreciation.Location = New System.Drawing.Point(4, 24)
        Me.tabpDepreciation.Name = "tabpDepreciation"
        Me.tabpDepreciation.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpDepreciation.Size = New System.Drawing.Size(0, 50)
        Me.tabpDepreciation.TabIndex = 1
        Me.tabpDepreciation.Text = "Depreciation"
        Me.tabpDepreciation.UseVisualStyleBackColor = True
        '
        'lblAmountDepreciation
        '
        Me.lblAmountDepreciation.AutoSize = True
        Me.lblAmountDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmountDepreciation.Location = New System.Drawing.Point(331, 23)
        Me.lblAmountDepreciation.Name = "lblAmountDepreciation"
        Me.lblAmountDepreciation.Size = New System.Drawing.Size(49, 15)
        Me.lblAmountDepreciation.TabIndex = 21
        Me.lblAmountDepreciation.Text = "Amount"
        '
        'lblFromDepreciation
        '
        Me.lblFromDepreciation.AutoSize = True
        Me.lblFromDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromDepreciation.Location = New System.Drawing.Point(6, 23)
        Me.lblFromDepreciation.Name = "lblFromDepreciation"
        Me.lblFromDepreciation.Size = New System.Drawing.Size(36, 15)
        Me.lblFromDepreciation.TabIndex = 9
        Me.lblFromDepreciation.Text = "From"
        '
        'txtAmountDepreciation2
        '
        Me.txtAmountDepreciation2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAmountDepreciation2.DataType = "integer"
        Me.txtAmountDepreciation2.DecimalPoint = CType(0, Short)
        Me.txtAmountDepreciation2.Location = New System.Drawing.Point(334, 86)
        Me.txtAmountDepreciation2.Name = "txtAmountDepreciation2"
        Me.txtAmountDepreciation2.Size = New System.Drawing.Size(100, 21)
        Me.txtAmountDepreciation2.TabIndex = 17
        Me.txtAmountDepreciation2.Tag = "Amount"
        Me.txtAmountDepreciation2.Text = "0"
        Me.txtAmountDepreciation2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmountDepreciation2.Visible = False
        '
        'lblToDepreciation
        '
        Me.lblToDepreciation.AutoSize = True
        Me.lblToDepreciation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDepreciation.Location = New System.Drawing.Point(171, 23)
        Me.lblToDepreciation.Name = "lblToDepreciation"
        Me.lblToDepreciation.Size = New System.Drawing.Size(21, 15)
        Me.lblToDepreciation.TabIndex = 10
        Me.lblToDepreciation.Text = "To"
        '
        'txtAmountDepreciation1
        '
        Me.txtAmountDepreciation1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAmountDepreciation1.DataType = "integer"
        Me.txtAmountDepreciation1.DecimalPoint = CType(0, Short)
        Me.txtAmountDepreciation1.Location = New System.Drawing.Point(334, 57)
        Me.txtAmountDepreciation1.Name = "txtAmountDepreciation1"
        Me.txtAmountDepreciation1.Size = New System.Drawing.Size(100, 21)
        Me.txtAmountDepreciation1.TabIndex = 14
        Me.txtAmountDepreciation1.Tag = "Amount"
        Me.txtAmountDepreciation1.Text = "0"
        Me.txtAmountDepreciation1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbFromDepreciation1
        '
        Me.cmbFromDepreciation1.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFromDepreciation1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbFromDepreciation1.Enabled = False
        Me.cmbFromDepreciation1.FormattingEnabled = True
        Me.cmbFromDepreciation1.Location = New System.Drawing.Point(8, 56)
        Me.cmbFromDepreciation1.Name = "cmbFromDepreciation1"
        Me.cmbFromDepreciation1.Size = New System.Drawing.Size(146, 23)
        Me.cmbFromDepreciation1.TabIndex = 12
        Me.cmbFromDepreciation1.Tag = "Description"
        '
        'cmbToDepreciation2
        '
        Me.cmbToDepreciation2.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbToDepreciation2.Enabled = False
        Me.cmbToDepreciation2.FormattingEnabled = True
        Me.cmbToDepreciation2.Location = New System.Drawing.Point(174, 84)
        Me.cmbToDepreciation2.Name = "cmbToDepreciation2"
        Me.cmbToDepreciation2.Size = New System.Drawing.Size(146, 23)
        Me.cmbToDepreciation2.TabIndex = 16
        Me.cmbToDepreciation2.Tag = "Description"
        Me.cmbToDepreciation2.Visible = False
        '
        'cmbToDepreciation1
        '
        Me.cmbToDepreciation1.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbToDepreciation1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbToDepreciation1.Enabled = False
        Me.cmbToDepreciation1.FormattingEnabled = True
        Me.cmbToDepreciation1.Location = New System.Drawing.Point(173, 57)
        Me.cmbToDepreciation1.Name = "cmbToDepreciation1"
        Me.cmbToDepreciation1.Size = New System.Drawing.Size(146, 23)
        Me.cmbToDepreciation1.TabIndex = 13
        Me.cmbToDepreciation1.Tag = "Description"
        '
        'cmbFromDepreciation2
        '
        Me.cmbFromDepreciation2.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbFromDepreciation2.Enabled = False
        Me.cmbFromDepreciation2.FormattingEnabled = True
        Me.cmbFromDepreciation2.Location = New System.Drawing.Point(9, 85)
        Me.cmbFromDepreciation2.Name = "cmbFromDepreciation2"
        Me.cmbFromDepreciation2.Size = New System.Drawing.Size(146, 23)
        Me.cmbFromDepreciation2.TabIndex = 15
        Me.cmbFromDepreciation2.Tag = "Description"
        Me.cmbFromDepreciation2.Visible = False
        '
        'txtTotalTransfer
        '
        Me.txtTotalTransfer.DataType = "integer"
        Me.txtTotalTransfer.DecimalPoint = CType(0, Short)
        Me.txtTotalTransfer.Location = New System.Drawing.Point(433, 188)
        Me.txtTotalTransfer.Name = "txtTotalTransfer"
        Me.txtTotalTransfer.Size = New System.Drawing.Size(233, 20)
        Me.txtTotalTransfer.TabIndex = 1
        Me.txtTotalTransfer.Text = "0"
        Me.txtTotalTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(260, 190)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Total Transfer"
        '
        'btnTransferBack
        '
        Me.btnTransferBack.Location = New System.Drawing.Point(569, 417)
        Me.btnTransferBack.Name = "btnTransferBack"
        Me.btnTransferBack.Size = New System.Drawing.Size(75, 23)
        Me.btnTransferBack.TabIndex = 3
        Me.btnTransferBack.Text = "Back"
        Me.btnTransferBack.UseVisualStyleBackColor = True
        '
        'btnTransferNext
        '
        Me.btnTransferNext.Location = New System.Drawing.Point(650, 417)
        Me.btnTransferNext.Name = "btnTransferNext"
        Me.btnTransferNext.Size = New System.Drawing.Size(75, 23)
        Me.btnTransferNext.TabIndex = 2
        Me.btnTransferNext.Text = "Next"
        Me.btnTransferNext.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label18.Location = New System.Drawing.Point(239, 83)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(425, 54)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Transfer function should be used when there is a reclassification of cost from no" & _
            "n-qualifying to qualifying. Hire purchase installment (Principal Portion only) pa" & _
            "id in current period/year "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(239, 161)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(180, 14)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Please specify the total transfer"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Image = My.Resources.Resources.fotolia_809801
        Me.PictureBox3.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(216, 428)
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(732, 100)
        Me.Panel2.TabIndex = 0
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider.ContainerControl = Me
        '
        'W_WorkFlow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(746, 583)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "W_WorkFlow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.grpbWelcome.ResumeLayout(False)
        Me.grpbWelcome.PerformLayout()
        CType(Me.pbWelcome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbFinish.ResumeLayout(False)
        CType(Me.pbFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbDisposal.ResumeLayout(False)
        Me.grpbDisposal.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbProgress.ResumeLayout(False)
        CType(Me.pbProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbQandNQ.ResumeLayout(False)
        Me.grpbQandNQ.PerformLayout()
        Me.tabQualiDetails.ResumeLayout(False)
        Me.tabAtCost.ResumeLayout(False)
        Me.tabAtCost.PerformLayout()
        Me.tabDep.ResumeLayout(False)
        Me.tabDep.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbMainCat.ResumeLayout(False)
        Me.grpbMainCat.PerformLayout()
        CType(Me.pbCompanyInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbSubCat.ResumeLayout(False)
        Me.grpbSubCat.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbTransfer.ResumeLayout(False)
        Me.grpbTransfer.PerformLayout()
        Me.tabTransferDetail.ResumeLayout(False)
        Me.tabpAtCost.ResumeLayout(False)
        Me.tabpAtCost.PerformLayout()
        Me.tabpDepreciation.ResumeLayout(False)
        Me.tabpDepreciation.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
