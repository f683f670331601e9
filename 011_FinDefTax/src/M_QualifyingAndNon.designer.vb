Partial Class M_QualifyingAndNon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The declared controls laid out plainly: the summary tab (filters over a grid) and the data-entry tab
    ''' (category, period, and the at-cost and depreciation movements, qualifying beside non-qualifying).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNonQualiDepAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtQualiDepAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtQualiACDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtQualiACTransfer = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiACTransfer = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiACDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiDepTransfer = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiDepDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtQualiDepTransfer = New FMergeControl.FMerge_NumberBox
        Me.txtQualiDepDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtNonQualiACHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.txtQualiACHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.tabQualifyingAndNon = New FMergeControl.FMerge_TabControl
        Me.cmbType = New FMergeControl.FMerge_ComboBox
        Me.btnQualiPercent = New System.Windows.Forms.Button
        Me.cmbSubCat = New FMergeControl.FMerge_ComboBox
        Me.cmbMainCat = New FMergeControl.FMerge_ComboBox
        Me.lblMCat = New System.Windows.Forms.Label
        Me.cboPeriod = New FMergeControl.FMerge_ComboBox
        Me.cboSCat = New FMergeControl.FMerge_ComboBox
        Me.cboMCat = New FMergeControl.FMerge_ComboBox
        Me.lblSCat = New System.Windows.Forms.Label
        Me.chkAllSubCat = New System.Windows.Forms.CheckBox
        Me.lblP = New System.Windows.Forms.Label
        Me.chkAllPeriod = New System.Windows.Forms.CheckBox
        Me.chkMainCategory = New System.Windows.Forms.CheckBox
        Me.lblType = New System.Windows.Forms.Label
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.tabQualiDetails = New System.Windows.Forms.TabControl
        Me.tabAtCost = New System.Windows.Forms.TabPage
        Me.tabDep = New System.Windows.Forms.TabPage
        Me.tsQualifyingAndNon = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.dgNonDeductibleExpenses = New FMergeControl.FMerge_DataGridView
        Me.tabpQualifyingAndNon = New System.Windows.Forms.TabPage
        Me.cmbYear = New FMergeControl.FMerge_ComboBox
        Me.lblYear = New System.Windows.Forms.Label
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.txtNonQualiACBalCF = New FMergeControl.FMerge_NumberBox
        Me.lblNonACBalCF = New System.Windows.Forms.Label
        Me.lblNonACAdditions = New System.Windows.Forms.Label
        Me.lblNonACHistoricalAdj = New System.Windows.Forms.Label
        Me.txtNonQualiACBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblNonACBalBF = New System.Windows.Forms.Label
        Me.lblNonQualifying = New System.Windows.Forms.Label
        Me.lblQualifying = New System.Windows.Forms.Label
        Me.txtQualiACBalCF = New FMergeControl.FMerge_NumberBox
        Me.lblQualiACBalCF = New System.Windows.Forms.Label
        Me.lblQualiACAdditions = New System.Windows.Forms.Label
        Me.lblQualiACHistoricalAdj = New System.Windows.Forms.Label
        Me.txtQualiACBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblQualiACBalBF = New System.Windows.Forms.Label
        Me.txtNonQualiDepBalCF = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiDepBalCF = New System.Windows.Forms.Label
        Me.lblNonQualiDepAdditions = New System.Windows.Forms.Label
        Me.txtNonQualiDepHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiDepHistoricalAdj = New System.Windows.Forms.Label
        Me.txtNonQualiDepBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblNonQualiDepBalBF = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtQualiDepBalCF = New FMergeControl.FMerge_NumberBox
        Me.lblQualiDepBalCF = New System.Windows.Forms.Label
        Me.lblQualiDepAdditions = New System.Windows.Forms.Label
        Me.txtQualiDepHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.lblQualiDepHistoricalAdj = New System.Windows.Forms.Label
        Me.txtQualiDepBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblQualiDepBalBF = New System.Windows.Forms.Label
        Me.lblNonACTransfer = New System.Windows.Forms.Label
        Me.lblNonACDisposal = New System.Windows.Forms.Label
        Me.lblQualiACTransfer = New System.Windows.Forms.Label
        Me.lblQualiACDisposal = New System.Windows.Forms.Label
        Me.lblNonQualiDepTransfer = New System.Windows.Forms.Label
        Me.lblNonQualiDepDisposal = New System.Windows.Forms.Label
        Me.lblQualiDepTransfer = New System.Windows.Forms.Label
        Me.lblQualiDepDisposal = New System.Windows.Forms.Label
        Me.txtNonQualiACAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtQualiACAdditions = New FMergeControl.FMerge_NumberBox
        Me.tsQualifyingAndNon.SuspendLayout()
        Me.tabQualifyingAndNon.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsQualifyingAndNon
        '
        Me.tsQualifyingAndNon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.CloseToolStripButton, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.tsQualifyingAndNon.Name = "tsQualifyingAndNon"
        Me.tsQualifyingAndNon.TabIndex = 0
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Text = "&Delete"
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Text = "He&lp"
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        '
        'tabQualifyingAndNon
        '
        Me.tabQualifyingAndNon.Controls.Add(Me.tabpSummary)
        Me.tabQualifyingAndNon.Controls.Add(Me.tabpQualifyingAndNon)
        Me.tabQualifyingAndNon.Location = New System.Drawing.Point(0, 28)
        Me.tabQualifyingAndNon.Name = "tabQualifyingAndNon"
        Me.tabQualifyingAndNon.Size = New System.Drawing.Size(700, 440)
        Me.tabQualifyingAndNon.TabIndex = 1
        '
        'tabpSummary
        '
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'tabpQualifyingAndNon
        '
        Me.tabpQualifyingAndNon.Name = "tabpQualifyingAndNon"
        Me.tabpQualifyingAndNon.Text = "Qualifying And Non-Qualifying"
        Me.tabpQualifyingAndNon.UseVisualStyleBackColor = True
        '
        'lblMCat
        '
        Me.lblMCat.Location = New System.Drawing.Point(10, 13)
        Me.lblMCat.Name = "lblMCat"
        Me.lblMCat.Size = New System.Drawing.Size(110, 20)
        Me.lblMCat.Text = "Main Category"
        Me.lblMCat.TabIndex = 0
        '
        'cboMCat
        '
        Me.cboMCat.Location = New System.Drawing.Point(125, 10)
        Me.cboMCat.Name = "cboMCat"
        Me.cboMCat.Size = New System.Drawing.Size(250, 21)
        Me.cboMCat.TabIndex = 1
        '
        'chkMainCategory
        '
        Me.chkMainCategory.Location = New System.Drawing.Point(390, 10)
        Me.chkMainCategory.Name = "chkMainCategory"
        Me.chkMainCategory.Size = New System.Drawing.Size(180, 21)
        Me.chkMainCategory.Text = "By Main Category"
        Me.chkMainCategory.TabIndex = 2
        '
        'lblSCat
        '
        Me.lblSCat.Location = New System.Drawing.Point(10, 41)
        Me.lblSCat.Name = "lblSCat"
        Me.lblSCat.Size = New System.Drawing.Size(110, 20)
        Me.lblSCat.Text = "Sub Category"
        Me.lblSCat.TabIndex = 3
        '
        'cboSCat
        '
        Me.cboSCat.Location = New System.Drawing.Point(125, 38)
        Me.cboSCat.Name = "cboSCat"
        Me.cboSCat.Size = New System.Drawing.Size(250, 21)
        Me.cboSCat.TabIndex = 4
        '
        'chkAllSubCat
        '
        Me.chkAllSubCat.Location = New System.Drawing.Point(390, 38)
        Me.chkAllSubCat.Name = "chkAllSubCat"
        Me.chkAllSubCat.Size = New System.Drawing.Size(180, 21)
        Me.chkAllSubCat.Text = "All Sub Categories"
        Me.chkAllSubCat.TabIndex = 5
        '
        'lblP
        '
        Me.lblP.Location = New System.Drawing.Point(10, 69)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(110, 20)
        Me.lblP.Text = "Period"
        Me.lblP.TabIndex = 6
        '
        'cboPeriod
        '
        Me.cboPeriod.Location = New System.Drawing.Point(125, 66)
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.Size = New System.Drawing.Size(250, 21)
        Me.cboPeriod.TabIndex = 7
        '
        'chkAllPeriod
        '
        Me.chkAllPeriod.Location = New System.Drawing.Point(390, 66)
        Me.chkAllPeriod.Name = "chkAllPeriod"
        Me.chkAllPeriod.Size = New System.Drawing.Size(180, 21)
        Me.chkAllPeriod.Text = "All Periods"
        Me.chkAllPeriod.TabIndex = 8
        '
        'dgNonDeductibleExpenses
        '
        Me.dgNonDeductibleExpenses.Location = New System.Drawing.Point(10, 96)
        Me.dgNonDeductibleExpenses.Name = "dgNonDeductibleExpenses"
        Me.dgNonDeductibleExpenses.Size = New System.Drawing.Size(670, 310)
        Me.dgNonDeductibleExpenses.TabIndex = 9
        Me.dgNonDeductibleExpenses.ReadOnly = True
        Me.dgNonDeductibleExpenses.AllowUserToAddRows = False
        '
        'lblMainCat
        '
        Me.lblMainCat.Location = New System.Drawing.Point(10, 13)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(120, 20)
        Me.lblMainCat.Text = "Main Category"
        Me.lblMainCat.TabIndex = 0
        '
        'cmbMainCat
        '
        Me.cmbMainCat.Location = New System.Drawing.Point(135, 10)
        Me.cmbMainCat.Name = "cmbMainCat"
        Me.cmbMainCat.Size = New System.Drawing.Size(250, 21)
        Me.cmbMainCat.TabIndex = 1
        '
        'lblSubCat
        '
        Me.lblSubCat.Location = New System.Drawing.Point(10, 39)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(120, 20)
        Me.lblSubCat.Text = "Sub Category"
        Me.lblSubCat.TabIndex = 2
        '
        'cmbSubCat
        '
        Me.cmbSubCat.Location = New System.Drawing.Point(135, 36)
        Me.cmbSubCat.Name = "cmbSubCat"
        Me.cmbSubCat.Size = New System.Drawing.Size(250, 21)
        Me.cmbSubCat.TabIndex = 3
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(10, 65)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(120, 20)
        Me.lblType.Text = "Type of Financing"
        Me.lblType.TabIndex = 4
        '
        'cmbType
        '
        Me.cmbType.Location = New System.Drawing.Point(135, 62)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(250, 21)
        Me.cmbType.TabIndex = 5
        '
        'lblYear
        '
        Me.lblYear.Location = New System.Drawing.Point(10, 91)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(120, 20)
        Me.lblYear.Text = "Financial Year"
        Me.lblYear.TabIndex = 6
        '
        'cmbYear
        '
        Me.cmbYear.Location = New System.Drawing.Point(135, 88)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(250, 21)
        Me.cmbYear.TabIndex = 7
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(10, 117)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(120, 20)
        Me.lblPeriod.Text = "Period"
        Me.lblPeriod.TabIndex = 8
        '
        'cmbPeriod
        '
        Me.cmbPeriod.Location = New System.Drawing.Point(135, 114)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(250, 21)
        Me.cmbPeriod.TabIndex = 9
        '
        'btnQualiPercent
        '
        Me.btnQualiPercent.Location = New System.Drawing.Point(400, 114)
        Me.btnQualiPercent.Name = "btnQualiPercent"
        Me.btnQualiPercent.Size = New System.Drawing.Size(160, 23)
        Me.btnQualiPercent.Text = "Compute Depreciation"
        Me.btnQualiPercent.TabIndex = 10
        '
        'tabQualiDetails
        '
        Me.tabQualiDetails.Controls.Add(Me.tabAtCost)
        Me.tabQualiDetails.Controls.Add(Me.tabDep)
        Me.tabQualiDetails.Location = New System.Drawing.Point(10, 145)
        Me.tabQualiDetails.Name = "tabQualiDetails"
        Me.tabQualiDetails.Size = New System.Drawing.Size(670, 255)
        Me.tabQualiDetails.TabIndex = 11
        '
        'tabAtCost
        '
        Me.tabAtCost.Name = "tabAtCost"
        Me.tabAtCost.Text = "At Cost"
        Me.tabAtCost.UseVisualStyleBackColor = True
        '
        'tabDep
        '
        Me.tabDep.Name = "tabDep"
        Me.tabDep.Text = "Accumulated Depreciation"
        Me.tabDep.UseVisualStyleBackColor = True
        '
        'lblQualifying
        '
        Me.lblQualifying.Location = New System.Drawing.Point(210, 8)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(150, 20)
        Me.lblQualifying.Text = "Qualifying"
        Me.lblQualifying.TabIndex = 0
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.Location = New System.Drawing.Point(400, 8)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(150, 20)
        Me.lblNonQualifying.Text = "Non-Qualifying"
        Me.lblNonQualifying.TabIndex = 1
        '
        'lblQualiACBalBF
        '
        Me.lblQualiACBalBF.Location = New System.Drawing.Point(10, 35)
        Me.lblQualiACBalBF.Name = "lblQualiACBalBF"
        Me.lblQualiACBalBF.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACBalBF.Text = "Balance B/F"
        Me.lblQualiACBalBF.TabIndex = 2
        '
        'txtQualiACBalBF
        '
        Me.txtQualiACBalBF.Location = New System.Drawing.Point(210, 32)
        Me.txtQualiACBalBF.Name = "txtQualiACBalBF"
        Me.txtQualiACBalBF.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACBalBF.TabIndex = 3
        Me.txtQualiACBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiACBalBF.Enabled = False
        '
        'txtNonQualiACBalBF
        '
        Me.txtNonQualiACBalBF.Location = New System.Drawing.Point(400, 32)
        Me.txtNonQualiACBalBF.Name = "txtNonQualiACBalBF"
        Me.txtNonQualiACBalBF.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACBalBF.TabIndex = 4
        Me.txtNonQualiACBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiACBalBF.Enabled = False
        '
        'lblQualiACHistoricalAdj
        '
        Me.lblQualiACHistoricalAdj.Location = New System.Drawing.Point(10, 63)
        Me.lblQualiACHistoricalAdj.Name = "lblQualiACHistoricalAdj"
        Me.lblQualiACHistoricalAdj.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACHistoricalAdj.Text = "Historical Adjustment"
        Me.lblQualiACHistoricalAdj.TabIndex = 5
        '
        'txtQualiACHistoricalAdj
        '
        Me.txtQualiACHistoricalAdj.Location = New System.Drawing.Point(210, 60)
        Me.txtQualiACHistoricalAdj.Name = "txtQualiACHistoricalAdj"
        Me.txtQualiACHistoricalAdj.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACHistoricalAdj.TabIndex = 6
        Me.txtQualiACHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiACHistoricalAdj
        '
        Me.txtNonQualiACHistoricalAdj.Location = New System.Drawing.Point(400, 60)
        Me.txtNonQualiACHistoricalAdj.Name = "txtNonQualiACHistoricalAdj"
        Me.txtNonQualiACHistoricalAdj.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACHistoricalAdj.TabIndex = 7
        Me.txtNonQualiACHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACAdditions
        '
        Me.lblQualiACAdditions.Location = New System.Drawing.Point(10, 91)
        Me.lblQualiACAdditions.Name = "lblQualiACAdditions"
        Me.lblQualiACAdditions.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACAdditions.Text = "Additions"
        Me.lblQualiACAdditions.TabIndex = 8
        '
        'txtQualiACAdditions
        '
        Me.txtQualiACAdditions.Location = New System.Drawing.Point(210, 88)
        Me.txtQualiACAdditions.Name = "txtQualiACAdditions"
        Me.txtQualiACAdditions.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACAdditions.TabIndex = 9
        Me.txtQualiACAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiACAdditions
        '
        Me.txtNonQualiACAdditions.Location = New System.Drawing.Point(400, 88)
        Me.txtNonQualiACAdditions.Name = "txtNonQualiACAdditions"
        Me.txtNonQualiACAdditions.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACAdditions.TabIndex = 10
        Me.txtNonQualiACAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACTransfer
        '
        Me.lblQualiACTransfer.Location = New System.Drawing.Point(10, 119)
        Me.lblQualiACTransfer.Name = "lblQualiACTransfer"
        Me.lblQualiACTransfer.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACTransfer.Text = "Transfer"
        Me.lblQualiACTransfer.TabIndex = 11
        '
        'txtQualiACTransfer
        '
        Me.txtQualiACTransfer.Location = New System.Drawing.Point(210, 116)
        Me.txtQualiACTransfer.Name = "txtQualiACTransfer"
        Me.txtQualiACTransfer.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACTransfer.TabIndex = 12
        Me.txtQualiACTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiACTransfer.Enabled = False
        '
        'txtNonQualiACTransfer
        '
        Me.txtNonQualiACTransfer.Location = New System.Drawing.Point(400, 116)
        Me.txtNonQualiACTransfer.Name = "txtNonQualiACTransfer"
        Me.txtNonQualiACTransfer.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACTransfer.TabIndex = 13
        Me.txtNonQualiACTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiACTransfer.Enabled = False
        '
        'lblQualiACDisposal
        '
        Me.lblQualiACDisposal.Location = New System.Drawing.Point(10, 147)
        Me.lblQualiACDisposal.Name = "lblQualiACDisposal"
        Me.lblQualiACDisposal.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACDisposal.Text = "Disposal"
        Me.lblQualiACDisposal.TabIndex = 14
        '
        'txtQualiACDisposal
        '
        Me.txtQualiACDisposal.Location = New System.Drawing.Point(210, 144)
        Me.txtQualiACDisposal.Name = "txtQualiACDisposal"
        Me.txtQualiACDisposal.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACDisposal.TabIndex = 15
        Me.txtQualiACDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiACDisposal
        '
        Me.txtNonQualiACDisposal.Location = New System.Drawing.Point(400, 144)
        Me.txtNonQualiACDisposal.Name = "txtNonQualiACDisposal"
        Me.txtNonQualiACDisposal.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACDisposal.TabIndex = 16
        Me.txtNonQualiACDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiACBalCF
        '
        Me.lblQualiACBalCF.Location = New System.Drawing.Point(10, 175)
        Me.lblQualiACBalCF.Name = "lblQualiACBalCF"
        Me.lblQualiACBalCF.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiACBalCF.Text = "Balance C/F"
        Me.lblQualiACBalCF.TabIndex = 17
        '
        'txtQualiACBalCF
        '
        Me.txtQualiACBalCF.Location = New System.Drawing.Point(210, 172)
        Me.txtQualiACBalCF.Name = "txtQualiACBalCF"
        Me.txtQualiACBalCF.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiACBalCF.TabIndex = 18
        Me.txtQualiACBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiACBalCF.Enabled = False
        '
        'txtNonQualiACBalCF
        '
        Me.txtNonQualiACBalCF.Location = New System.Drawing.Point(400, 172)
        Me.txtNonQualiACBalCF.Name = "txtNonQualiACBalCF"
        Me.txtNonQualiACBalCF.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiACBalCF.TabIndex = 19
        Me.txtNonQualiACBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiACBalCF.Enabled = False
        '
        'lblNonACBalBF
        '
        Me.lblNonACBalBF.Location = New System.Drawing.Point(560, 35)
        Me.lblNonACBalBF.Name = "lblNonACBalBF"
        Me.lblNonACBalBF.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACBalBF.Text = ""
        Me.lblNonACBalBF.TabIndex = 20
        '
        'lblNonACHistoricalAdj
        '
        Me.lblNonACHistoricalAdj.Location = New System.Drawing.Point(560, 63)
        Me.lblNonACHistoricalAdj.Name = "lblNonACHistoricalAdj"
        Me.lblNonACHistoricalAdj.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACHistoricalAdj.Text = ""
        Me.lblNonACHistoricalAdj.TabIndex = 21
        '
        'lblNonACAdditions
        '
        Me.lblNonACAdditions.Location = New System.Drawing.Point(560, 91)
        Me.lblNonACAdditions.Name = "lblNonACAdditions"
        Me.lblNonACAdditions.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACAdditions.Text = ""
        Me.lblNonACAdditions.TabIndex = 22
        '
        'lblNonACTransfer
        '
        Me.lblNonACTransfer.Location = New System.Drawing.Point(560, 119)
        Me.lblNonACTransfer.Name = "lblNonACTransfer"
        Me.lblNonACTransfer.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACTransfer.Text = ""
        Me.lblNonACTransfer.TabIndex = 23
        '
        'lblNonACDisposal
        '
        Me.lblNonACDisposal.Location = New System.Drawing.Point(560, 147)
        Me.lblNonACDisposal.Name = "lblNonACDisposal"
        Me.lblNonACDisposal.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACDisposal.Text = ""
        Me.lblNonACDisposal.TabIndex = 24
        '
        'lblNonACBalCF
        '
        Me.lblNonACBalCF.Location = New System.Drawing.Point(560, 175)
        Me.lblNonACBalCF.Name = "lblNonACBalCF"
        Me.lblNonACBalCF.Size = New System.Drawing.Size(100, 20)
        Me.lblNonACBalCF.Text = ""
        Me.lblNonACBalCF.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(210, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 20)
        Me.Label7.Text = "Qualifying"
        Me.Label7.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(400, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 20)
        Me.Label8.Text = "Non-Qualifying"
        Me.Label8.TabIndex = 1
        '
        'lblQualiDepBalBF
        '
        Me.lblQualiDepBalBF.Location = New System.Drawing.Point(10, 35)
        Me.lblQualiDepBalBF.Name = "lblQualiDepBalBF"
        Me.lblQualiDepBalBF.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepBalBF.Text = "Balance B/F"
        Me.lblQualiDepBalBF.TabIndex = 2
        '
        'txtQualiDepBalBF
        '
        Me.txtQualiDepBalBF.Location = New System.Drawing.Point(210, 32)
        Me.txtQualiDepBalBF.Name = "txtQualiDepBalBF"
        Me.txtQualiDepBalBF.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepBalBF.TabIndex = 3
        Me.txtQualiDepBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiDepBalBF.Enabled = False
        '
        'txtNonQualiDepBalBF
        '
        Me.txtNonQualiDepBalBF.Location = New System.Drawing.Point(400, 32)
        Me.txtNonQualiDepBalBF.Name = "txtNonQualiDepBalBF"
        Me.txtNonQualiDepBalBF.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepBalBF.TabIndex = 4
        Me.txtNonQualiDepBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiDepBalBF.Enabled = False
        '
        'lblQualiDepHistoricalAdj
        '
        Me.lblQualiDepHistoricalAdj.Location = New System.Drawing.Point(10, 63)
        Me.lblQualiDepHistoricalAdj.Name = "lblQualiDepHistoricalAdj"
        Me.lblQualiDepHistoricalAdj.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepHistoricalAdj.Text = "Historical Adjustment"
        Me.lblQualiDepHistoricalAdj.TabIndex = 5
        '
        'txtQualiDepHistoricalAdj
        '
        Me.txtQualiDepHistoricalAdj.Location = New System.Drawing.Point(210, 60)
        Me.txtQualiDepHistoricalAdj.Name = "txtQualiDepHistoricalAdj"
        Me.txtQualiDepHistoricalAdj.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepHistoricalAdj.TabIndex = 6
        Me.txtQualiDepHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiDepHistoricalAdj
        '
        Me.txtNonQualiDepHistoricalAdj.Location = New System.Drawing.Point(400, 60)
        Me.txtNonQualiDepHistoricalAdj.Name = "txtNonQualiDepHistoricalAdj"
        Me.txtNonQualiDepHistoricalAdj.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepHistoricalAdj.TabIndex = 7
        Me.txtNonQualiDepHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepAdditions
        '
        Me.lblQualiDepAdditions.Location = New System.Drawing.Point(10, 91)
        Me.lblQualiDepAdditions.Name = "lblQualiDepAdditions"
        Me.lblQualiDepAdditions.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepAdditions.Text = "Additions"
        Me.lblQualiDepAdditions.TabIndex = 8
        '
        'txtQualiDepAdditions
        '
        Me.txtQualiDepAdditions.Location = New System.Drawing.Point(210, 88)
        Me.txtQualiDepAdditions.Name = "txtQualiDepAdditions"
        Me.txtQualiDepAdditions.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepAdditions.TabIndex = 9
        Me.txtQualiDepAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiDepAdditions
        '
        Me.txtNonQualiDepAdditions.Location = New System.Drawing.Point(400, 88)
        Me.txtNonQualiDepAdditions.Name = "txtNonQualiDepAdditions"
        Me.txtNonQualiDepAdditions.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepAdditions.TabIndex = 10
        Me.txtNonQualiDepAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepTransfer
        '
        Me.lblQualiDepTransfer.Location = New System.Drawing.Point(10, 119)
        Me.lblQualiDepTransfer.Name = "lblQualiDepTransfer"
        Me.lblQualiDepTransfer.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepTransfer.Text = "Transfer"
        Me.lblQualiDepTransfer.TabIndex = 11
        '
        'txtQualiDepTransfer
        '
        Me.txtQualiDepTransfer.Location = New System.Drawing.Point(210, 116)
        Me.txtQualiDepTransfer.Name = "txtQualiDepTransfer"
        Me.txtQualiDepTransfer.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepTransfer.TabIndex = 12
        Me.txtQualiDepTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiDepTransfer.Enabled = False
        '
        'txtNonQualiDepTransfer
        '
        Me.txtNonQualiDepTransfer.Location = New System.Drawing.Point(400, 116)
        Me.txtNonQualiDepTransfer.Name = "txtNonQualiDepTransfer"
        Me.txtNonQualiDepTransfer.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepTransfer.TabIndex = 13
        Me.txtNonQualiDepTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiDepTransfer.Enabled = False
        '
        'lblQualiDepDisposal
        '
        Me.lblQualiDepDisposal.Location = New System.Drawing.Point(10, 147)
        Me.lblQualiDepDisposal.Name = "lblQualiDepDisposal"
        Me.lblQualiDepDisposal.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepDisposal.Text = "Disposal"
        Me.lblQualiDepDisposal.TabIndex = 14
        '
        'txtQualiDepDisposal
        '
        Me.txtQualiDepDisposal.Location = New System.Drawing.Point(210, 144)
        Me.txtQualiDepDisposal.Name = "txtQualiDepDisposal"
        Me.txtQualiDepDisposal.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepDisposal.TabIndex = 15
        Me.txtQualiDepDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNonQualiDepDisposal
        '
        Me.txtNonQualiDepDisposal.Location = New System.Drawing.Point(400, 144)
        Me.txtNonQualiDepDisposal.Name = "txtNonQualiDepDisposal"
        Me.txtNonQualiDepDisposal.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepDisposal.TabIndex = 16
        Me.txtNonQualiDepDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDepBalCF
        '
        Me.lblQualiDepBalCF.Location = New System.Drawing.Point(10, 175)
        Me.lblQualiDepBalCF.Name = "lblQualiDepBalCF"
        Me.lblQualiDepBalCF.Size = New System.Drawing.Size(190, 20)
        Me.lblQualiDepBalCF.Text = "Balance C/F"
        Me.lblQualiDepBalCF.TabIndex = 17
        '
        'txtQualiDepBalCF
        '
        Me.txtQualiDepBalCF.Location = New System.Drawing.Point(210, 172)
        Me.txtQualiDepBalCF.Name = "txtQualiDepBalCF"
        Me.txtQualiDepBalCF.Size = New System.Drawing.Size(150, 21)
        Me.txtQualiDepBalCF.TabIndex = 18
        Me.txtQualiDepBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQualiDepBalCF.Enabled = False
        '
        'txtNonQualiDepBalCF
        '
        Me.txtNonQualiDepBalCF.Location = New System.Drawing.Point(400, 172)
        Me.txtNonQualiDepBalCF.Name = "txtNonQualiDepBalCF"
        Me.txtNonQualiDepBalCF.Size = New System.Drawing.Size(150, 21)
        Me.txtNonQualiDepBalCF.TabIndex = 19
        Me.txtNonQualiDepBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNonQualiDepBalCF.Enabled = False
        '
        'lblNonQualiDepBalBF
        '
        Me.lblNonQualiDepBalBF.Location = New System.Drawing.Point(560, 35)
        Me.lblNonQualiDepBalBF.Name = "lblNonQualiDepBalBF"
        Me.lblNonQualiDepBalBF.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepBalBF.Text = ""
        Me.lblNonQualiDepBalBF.TabIndex = 20
        '
        'lblNonQualiDepHistoricalAdj
        '
        Me.lblNonQualiDepHistoricalAdj.Location = New System.Drawing.Point(560, 63)
        Me.lblNonQualiDepHistoricalAdj.Name = "lblNonQualiDepHistoricalAdj"
        Me.lblNonQualiDepHistoricalAdj.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepHistoricalAdj.Text = ""
        Me.lblNonQualiDepHistoricalAdj.TabIndex = 21
        '
        'lblNonQualiDepAdditions
        '
        Me.lblNonQualiDepAdditions.Location = New System.Drawing.Point(560, 91)
        Me.lblNonQualiDepAdditions.Name = "lblNonQualiDepAdditions"
        Me.lblNonQualiDepAdditions.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepAdditions.Text = ""
        Me.lblNonQualiDepAdditions.TabIndex = 22
        '
        'lblNonQualiDepTransfer
        '
        Me.lblNonQualiDepTransfer.Location = New System.Drawing.Point(560, 119)
        Me.lblNonQualiDepTransfer.Name = "lblNonQualiDepTransfer"
        Me.lblNonQualiDepTransfer.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepTransfer.Text = ""
        Me.lblNonQualiDepTransfer.TabIndex = 23
        '
        'lblNonQualiDepDisposal
        '
        Me.lblNonQualiDepDisposal.Location = New System.Drawing.Point(560, 147)
        Me.lblNonQualiDepDisposal.Name = "lblNonQualiDepDisposal"
        Me.lblNonQualiDepDisposal.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepDisposal.Text = ""
        Me.lblNonQualiDepDisposal.TabIndex = 24
        '
        'lblNonQualiDepBalCF
        '
        Me.lblNonQualiDepBalCF.Location = New System.Drawing.Point(560, 175)
        Me.lblNonQualiDepBalCF.Name = "lblNonQualiDepBalCF"
        Me.lblNonQualiDepBalCF.Size = New System.Drawing.Size(100, 20)
        Me.lblNonQualiDepBalCF.Text = ""
        Me.lblNonQualiDepBalCF.TabIndex = 25
        Me.tabpSummary.Controls.Add(Me.lblMCat)
        Me.tabpSummary.Controls.Add(Me.cboMCat)
        Me.tabpSummary.Controls.Add(Me.chkMainCategory)
        Me.tabpSummary.Controls.Add(Me.lblSCat)
        Me.tabpSummary.Controls.Add(Me.cboSCat)
        Me.tabpSummary.Controls.Add(Me.chkAllSubCat)
        Me.tabpSummary.Controls.Add(Me.lblP)
        Me.tabpSummary.Controls.Add(Me.cboPeriod)
        Me.tabpSummary.Controls.Add(Me.chkAllPeriod)
        Me.tabpSummary.Controls.Add(Me.dgNonDeductibleExpenses)
        Me.tabpQualifyingAndNon.Controls.Add(Me.lblMainCat)
        Me.tabpQualifyingAndNon.Controls.Add(Me.cmbMainCat)
        Me.tabpQualifyingAndNon.Controls.Add(Me.lblSubCat)
        Me.tabpQualifyingAndNon.Controls.Add(Me.cmbSubCat)
        Me.tabpQualifyingAndNon.Controls.Add(Me.lblType)
        Me.tabpQualifyingAndNon.Controls.Add(Me.cmbType)
        Me.tabpQualifyingAndNon.Controls.Add(Me.lblYear)
        Me.tabpQualifyingAndNon.Controls.Add(Me.cmbYear)
        Me.tabpQualifyingAndNon.Controls.Add(Me.lblPeriod)
        Me.tabpQualifyingAndNon.Controls.Add(Me.cmbPeriod)
        Me.tabpQualifyingAndNon.Controls.Add(Me.btnQualiPercent)
        Me.tabpQualifyingAndNon.Controls.Add(Me.tabQualiDetails)
        Me.tabAtCost.Controls.Add(Me.lblQualifying)
        Me.tabAtCost.Controls.Add(Me.lblNonQualifying)
        Me.tabAtCost.Controls.Add(Me.lblQualiACBalBF)
        Me.tabAtCost.Controls.Add(Me.txtQualiACBalBF)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACBalBF)
        Me.tabAtCost.Controls.Add(Me.lblQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.txtQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.lblQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.txtQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACAdditions)
        Me.tabAtCost.Controls.Add(Me.lblQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.txtQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACTransfer)
        Me.tabAtCost.Controls.Add(Me.lblQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.txtQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACDisposal)
        Me.tabAtCost.Controls.Add(Me.lblQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.txtQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.txtNonQualiACBalCF)
        Me.tabAtCost.Controls.Add(Me.lblNonACBalBF)
        Me.tabAtCost.Controls.Add(Me.lblNonACHistoricalAdj)
        Me.tabAtCost.Controls.Add(Me.lblNonACAdditions)
        Me.tabAtCost.Controls.Add(Me.lblNonACTransfer)
        Me.tabAtCost.Controls.Add(Me.lblNonACDisposal)
        Me.tabAtCost.Controls.Add(Me.lblNonACBalCF)
        Me.tabDep.Controls.Add(Me.Label7)
        Me.tabDep.Controls.Add(Me.Label8)
        Me.tabDep.Controls.Add(Me.lblQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.txtQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.lblQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.txtQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.lblQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.txtQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.lblQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.txtQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.lblQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.txtQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.lblQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.txtQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.txtNonQualiDepBalCF)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepBalBF)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepHistoricalAdj)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepAdditions)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepTransfer)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepDisposal)
        Me.tabDep.Controls.Add(Me.lblNonQualiDepBalCF)
        '
        'M_QualifyingAndNon
        '
        Me.ClientSize = New System.Drawing.Size(700, 470)
        Me.Controls.Add(Me.tabQualifyingAndNon)
        Me.Controls.Add(Me.tsQualifyingAndNon)
        Me.Name = "M_QualifyingAndNon"
        Me.Text = "Qualifying And Non-Qualifying"
        Me.tsQualifyingAndNon.ResumeLayout(False)
        Me.tsQualifyingAndNon.PerformLayout()
        Me.tabQualifyingAndNon.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents tabQualiDetails As System.Windows.Forms.TabControl
    Friend WithEvents tabAtCost As System.Windows.Forms.TabPage
    Friend WithEvents tabDep As System.Windows.Forms.TabPage
    Friend WithEvents tsQualifyingAndNon As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents dgNonDeductibleExpenses As FMergeControl.FMerge_DataGridView
    Friend WithEvents tabpQualifyingAndNon As System.Windows.Forms.TabPage
    Friend WithEvents cmbYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiACBalCF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonACBalCF As System.Windows.Forms.Label
    Friend WithEvents lblNonACAdditions As System.Windows.Forms.Label
    Friend WithEvents lblNonACHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiACBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonACBalBF As System.Windows.Forms.Label
    Friend WithEvents lblNonQualifying As System.Windows.Forms.Label
    Friend WithEvents lblQualifying As System.Windows.Forms.Label
    Friend WithEvents txtQualiACBalCF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiACBalCF As System.Windows.Forms.Label
    Friend WithEvents lblQualiACAdditions As System.Windows.Forms.Label
    Friend WithEvents lblQualiACHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtQualiACBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiACBalBF As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiDepBalCF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiDepBalCF As System.Windows.Forms.Label
    Friend WithEvents lblNonQualiDepAdditions As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiDepHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiDepHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiDepBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiDepBalBF As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtQualiDepBalCF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiDepBalCF As System.Windows.Forms.Label
    Friend WithEvents lblQualiDepAdditions As System.Windows.Forms.Label
    Friend WithEvents txtQualiDepHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiDepHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtQualiDepBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiDepBalBF As System.Windows.Forms.Label
    Friend WithEvents lblNonACTransfer As System.Windows.Forms.Label
    Friend WithEvents lblNonACDisposal As System.Windows.Forms.Label
    Friend WithEvents lblQualiACTransfer As System.Windows.Forms.Label
    Friend WithEvents lblQualiACDisposal As System.Windows.Forms.Label
    Friend WithEvents lblNonQualiDepTransfer As System.Windows.Forms.Label
    Friend WithEvents lblNonQualiDepDisposal As System.Windows.Forms.Label
    Friend WithEvents lblQualiDepTransfer As System.Windows.Forms.Label
    Friend WithEvents lblQualiDepDisposal As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiACAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiACAdditions As FMergeControl.FMerge_NumberBox
End Class
