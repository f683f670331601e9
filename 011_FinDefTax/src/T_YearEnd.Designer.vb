<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T_YearEnd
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpbWelcome = New System.Windows.Forms.GroupBox
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.btnWelcomeCancel = New System.Windows.Forms.Button
        Me.btnWelcomeNext = New System.Windows.Forms.Button
        Me.grpbPeriodSel = New System.Windows.Forms.GroupBox
        Me.lblFiscalYear = New System.Windows.Forms.Label
        Me.txtFiscalYear = New FMergeControl.FMerge_TextboxThm
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.dtpStartDate = New FMergeControl.FMerge_DatePickerThm
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.dtpEndDate = New FMergeControl.FMerge_DatePickerThm
        Me.chkBackup = New System.Windows.Forms.CheckBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtLocation = New FMergeControl.FMerge_TextboxThm
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnPeriodSelBack = New System.Windows.Forms.Button
        Me.btnPeriodSelNext = New System.Windows.Forms.Button
        Me.grpbYesDefPeriod = New System.Windows.Forms.GroupBox
        Me.lblFrmChargeableIncome = New System.Windows.Forms.Label
        Me.txtFrmChargeableIncome = New FMergeControl.FMerge_TextboxThm
        Me.lblToChargeableIncome = New System.Windows.Forms.Label
        Me.txtToChargeableIncome = New FMergeControl.FMerge_TextboxThm
        Me.lblFromTaxRate = New System.Windows.Forms.Label
        Me.txtFromTaxRate = New FMergeControl.FMerge_TextboxThm
        Me.lblAboveChargeableIncome = New System.Windows.Forms.Label
        Me.txtAboveChargeableIncome = New FMergeControl.FMerge_TextboxThm
        Me.lblAboveTaxRate = New System.Windows.Forms.Label
        Me.txtAboveTaxRate = New FMergeControl.FMerge_TextboxThm
        Me.lblAverageTaxRate = New System.Windows.Forms.Label
        Me.txtAverageTaxRate = New FMergeControl.FMerge_TextboxThm
        Me.btnYesDefPeriodBack = New System.Windows.Forms.Button
        Me.btnYesDefPeriodNext = New System.Windows.Forms.Button
        Me.grpbNoDefPeriod = New System.Windows.Forms.GroupBox
        Me.lblITASI = New System.Windows.Forms.Label
        Me.txtITASI = New FMergeControl.FMerge_TextboxThm
        Me.lblRestrictRASI = New System.Windows.Forms.Label
        Me.txtRestrictRASI = New FMergeControl.FMerge_TextboxThm
        Me.lblIAA = New System.Windows.Forms.Label
        Me.txtIAA = New FMergeControl.FMerge_TextboxThm
        Me.lblCurrentYear = New System.Windows.Forms.Label
        Me.rbtnYes = New System.Windows.Forms.RadioButton
        Me.rbtnNo = New System.Windows.Forms.RadioButton
        Me.cmbFinYear = New FMergeControl.FMerge_ComboBoxThm
        Me.btnNoDefPeriodBack = New System.Windows.Forms.Button
        Me.btnNoDefPeriodNext = New System.Windows.Forms.Button
        Me.grpbProgress = New System.Windows.Forms.GroupBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.btnProgressBack = New System.Windows.Forms.Button
        Me.btnProcess = New System.Windows.Forms.Button
        Me.grpbFinish = New System.Windows.Forms.GroupBox
        Me.lblFinish = New System.Windows.Forms.Label
        Me.btnFinish = New System.Windows.Forms.Button
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'grpbWelcome
        '
        Me.grpbWelcome.Controls.Add(Me.lblWelcome)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeCancel)
        Me.grpbWelcome.Controls.Add(Me.btnWelcomeNext)
        Me.grpbWelcome.Name = "grpbWelcome"
        Me.grpbWelcome.Location = New System.Drawing.Point(12, 12)
        Me.grpbWelcome.Size = New System.Drawing.Size(472, 280)
        Me.grpbWelcome.TabIndex = 0
        Me.grpbWelcome.TabStop = False
        Me.grpbWelcome.Text = "Year End"
        '
        'lblWelcome
        '
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Location = New System.Drawing.Point(16, 24)
        Me.lblWelcome.Size = New System.Drawing.Size(440, 60)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "This wizard closes the current fiscal year: it opens the next year's periods, carries the balances forward and sets the next year's tax rates."
        '
        'btnWelcomeCancel
        '
        Me.btnWelcomeCancel.Name = "btnWelcomeCancel"
        Me.btnWelcomeCancel.Location = New System.Drawing.Point(300, 240)
        Me.btnWelcomeCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeCancel.TabIndex = 1
        Me.btnWelcomeCancel.Text = "Cancel"
        Me.btnWelcomeCancel.UseVisualStyleBackColor = True
        '
        'btnWelcomeNext
        '
        Me.btnWelcomeNext.Name = "btnWelcomeNext"
        Me.btnWelcomeNext.Location = New System.Drawing.Point(381, 240)
        Me.btnWelcomeNext.Size = New System.Drawing.Size(75, 23)
        Me.btnWelcomeNext.TabIndex = 2
        Me.btnWelcomeNext.Text = "Next >"
        Me.btnWelcomeNext.UseVisualStyleBackColor = True
        '
        'grpbPeriodSel
        '
        Me.grpbPeriodSel.Controls.Add(Me.lblFiscalYear)
        Me.grpbPeriodSel.Controls.Add(Me.txtFiscalYear)
        Me.grpbPeriodSel.Controls.Add(Me.lblStartDate)
        Me.grpbPeriodSel.Controls.Add(Me.dtpStartDate)
        Me.grpbPeriodSel.Controls.Add(Me.lblEndDate)
        Me.grpbPeriodSel.Controls.Add(Me.dtpEndDate)
        Me.grpbPeriodSel.Controls.Add(Me.chkBackup)
        Me.grpbPeriodSel.Controls.Add(Me.lblLocation)
        Me.grpbPeriodSel.Controls.Add(Me.txtLocation)
        Me.grpbPeriodSel.Controls.Add(Me.btnBrowse)
        Me.grpbPeriodSel.Controls.Add(Me.btnPeriodSelBack)
        Me.grpbPeriodSel.Controls.Add(Me.btnPeriodSelNext)
        Me.grpbPeriodSel.Name = "grpbPeriodSel"
        Me.grpbPeriodSel.Location = New System.Drawing.Point(12, 12)
        Me.grpbPeriodSel.Size = New System.Drawing.Size(472, 280)
        Me.grpbPeriodSel.TabIndex = 1
        Me.grpbPeriodSel.TabStop = False
        Me.grpbPeriodSel.Text = "New Fiscal Year"
        '
        'lblFiscalYear
        '
        Me.lblFiscalYear.Name = "lblFiscalYear"
        Me.lblFiscalYear.Location = New System.Drawing.Point(16, 30)
        Me.lblFiscalYear.Size = New System.Drawing.Size(120, 13)
        Me.lblFiscalYear.TabIndex = 0
        Me.lblFiscalYear.Text = "Fiscal Year"
        '
        'txtFiscalYear
        '
        Me.txtFiscalYear.Name = "txtFiscalYear"
        Me.txtFiscalYear.Location = New System.Drawing.Point(150, 27)
        Me.txtFiscalYear.Size = New System.Drawing.Size(100, 20)
        Me.txtFiscalYear.TabIndex = 1
        '
        'lblStartDate
        '
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Location = New System.Drawing.Point(16, 60)
        Me.lblStartDate.Size = New System.Drawing.Size(120, 13)
        Me.lblStartDate.TabIndex = 2
        Me.lblStartDate.Text = "Start Date"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Location = New System.Drawing.Point(150, 57)
        Me.dtpStartDate.Size = New System.Drawing.Size(120, 20)
        Me.dtpStartDate.TabIndex = 3
        '
        'lblEndDate
        '
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Location = New System.Drawing.Point(16, 90)
        Me.lblEndDate.Size = New System.Drawing.Size(120, 13)
        Me.lblEndDate.TabIndex = 4
        Me.lblEndDate.Text = "End Date"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Location = New System.Drawing.Point(150, 87)
        Me.dtpEndDate.Size = New System.Drawing.Size(120, 20)
        Me.dtpEndDate.TabIndex = 5
        '
        'chkBackup
        '
        Me.chkBackup.Name = "chkBackup"
        Me.chkBackup.Location = New System.Drawing.Point(16, 125)
        Me.chkBackup.Size = New System.Drawing.Size(250, 17)
        Me.chkBackup.TabIndex = 6
        Me.chkBackup.Text = "Back up the company first"
        '
        'lblLocation
        '
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Location = New System.Drawing.Point(16, 155)
        Me.lblLocation.Size = New System.Drawing.Size(120, 13)
        Me.lblLocation.TabIndex = 7
        Me.lblLocation.Text = "Backup Folder"
        '
        'txtLocation
        '
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Location = New System.Drawing.Point(150, 152)
        Me.txtLocation.Size = New System.Drawing.Size(225, 20)
        Me.txtLocation.TabIndex = 8
        Me.txtLocation.Enabled = False
        '
        'btnBrowse
        '
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Location = New System.Drawing.Point(381, 150)
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 9
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnPeriodSelBack
        '
        Me.btnPeriodSelBack.Name = "btnPeriodSelBack"
        Me.btnPeriodSelBack.Location = New System.Drawing.Point(300, 240)
        Me.btnPeriodSelBack.Size = New System.Drawing.Size(75, 23)
        Me.btnPeriodSelBack.TabIndex = 10
        Me.btnPeriodSelBack.Text = "< Back"
        Me.btnPeriodSelBack.UseVisualStyleBackColor = True
        '
        'btnPeriodSelNext
        '
        Me.btnPeriodSelNext.Name = "btnPeriodSelNext"
        Me.btnPeriodSelNext.Location = New System.Drawing.Point(381, 240)
        Me.btnPeriodSelNext.Size = New System.Drawing.Size(75, 23)
        Me.btnPeriodSelNext.TabIndex = 11
        Me.btnPeriodSelNext.Text = "Next >"
        Me.btnPeriodSelNext.UseVisualStyleBackColor = True
        '
        'grpbYesDefPeriod
        '
        Me.grpbYesDefPeriod.Controls.Add(Me.lblFrmChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtFrmChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblToChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtToChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblFromTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtFromTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblAboveChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtAboveChargeableIncome)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblAboveTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtAboveTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.lblAverageTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.txtAverageTaxRate)
        Me.grpbYesDefPeriod.Controls.Add(Me.btnYesDefPeriodBack)
        Me.grpbYesDefPeriod.Controls.Add(Me.btnYesDefPeriodNext)
        Me.grpbYesDefPeriod.Name = "grpbYesDefPeriod"
        Me.grpbYesDefPeriod.Location = New System.Drawing.Point(12, 12)
        Me.grpbYesDefPeriod.Size = New System.Drawing.Size(472, 280)
        Me.grpbYesDefPeriod.TabIndex = 2
        Me.grpbYesDefPeriod.TabStop = False
        Me.grpbYesDefPeriod.Text = "Statutory Tax Rate"
        '
        'lblFrmChargeableIncome
        '
        Me.lblFrmChargeableIncome.Name = "lblFrmChargeableIncome"
        Me.lblFrmChargeableIncome.Location = New System.Drawing.Point(16, 30)
        Me.lblFrmChargeableIncome.Size = New System.Drawing.Size(150, 13)
        Me.lblFrmChargeableIncome.TabIndex = 0
        Me.lblFrmChargeableIncome.Text = "Chargeable Income From"
        '
        'txtFrmChargeableIncome
        '
        Me.txtFrmChargeableIncome.Name = "txtFrmChargeableIncome"
        Me.txtFrmChargeableIncome.Location = New System.Drawing.Point(180, 27)
        Me.txtFrmChargeableIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtFrmChargeableIncome.TabIndex = 1
        '
        'lblToChargeableIncome
        '
        Me.lblToChargeableIncome.Name = "lblToChargeableIncome"
        Me.lblToChargeableIncome.Location = New System.Drawing.Point(290, 30)
        Me.lblToChargeableIncome.Size = New System.Drawing.Size(30, 13)
        Me.lblToChargeableIncome.TabIndex = 2
        Me.lblToChargeableIncome.Text = "To"
        '
        'txtToChargeableIncome
        '
        Me.txtToChargeableIncome.Name = "txtToChargeableIncome"
        Me.txtToChargeableIncome.Location = New System.Drawing.Point(330, 27)
        Me.txtToChargeableIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtToChargeableIncome.TabIndex = 3
        '
        'lblFromTaxRate
        '
        Me.lblFromTaxRate.Name = "lblFromTaxRate"
        Me.lblFromTaxRate.Location = New System.Drawing.Point(16, 60)
        Me.lblFromTaxRate.Size = New System.Drawing.Size(150, 13)
        Me.lblFromTaxRate.TabIndex = 4
        Me.lblFromTaxRate.Text = "Tax Rate (%)"
        '
        'txtFromTaxRate
        '
        Me.txtFromTaxRate.Name = "txtFromTaxRate"
        Me.txtFromTaxRate.Location = New System.Drawing.Point(180, 57)
        Me.txtFromTaxRate.Size = New System.Drawing.Size(100, 20)
        Me.txtFromTaxRate.TabIndex = 5
        '
        'lblAboveChargeableIncome
        '
        Me.lblAboveChargeableIncome.Name = "lblAboveChargeableIncome"
        Me.lblAboveChargeableIncome.Location = New System.Drawing.Point(16, 90)
        Me.lblAboveChargeableIncome.Size = New System.Drawing.Size(150, 13)
        Me.lblAboveChargeableIncome.TabIndex = 6
        Me.lblAboveChargeableIncome.Text = "Chargeable Income Above"
        '
        'txtAboveChargeableIncome
        '
        Me.txtAboveChargeableIncome.Name = "txtAboveChargeableIncome"
        Me.txtAboveChargeableIncome.Location = New System.Drawing.Point(180, 87)
        Me.txtAboveChargeableIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtAboveChargeableIncome.TabIndex = 7
        '
        'lblAboveTaxRate
        '
        Me.lblAboveTaxRate.Name = "lblAboveTaxRate"
        Me.lblAboveTaxRate.Location = New System.Drawing.Point(16, 120)
        Me.lblAboveTaxRate.Size = New System.Drawing.Size(150, 13)
        Me.lblAboveTaxRate.TabIndex = 8
        Me.lblAboveTaxRate.Text = "Tax Rate (%)"
        '
        'txtAboveTaxRate
        '
        Me.txtAboveTaxRate.Name = "txtAboveTaxRate"
        Me.txtAboveTaxRate.Location = New System.Drawing.Point(180, 117)
        Me.txtAboveTaxRate.Size = New System.Drawing.Size(100, 20)
        Me.txtAboveTaxRate.TabIndex = 9
        '
        'lblAverageTaxRate
        '
        Me.lblAverageTaxRate.Name = "lblAverageTaxRate"
        Me.lblAverageTaxRate.Location = New System.Drawing.Point(16, 150)
        Me.lblAverageTaxRate.Size = New System.Drawing.Size(150, 13)
        Me.lblAverageTaxRate.TabIndex = 10
        Me.lblAverageTaxRate.Text = "Average Tax Rate (%)"
        '
        'txtAverageTaxRate
        '
        Me.txtAverageTaxRate.Name = "txtAverageTaxRate"
        Me.txtAverageTaxRate.Location = New System.Drawing.Point(180, 147)
        Me.txtAverageTaxRate.Size = New System.Drawing.Size(100, 20)
        Me.txtAverageTaxRate.TabIndex = 11
        '
        'btnYesDefPeriodBack
        '
        Me.btnYesDefPeriodBack.Name = "btnYesDefPeriodBack"
        Me.btnYesDefPeriodBack.Location = New System.Drawing.Point(300, 240)
        Me.btnYesDefPeriodBack.Size = New System.Drawing.Size(75, 23)
        Me.btnYesDefPeriodBack.TabIndex = 12
        Me.btnYesDefPeriodBack.Text = "< Back"
        Me.btnYesDefPeriodBack.UseVisualStyleBackColor = True
        '
        'btnYesDefPeriodNext
        '
        Me.btnYesDefPeriodNext.Name = "btnYesDefPeriodNext"
        Me.btnYesDefPeriodNext.Location = New System.Drawing.Point(381, 240)
        Me.btnYesDefPeriodNext.Size = New System.Drawing.Size(75, 23)
        Me.btnYesDefPeriodNext.TabIndex = 13
        Me.btnYesDefPeriodNext.Text = "Next >"
        Me.btnYesDefPeriodNext.UseVisualStyleBackColor = True
        '
        'grpbNoDefPeriod
        '
        Me.grpbNoDefPeriod.Controls.Add(Me.lblITASI)
        Me.grpbNoDefPeriod.Controls.Add(Me.txtITASI)
        Me.grpbNoDefPeriod.Controls.Add(Me.lblRestrictRASI)
        Me.grpbNoDefPeriod.Controls.Add(Me.txtRestrictRASI)
        Me.grpbNoDefPeriod.Controls.Add(Me.lblIAA)
        Me.grpbNoDefPeriod.Controls.Add(Me.txtIAA)
        Me.grpbNoDefPeriod.Controls.Add(Me.lblCurrentYear)
        Me.grpbNoDefPeriod.Controls.Add(Me.rbtnYes)
        Me.grpbNoDefPeriod.Controls.Add(Me.rbtnNo)
        Me.grpbNoDefPeriod.Controls.Add(Me.cmbFinYear)
        Me.grpbNoDefPeriod.Controls.Add(Me.btnNoDefPeriodBack)
        Me.grpbNoDefPeriod.Controls.Add(Me.btnNoDefPeriodNext)
        Me.grpbNoDefPeriod.Name = "grpbNoDefPeriod"
        Me.grpbNoDefPeriod.Location = New System.Drawing.Point(12, 12)
        Me.grpbNoDefPeriod.Size = New System.Drawing.Size(472, 280)
        Me.grpbNoDefPeriod.TabIndex = 3
        Me.grpbNoDefPeriod.TabStop = False
        Me.grpbNoDefPeriod.Text = "Tax Incentive"
        '
        'lblITASI
        '
        Me.lblITASI.Name = "lblITASI"
        Me.lblITASI.Location = New System.Drawing.Point(16, 30)
        Me.lblITASI.Size = New System.Drawing.Size(230, 13)
        Me.lblITASI.TabIndex = 0
        Me.lblITASI.Text = "ITA Restriction of Statutory Income (%)"
        '
        'txtITASI
        '
        Me.txtITASI.Name = "txtITASI"
        Me.txtITASI.Location = New System.Drawing.Point(260, 27)
        Me.txtITASI.Size = New System.Drawing.Size(100, 20)
        Me.txtITASI.TabIndex = 1
        '
        'lblRestrictRASI
        '
        Me.lblRestrictRASI.Name = "lblRestrictRASI"
        Me.lblRestrictRASI.Location = New System.Drawing.Point(16, 60)
        Me.lblRestrictRASI.Size = New System.Drawing.Size(230, 13)
        Me.lblRestrictRASI.TabIndex = 2
        Me.lblRestrictRASI.Text = "RA Restriction of Statutory Income (%)"
        '
        'txtRestrictRASI
        '
        Me.txtRestrictRASI.Name = "txtRestrictRASI"
        Me.txtRestrictRASI.Location = New System.Drawing.Point(260, 57)
        Me.txtRestrictRASI.Size = New System.Drawing.Size(100, 20)
        Me.txtRestrictRASI.TabIndex = 3
        '
        'lblIAA
        '
        Me.lblIAA.Name = "lblIAA"
        Me.lblIAA.Location = New System.Drawing.Point(16, 90)
        Me.lblIAA.Size = New System.Drawing.Size(230, 13)
        Me.lblIAA.TabIndex = 4
        Me.lblIAA.Text = "IAA Restriction of Statutory Income (%)"
        '
        'txtIAA
        '
        Me.txtIAA.Name = "txtIAA"
        Me.txtIAA.Location = New System.Drawing.Point(260, 87)
        Me.txtIAA.Size = New System.Drawing.Size(100, 20)
        Me.txtIAA.TabIndex = 5
        '
        'lblCurrentYear
        '
        Me.lblCurrentYear.Name = "lblCurrentYear"
        Me.lblCurrentYear.Location = New System.Drawing.Point(16, 125)
        Me.lblCurrentYear.Size = New System.Drawing.Size(300, 13)
        Me.lblCurrentYear.TabIndex = 6
        Me.lblCurrentYear.Text = "Work in the new fiscal year after the year end?"
        '
        'rbtnYes
        '
        Me.rbtnYes.Name = "rbtnYes"
        Me.rbtnYes.Location = New System.Drawing.Point(16, 148)
        Me.rbtnYes.Size = New System.Drawing.Size(60, 17)
        Me.rbtnYes.TabIndex = 7
        Me.rbtnYes.Text = "Yes"
        Me.rbtnYes.Checked = True
        '
        'rbtnNo
        '
        Me.rbtnNo.Name = "rbtnNo"
        Me.rbtnNo.Location = New System.Drawing.Point(90, 148)
        Me.rbtnNo.Size = New System.Drawing.Size(90, 17)
        Me.rbtnNo.TabIndex = 8
        Me.rbtnNo.Text = "No, stay in"
        '
        'cmbFinYear
        '
        Me.cmbFinYear.Name = "cmbFinYear"
        Me.cmbFinYear.Location = New System.Drawing.Point(190, 146)
        Me.cmbFinYear.Size = New System.Drawing.Size(100, 21)
        Me.cmbFinYear.TabIndex = 9
        Me.cmbFinYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'btnNoDefPeriodBack
        '
        Me.btnNoDefPeriodBack.Name = "btnNoDefPeriodBack"
        Me.btnNoDefPeriodBack.Location = New System.Drawing.Point(300, 240)
        Me.btnNoDefPeriodBack.Size = New System.Drawing.Size(75, 23)
        Me.btnNoDefPeriodBack.TabIndex = 10
        Me.btnNoDefPeriodBack.Text = "< Back"
        Me.btnNoDefPeriodBack.UseVisualStyleBackColor = True
        '
        'btnNoDefPeriodNext
        '
        Me.btnNoDefPeriodNext.Name = "btnNoDefPeriodNext"
        Me.btnNoDefPeriodNext.Location = New System.Drawing.Point(381, 240)
        Me.btnNoDefPeriodNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNoDefPeriodNext.TabIndex = 11
        Me.btnNoDefPeriodNext.Text = "Next >"
        Me.btnNoDefPeriodNext.UseVisualStyleBackColor = True
        '
        'grpbProgress
        '
        Me.grpbProgress.Controls.Add(Me.lblProgress)
        Me.grpbProgress.Controls.Add(Me.ProgressBar)
        Me.grpbProgress.Controls.Add(Me.btnProgressBack)
        Me.grpbProgress.Controls.Add(Me.btnProcess)
        Me.grpbProgress.Name = "grpbProgress"
        Me.grpbProgress.Location = New System.Drawing.Point(12, 12)
        Me.grpbProgress.Size = New System.Drawing.Size(472, 280)
        Me.grpbProgress.TabIndex = 4
        Me.grpbProgress.TabStop = False
        Me.grpbProgress.Text = "Process"
        '
        'lblProgress
        '
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Location = New System.Drawing.Point(16, 30)
        Me.lblProgress.Size = New System.Drawing.Size(440, 13)
        Me.lblProgress.TabIndex = 0
        Me.lblProgress.Text = "Press Process to run the year end."
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Location = New System.Drawing.Point(16, 60)
        Me.ProgressBar.Size = New System.Drawing.Size(440, 23)
        Me.ProgressBar.TabIndex = 1
        Me.ProgressBar.Maximum = 100
        '
        'btnProgressBack
        '
        Me.btnProgressBack.Name = "btnProgressBack"
        Me.btnProgressBack.Location = New System.Drawing.Point(300, 240)
        Me.btnProgressBack.Size = New System.Drawing.Size(75, 23)
        Me.btnProgressBack.TabIndex = 2
        Me.btnProgressBack.Text = "< Back"
        Me.btnProgressBack.UseVisualStyleBackColor = True
        '
        'btnProcess
        '
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Location = New System.Drawing.Point(381, 240)
        Me.btnProcess.Size = New System.Drawing.Size(75, 23)
        Me.btnProcess.TabIndex = 3
        Me.btnProcess.Text = "Process"
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'grpbFinish
        '
        Me.grpbFinish.Controls.Add(Me.lblFinish)
        Me.grpbFinish.Controls.Add(Me.btnFinish)
        Me.grpbFinish.Name = "grpbFinish"
        Me.grpbFinish.Location = New System.Drawing.Point(12, 12)
        Me.grpbFinish.Size = New System.Drawing.Size(472, 280)
        Me.grpbFinish.TabIndex = 5
        Me.grpbFinish.TabStop = False
        Me.grpbFinish.Text = "Finish"
        '
        'lblFinish
        '
        Me.lblFinish.Name = "lblFinish"
        Me.lblFinish.Location = New System.Drawing.Point(16, 30)
        Me.lblFinish.Size = New System.Drawing.Size(440, 13)
        Me.lblFinish.TabIndex = 0
        Me.lblFinish.Text = "The year end has been completed."
        '
        'btnFinish
        '
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Location = New System.Drawing.Point(381, 240)
        Me.btnFinish.Size = New System.Drawing.Size(75, 23)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'T_YearEnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 304)
        Me.Controls.Add(Me.grpbWelcome)
        Me.Controls.Add(Me.grpbPeriodSel)
        Me.Controls.Add(Me.grpbYesDefPeriod)
        Me.Controls.Add(Me.grpbNoDefPeriod)
        Me.Controls.Add(Me.grpbProgress)
        Me.Controls.Add(Me.grpbFinish)
        Me.Name = "T_YearEnd"
        Me.Text = "Year End"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpbWelcome As System.Windows.Forms.GroupBox
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents btnWelcomeCancel As System.Windows.Forms.Button
    Friend WithEvents btnWelcomeNext As System.Windows.Forms.Button
    Friend WithEvents grpbPeriodSel As System.Windows.Forms.GroupBox
    Friend WithEvents lblFiscalYear As System.Windows.Forms.Label
    Friend WithEvents txtFiscalYear As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents dtpStartDate As FMergeControl.FMerge_DatePickerThm
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As FMergeControl.FMerge_DatePickerThm
    Friend WithEvents chkBackup As System.Windows.Forms.CheckBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtLocation As FMergeControl.FMerge_TextboxThm
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnPeriodSelBack As System.Windows.Forms.Button
    Friend WithEvents btnPeriodSelNext As System.Windows.Forms.Button
    Friend WithEvents grpbYesDefPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents lblFrmChargeableIncome As System.Windows.Forms.Label
    Friend WithEvents txtFrmChargeableIncome As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblToChargeableIncome As System.Windows.Forms.Label
    Friend WithEvents txtToChargeableIncome As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblFromTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtFromTaxRate As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblAboveChargeableIncome As System.Windows.Forms.Label
    Friend WithEvents txtAboveChargeableIncome As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblAboveTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtAboveTaxRate As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblAverageTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtAverageTaxRate As FMergeControl.FMerge_TextboxThm
    Friend WithEvents btnYesDefPeriodBack As System.Windows.Forms.Button
    Friend WithEvents btnYesDefPeriodNext As System.Windows.Forms.Button
    Friend WithEvents grpbNoDefPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents lblITASI As System.Windows.Forms.Label
    Friend WithEvents txtITASI As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblRestrictRASI As System.Windows.Forms.Label
    Friend WithEvents txtRestrictRASI As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblIAA As System.Windows.Forms.Label
    Friend WithEvents txtIAA As FMergeControl.FMerge_TextboxThm
    Friend WithEvents lblCurrentYear As System.Windows.Forms.Label
    Friend WithEvents rbtnYes As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnNo As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFinYear As FMergeControl.FMerge_ComboBoxThm
    Friend WithEvents btnNoDefPeriodBack As System.Windows.Forms.Button
    Friend WithEvents btnNoDefPeriodNext As System.Windows.Forms.Button
    Friend WithEvents grpbProgress As System.Windows.Forms.GroupBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnProgressBack As System.Windows.Forms.Button
    Friend WithEvents btnProcess As System.Windows.Forms.Button
    Friend WithEvents grpbFinish As System.Windows.Forms.GroupBox
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
End Class
