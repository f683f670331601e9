<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_TaxWrittenDown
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
        Me.tsTaxWrittenDown = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tabTaxWrittenDown = New FMergeControl.FMerge_TabControl(Me.components)
        Me.tabpSummary = New System.Windows.Forms.TabPage
        Me.dgTaxWrittenDown = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tabpTaxWrittenDown = New System.Windows.Forms.TabPage
        Me.lblYear = New System.Windows.Forms.Label
        Me.cmbYear = New FMergeControl.FMerge_ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox
        Me.grpbQualifying = New System.Windows.Forms.GroupBox
        Me.grpbResidual = New System.Windows.Forms.GroupBox
        Me.lblQualifyingEarlier = New System.Windows.Forms.Label
        Me.lblQualifyingThis = New System.Windows.Forms.Label
        Me.lblQualifyingTotal = New System.Windows.Forms.Label
        Me.lblQualiBalBF = New System.Windows.Forms.Label
        Me.txtQualiBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblQualiHistoricalAdj = New System.Windows.Forms.Label
        Me.txtQualiHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.txtQualiGroupTot1 = New FMergeControl.FMerge_NumberBox
        Me.lblQualiAdditions = New System.Windows.Forms.Label
        Me.txtBFQualiAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtQualiAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtTotQualiAdditions = New FMergeControl.FMerge_NumberBox
        Me.lblQualiDisposal = New System.Windows.Forms.Label
        Me.txtBFQualiDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtQualiDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtTotQualiDisposal = New FMergeControl.FMerge_NumberBox
        Me.lblQualiBalCF = New System.Windows.Forms.Label
        Me.txtQualiGroupTot2 = New FMergeControl.FMerge_NumberBox
        Me.lblResidualEarlier = New System.Windows.Forms.Label
        Me.lblResidualThis = New System.Windows.Forms.Label
        Me.lblResidualTotal = New System.Windows.Forms.Label
        Me.lblResidualBalBF = New System.Windows.Forms.Label
        Me.txtResidualBalBF = New FMergeControl.FMerge_NumberBox
        Me.lblResidualHistoricalAdj = New System.Windows.Forms.Label
        Me.txtResidualHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.txtResidualGrandTot1 = New FMergeControl.FMerge_NumberBox
        Me.lblResidualAdditions = New System.Windows.Forms.Label
        Me.txtBFResidualAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtResidualAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtTotResidualAdditions = New FMergeControl.FMerge_NumberBox
        Me.lblResidualDisposal = New System.Windows.Forms.Label
        Me.txtBFResidualDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtResidualDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtTotResidualDisposal = New FMergeControl.FMerge_NumberBox
        Me.lblResidualSubTotal = New System.Windows.Forms.Label
        Me.txtResidualGrandTot2 = New FMergeControl.FMerge_NumberBox
        Me.lblResidualIA = New System.Windows.Forms.Label
        Me.txtBFResidualIA = New FMergeControl.FMerge_NumberBox
        Me.txtResidualIA = New FMergeControl.FMerge_NumberBox
        Me.txtTotResidualIA = New FMergeControl.FMerge_NumberBox
        Me.lblResidualAA = New System.Windows.Forms.Label
        Me.txtBFResidualAA = New FMergeControl.FMerge_NumberBox
        Me.txtResidualAA = New FMergeControl.FMerge_NumberBox
        Me.txtTotResidualAA = New FMergeControl.FMerge_NumberBox
        Me.lblResidualBalCF = New System.Windows.Forms.Label
        Me.txtResidualGrandTot3 = New FMergeControl.FMerge_NumberBox
        Me.tsTaxWrittenDown.SuspendLayout()
        Me.tabTaxWrittenDown.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        CType(Me.dgTaxWrittenDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpTaxWrittenDown.SuspendLayout()
        Me.grpbQualifying.SuspendLayout()
        Me.grpbResidual.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsTaxWrittenDown
        '
        Me.tsTaxWrittenDown.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.CloseToolStripButton, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.tsTaxWrittenDown.Location = New System.Drawing.Point(0, 0)
        Me.tsTaxWrittenDown.Name = "tsTaxWrittenDown"
        Me.tsTaxWrittenDown.Size = New System.Drawing.Size(815, 25)
        Me.tsTaxWrittenDown.TabIndex = 0
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Enabled = False
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Text = "&Delete"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'tabTaxWrittenDown
        '
        Me.tabTaxWrittenDown.Controls.Add(Me.tabpSummary)
        Me.tabTaxWrittenDown.Controls.Add(Me.tabpTaxWrittenDown)
        Me.tabTaxWrittenDown.Location = New System.Drawing.Point(0, 28)
        Me.tabTaxWrittenDown.Name = "tabTaxWrittenDown"
        Me.tabTaxWrittenDown.SelectedIndex = 0
        Me.tabTaxWrittenDown.Size = New System.Drawing.Size(815, 345)
        Me.tabTaxWrittenDown.TabIndex = 1
        Me.tabTaxWrittenDown.TabStop = False
        Me.tabTaxWrittenDown.ToolBar = Me.tsTaxWrittenDown
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.dgTaxWrittenDown)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'dgTaxWrittenDown
        '
        Me.dgTaxWrittenDown.AllowUserToAddRows = False
        Me.dgTaxWrittenDown.AllowUserToDeleteRows = False
        Me.dgTaxWrittenDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTaxWrittenDown.Name = "dgTaxWrittenDown"
        Me.dgTaxWrittenDown.ReadOnly = True
        Me.dgTaxWrittenDown.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTaxWrittenDown.TabIndex = 0
        '
        'tabpTaxWrittenDown
        '
        Me.tabpTaxWrittenDown.Controls.Add(Me.lblYear)
        Me.tabpTaxWrittenDown.Controls.Add(Me.cmbYear)
        Me.tabpTaxWrittenDown.Controls.Add(Me.lblPeriod)
        Me.tabpTaxWrittenDown.Controls.Add(Me.cmbPeriod)
        Me.tabpTaxWrittenDown.Controls.Add(Me.grpbQualifying)
        Me.tabpTaxWrittenDown.Controls.Add(Me.grpbResidual)
        Me.tabpTaxWrittenDown.Name = "tabpTaxWrittenDown"
        Me.tabpTaxWrittenDown.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpTaxWrittenDown.TabIndex = 1
        Me.tabpTaxWrittenDown.Text = "Capital Allowance Data Entry"
        Me.tabpTaxWrittenDown.UseVisualStyleBackColor = True
        '
        'lblYear
        '
        Me.lblYear.Location = New System.Drawing.Point(12, 13)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(100, 20)
        Me.lblYear.TabIndex = 0
        Me.lblYear.Text = "Financial Year"
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbYear.Enabled = False
        Me.cmbYear.Location = New System.Drawing.Point(115, 10)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(121, 21)
        Me.cmbYear.TabIndex = 1
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(255, 13)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(50, 20)
        Me.lblPeriod.TabIndex = 2
        Me.lblPeriod.Text = "Period"
        '
        'cmbPeriod
        '
        Me.cmbPeriod.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbPeriod.Location = New System.Drawing.Point(310, 10)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(121, 21)
        Me.cmbPeriod.TabIndex = 3
        '
        'grpbQualifying
        Me.grpbQualifying.Controls.Add(Me.lblQualifyingEarlier)
        Me.grpbQualifying.Controls.Add(Me.lblQualifyingThis)
        Me.grpbQualifying.Controls.Add(Me.lblQualifyingTotal)
        Me.grpbQualifying.Controls.Add(Me.lblQualiBalBF)
        Me.grpbQualifying.Controls.Add(Me.txtQualiBalBF)
        Me.grpbQualifying.Controls.Add(Me.lblQualiHistoricalAdj)
        Me.grpbQualifying.Controls.Add(Me.txtQualiHistoricalAdj)
        Me.grpbQualifying.Controls.Add(Me.txtQualiGroupTot1)
        Me.grpbQualifying.Controls.Add(Me.lblQualiAdditions)
        Me.grpbQualifying.Controls.Add(Me.txtBFQualiAdditions)
        Me.grpbQualifying.Controls.Add(Me.txtQualiAdditions)
        Me.grpbQualifying.Controls.Add(Me.txtTotQualiAdditions)
        Me.grpbQualifying.Controls.Add(Me.lblQualiDisposal)
        Me.grpbQualifying.Controls.Add(Me.txtBFQualiDisposal)
        Me.grpbQualifying.Controls.Add(Me.txtQualiDisposal)
        Me.grpbQualifying.Controls.Add(Me.txtTotQualiDisposal)
        Me.grpbQualifying.Controls.Add(Me.lblQualiBalCF)
        Me.grpbQualifying.Controls.Add(Me.txtQualiGroupTot2)
        Me.grpbQualifying.Location = New System.Drawing.Point(6, 42)
        Me.grpbQualifying.Name = "grpbQualifying"
        Me.grpbQualifying.Size = New System.Drawing.Size(395, 185)
        Me.grpbQualifying.TabIndex = 4
        Me.grpbQualifying.TabStop = False
        Me.grpbQualifying.Text = "Qualifying Expenditure"
        '
        'grpbResidual
        '
        Me.grpbResidual.Controls.Add(Me.lblResidualEarlier)
        Me.grpbResidual.Controls.Add(Me.lblResidualThis)
        Me.grpbResidual.Controls.Add(Me.lblResidualTotal)
        Me.grpbResidual.Controls.Add(Me.lblResidualBalBF)
        Me.grpbResidual.Controls.Add(Me.txtResidualBalBF)
        Me.grpbResidual.Controls.Add(Me.lblResidualHistoricalAdj)
        Me.grpbResidual.Controls.Add(Me.txtResidualHistoricalAdj)
        Me.grpbResidual.Controls.Add(Me.txtResidualGrandTot1)
        Me.grpbResidual.Controls.Add(Me.lblResidualAdditions)
        Me.grpbResidual.Controls.Add(Me.txtBFResidualAdditions)
        Me.grpbResidual.Controls.Add(Me.txtResidualAdditions)
        Me.grpbResidual.Controls.Add(Me.txtTotResidualAdditions)
        Me.grpbResidual.Controls.Add(Me.lblResidualDisposal)
        Me.grpbResidual.Controls.Add(Me.txtBFResidualDisposal)
        Me.grpbResidual.Controls.Add(Me.txtResidualDisposal)
        Me.grpbResidual.Controls.Add(Me.txtTotResidualDisposal)
        Me.grpbResidual.Controls.Add(Me.lblResidualSubTotal)
        Me.grpbResidual.Controls.Add(Me.txtResidualGrandTot2)
        Me.grpbResidual.Controls.Add(Me.lblResidualIA)
        Me.grpbResidual.Controls.Add(Me.txtBFResidualIA)
        Me.grpbResidual.Controls.Add(Me.txtResidualIA)
        Me.grpbResidual.Controls.Add(Me.txtTotResidualIA)
        Me.grpbResidual.Controls.Add(Me.lblResidualAA)
        Me.grpbResidual.Controls.Add(Me.txtBFResidualAA)
        Me.grpbResidual.Controls.Add(Me.txtResidualAA)
        Me.grpbResidual.Controls.Add(Me.txtTotResidualAA)
        Me.grpbResidual.Controls.Add(Me.lblResidualBalCF)
        Me.grpbResidual.Controls.Add(Me.txtResidualGrandTot3)
        Me.grpbResidual.Location = New System.Drawing.Point(407, 42)
        Me.grpbResidual.Name = "grpbResidual"
        Me.grpbResidual.Size = New System.Drawing.Size(395, 266)
        Me.grpbResidual.TabIndex = 5
        Me.grpbResidual.TabStop = False
        Me.grpbResidual.Text = "Residual Expenditure"
        '
        'lblQualifyingEarlier
        '
        Me.lblQualifyingEarlier.Location = New System.Drawing.Point(122, 18)
        Me.lblQualifyingEarlier.Name = "lblQualifyingEarlier"
        Me.lblQualifyingEarlier.Size = New System.Drawing.Size(85, 20)
        Me.lblQualifyingEarlier.TabIndex = 0
        Me.lblQualifyingEarlier.Text = "Earlier Periods"
        '
        'lblQualifyingThis
        '
        Me.lblQualifyingThis.Location = New System.Drawing.Point(212, 18)
        Me.lblQualifyingThis.Name = "lblQualifyingThis"
        Me.lblQualifyingThis.Size = New System.Drawing.Size(85, 20)
        Me.lblQualifyingThis.TabIndex = 1
        Me.lblQualifyingThis.Text = "This Period"
        '
        'lblQualifyingTotal
        '
        Me.lblQualifyingTotal.Location = New System.Drawing.Point(302, 18)
        Me.lblQualifyingTotal.Name = "lblQualifyingTotal"
        Me.lblQualifyingTotal.Size = New System.Drawing.Size(85, 20)
        Me.lblQualifyingTotal.TabIndex = 2
        Me.lblQualifyingTotal.Text = "Total"
        '
        'lblQualiBalBF
        '
        Me.lblQualiBalBF.Location = New System.Drawing.Point(10, 45)
        Me.lblQualiBalBF.Name = "lblQualiBalBF"
        Me.lblQualiBalBF.Size = New System.Drawing.Size(110, 20)
        Me.lblQualiBalBF.TabIndex = 3
        Me.lblQualiBalBF.Text = "Balance B/F"
        '
        'txtQualiBalBF
        '
        Me.txtQualiBalBF.Enabled = False
        Me.txtQualiBalBF.Location = New System.Drawing.Point(302, 42)
        Me.txtQualiBalBF.Name = "txtQualiBalBF"
        Me.txtQualiBalBF.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiBalBF.TabIndex = 4
        Me.txtQualiBalBF.Text = "0"
        Me.txtQualiBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiHistoricalAdj
        '
        Me.lblQualiHistoricalAdj.Location = New System.Drawing.Point(10, 72)
        Me.lblQualiHistoricalAdj.Name = "lblQualiHistoricalAdj"
        Me.lblQualiHistoricalAdj.Size = New System.Drawing.Size(110, 20)
        Me.lblQualiHistoricalAdj.TabIndex = 5
        Me.lblQualiHistoricalAdj.Text = "Historical Adjustment"
        '
        'txtQualiHistoricalAdj
        '
        Me.txtQualiHistoricalAdj.Location = New System.Drawing.Point(212, 69)
        Me.txtQualiHistoricalAdj.Name = "txtQualiHistoricalAdj"
        Me.txtQualiHistoricalAdj.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiHistoricalAdj.TabIndex = 6
        Me.txtQualiHistoricalAdj.Text = "0"
        Me.txtQualiHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQualiGroupTot1
        '
        Me.txtQualiGroupTot1.Enabled = False
        Me.txtQualiGroupTot1.Location = New System.Drawing.Point(302, 69)
        Me.txtQualiGroupTot1.Name = "txtQualiGroupTot1"
        Me.txtQualiGroupTot1.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiGroupTot1.TabIndex = 7
        Me.txtQualiGroupTot1.Text = "0"
        Me.txtQualiGroupTot1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiAdditions
        '
        Me.lblQualiAdditions.Location = New System.Drawing.Point(10, 99)
        Me.lblQualiAdditions.Name = "lblQualiAdditions"
        Me.lblQualiAdditions.Size = New System.Drawing.Size(110, 20)
        Me.lblQualiAdditions.TabIndex = 8
        Me.lblQualiAdditions.Text = "Additions"
        '
        'txtBFQualiAdditions
        '
        Me.txtBFQualiAdditions.Enabled = False
        Me.txtBFQualiAdditions.Location = New System.Drawing.Point(122, 96)
        Me.txtBFQualiAdditions.Name = "txtBFQualiAdditions"
        Me.txtBFQualiAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtBFQualiAdditions.TabIndex = 9
        Me.txtBFQualiAdditions.Text = "0"
        Me.txtBFQualiAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQualiAdditions
        '
        Me.txtQualiAdditions.Location = New System.Drawing.Point(212, 96)
        Me.txtQualiAdditions.Name = "txtQualiAdditions"
        Me.txtQualiAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiAdditions.TabIndex = 10
        Me.txtQualiAdditions.Text = "0"
        Me.txtQualiAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotQualiAdditions
        '
        Me.txtTotQualiAdditions.Enabled = False
        Me.txtTotQualiAdditions.Location = New System.Drawing.Point(302, 96)
        Me.txtTotQualiAdditions.Name = "txtTotQualiAdditions"
        Me.txtTotQualiAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtTotQualiAdditions.TabIndex = 11
        Me.txtTotQualiAdditions.Text = "0"
        Me.txtTotQualiAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiDisposal
        '
        Me.lblQualiDisposal.Location = New System.Drawing.Point(10, 126)
        Me.lblQualiDisposal.Name = "lblQualiDisposal"
        Me.lblQualiDisposal.Size = New System.Drawing.Size(110, 20)
        Me.lblQualiDisposal.TabIndex = 12
        Me.lblQualiDisposal.Text = "Disposal"
        '
        'txtBFQualiDisposal
        '
        Me.txtBFQualiDisposal.Enabled = False
        Me.txtBFQualiDisposal.Location = New System.Drawing.Point(122, 123)
        Me.txtBFQualiDisposal.Name = "txtBFQualiDisposal"
        Me.txtBFQualiDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtBFQualiDisposal.TabIndex = 13
        Me.txtBFQualiDisposal.Text = "0"
        Me.txtBFQualiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQualiDisposal
        '
        Me.txtQualiDisposal.Location = New System.Drawing.Point(212, 123)
        Me.txtQualiDisposal.Name = "txtQualiDisposal"
        Me.txtQualiDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiDisposal.TabIndex = 14
        Me.txtQualiDisposal.Text = "0"
        Me.txtQualiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotQualiDisposal
        '
        Me.txtTotQualiDisposal.Enabled = False
        Me.txtTotQualiDisposal.Location = New System.Drawing.Point(302, 123)
        Me.txtTotQualiDisposal.Name = "txtTotQualiDisposal"
        Me.txtTotQualiDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtTotQualiDisposal.TabIndex = 15
        Me.txtTotQualiDisposal.Text = "0"
        Me.txtTotQualiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualiBalCF
        '
        Me.lblQualiBalCF.Location = New System.Drawing.Point(10, 153)
        Me.lblQualiBalCF.Name = "lblQualiBalCF"
        Me.lblQualiBalCF.Size = New System.Drawing.Size(110, 20)
        Me.lblQualiBalCF.TabIndex = 16
        Me.lblQualiBalCF.Text = "Balance C/F"
        '
        'txtQualiGroupTot2
        '
        Me.txtQualiGroupTot2.Enabled = False
        Me.txtQualiGroupTot2.Location = New System.Drawing.Point(302, 150)
        Me.txtQualiGroupTot2.Name = "txtQualiGroupTot2"
        Me.txtQualiGroupTot2.Size = New System.Drawing.Size(85, 21)
        Me.txtQualiGroupTot2.TabIndex = 17
        Me.txtQualiGroupTot2.Text = "0"
        Me.txtQualiGroupTot2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualEarlier
        '
        Me.lblResidualEarlier.Location = New System.Drawing.Point(122, 18)
        Me.lblResidualEarlier.Name = "lblResidualEarlier"
        Me.lblResidualEarlier.Size = New System.Drawing.Size(85, 20)
        Me.lblResidualEarlier.TabIndex = 0
        Me.lblResidualEarlier.Text = "Earlier Periods"
        '
        'lblResidualThis
        '
        Me.lblResidualThis.Location = New System.Drawing.Point(212, 18)
        Me.lblResidualThis.Name = "lblResidualThis"
        Me.lblResidualThis.Size = New System.Drawing.Size(85, 20)
        Me.lblResidualThis.TabIndex = 1
        Me.lblResidualThis.Text = "This Period"
        '
        'lblResidualTotal
        '
        Me.lblResidualTotal.Location = New System.Drawing.Point(302, 18)
        Me.lblResidualTotal.Name = "lblResidualTotal"
        Me.lblResidualTotal.Size = New System.Drawing.Size(85, 20)
        Me.lblResidualTotal.TabIndex = 2
        Me.lblResidualTotal.Text = "Total"
        '
        'lblResidualBalBF
        '
        Me.lblResidualBalBF.Location = New System.Drawing.Point(10, 45)
        Me.lblResidualBalBF.Name = "lblResidualBalBF"
        Me.lblResidualBalBF.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualBalBF.TabIndex = 3
        Me.lblResidualBalBF.Text = "Balance B/F"
        '
        'txtResidualBalBF
        '
        Me.txtResidualBalBF.Enabled = False
        Me.txtResidualBalBF.Location = New System.Drawing.Point(302, 42)
        Me.txtResidualBalBF.Name = "txtResidualBalBF"
        Me.txtResidualBalBF.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualBalBF.TabIndex = 4
        Me.txtResidualBalBF.Text = "0"
        Me.txtResidualBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualHistoricalAdj
        '
        Me.lblResidualHistoricalAdj.Location = New System.Drawing.Point(10, 72)
        Me.lblResidualHistoricalAdj.Name = "lblResidualHistoricalAdj"
        Me.lblResidualHistoricalAdj.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualHistoricalAdj.TabIndex = 5
        Me.lblResidualHistoricalAdj.Text = "Historical Adjustment"
        '
        'txtResidualHistoricalAdj
        '
        Me.txtResidualHistoricalAdj.Location = New System.Drawing.Point(212, 69)
        Me.txtResidualHistoricalAdj.Name = "txtResidualHistoricalAdj"
        Me.txtResidualHistoricalAdj.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualHistoricalAdj.TabIndex = 6
        Me.txtResidualHistoricalAdj.Text = "0"
        Me.txtResidualHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidualGrandTot1
        '
        Me.txtResidualGrandTot1.Enabled = False
        Me.txtResidualGrandTot1.Location = New System.Drawing.Point(302, 69)
        Me.txtResidualGrandTot1.Name = "txtResidualGrandTot1"
        Me.txtResidualGrandTot1.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualGrandTot1.TabIndex = 7
        Me.txtResidualGrandTot1.Text = "0"
        Me.txtResidualGrandTot1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualAdditions
        '
        Me.lblResidualAdditions.Location = New System.Drawing.Point(10, 99)
        Me.lblResidualAdditions.Name = "lblResidualAdditions"
        Me.lblResidualAdditions.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualAdditions.TabIndex = 8
        Me.lblResidualAdditions.Text = "Additions"
        '
        'txtBFResidualAdditions
        '
        Me.txtBFResidualAdditions.Enabled = False
        Me.txtBFResidualAdditions.Location = New System.Drawing.Point(122, 96)
        Me.txtBFResidualAdditions.Name = "txtBFResidualAdditions"
        Me.txtBFResidualAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtBFResidualAdditions.TabIndex = 9
        Me.txtBFResidualAdditions.Text = "0"
        Me.txtBFResidualAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidualAdditions
        '
        Me.txtResidualAdditions.Location = New System.Drawing.Point(212, 96)
        Me.txtResidualAdditions.Name = "txtResidualAdditions"
        Me.txtResidualAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualAdditions.TabIndex = 10
        Me.txtResidualAdditions.Text = "0"
        Me.txtResidualAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotResidualAdditions
        '
        Me.txtTotResidualAdditions.Enabled = False
        Me.txtTotResidualAdditions.Location = New System.Drawing.Point(302, 96)
        Me.txtTotResidualAdditions.Name = "txtTotResidualAdditions"
        Me.txtTotResidualAdditions.Size = New System.Drawing.Size(85, 21)
        Me.txtTotResidualAdditions.TabIndex = 11
        Me.txtTotResidualAdditions.Text = "0"
        Me.txtTotResidualAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualDisposal
        '
        Me.lblResidualDisposal.Location = New System.Drawing.Point(10, 126)
        Me.lblResidualDisposal.Name = "lblResidualDisposal"
        Me.lblResidualDisposal.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualDisposal.TabIndex = 12
        Me.lblResidualDisposal.Text = "Disposal"
        '
        'txtBFResidualDisposal
        '
        Me.txtBFResidualDisposal.Enabled = False
        Me.txtBFResidualDisposal.Location = New System.Drawing.Point(122, 123)
        Me.txtBFResidualDisposal.Name = "txtBFResidualDisposal"
        Me.txtBFResidualDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtBFResidualDisposal.TabIndex = 13
        Me.txtBFResidualDisposal.Text = "0"
        Me.txtBFResidualDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidualDisposal
        '
        Me.txtResidualDisposal.Location = New System.Drawing.Point(212, 123)
        Me.txtResidualDisposal.Name = "txtResidualDisposal"
        Me.txtResidualDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualDisposal.TabIndex = 14
        Me.txtResidualDisposal.Text = "0"
        Me.txtResidualDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotResidualDisposal
        '
        Me.txtTotResidualDisposal.Enabled = False
        Me.txtTotResidualDisposal.Location = New System.Drawing.Point(302, 123)
        Me.txtTotResidualDisposal.Name = "txtTotResidualDisposal"
        Me.txtTotResidualDisposal.Size = New System.Drawing.Size(85, 21)
        Me.txtTotResidualDisposal.TabIndex = 15
        Me.txtTotResidualDisposal.Text = "0"
        Me.txtTotResidualDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualSubTotal
        '
        Me.lblResidualSubTotal.Location = New System.Drawing.Point(10, 153)
        Me.lblResidualSubTotal.Name = "lblResidualSubTotal"
        Me.lblResidualSubTotal.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualSubTotal.TabIndex = 16
        Me.lblResidualSubTotal.Text = "Sub Total"
        '
        'txtResidualGrandTot2
        '
        Me.txtResidualGrandTot2.Enabled = False
        Me.txtResidualGrandTot2.Location = New System.Drawing.Point(302, 150)
        Me.txtResidualGrandTot2.Name = "txtResidualGrandTot2"
        Me.txtResidualGrandTot2.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualGrandTot2.TabIndex = 17
        Me.txtResidualGrandTot2.Text = "0"
        Me.txtResidualGrandTot2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualIA
        '
        Me.lblResidualIA.Location = New System.Drawing.Point(10, 180)
        Me.lblResidualIA.Name = "lblResidualIA"
        Me.lblResidualIA.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualIA.TabIndex = 18
        Me.lblResidualIA.Text = "Initial Allowance"
        '
        'txtBFResidualIA
        '
        Me.txtBFResidualIA.Enabled = False
        Me.txtBFResidualIA.Location = New System.Drawing.Point(122, 177)
        Me.txtBFResidualIA.Name = "txtBFResidualIA"
        Me.txtBFResidualIA.Size = New System.Drawing.Size(85, 21)
        Me.txtBFResidualIA.TabIndex = 19
        Me.txtBFResidualIA.Text = "0"
        Me.txtBFResidualIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidualIA
        '
        Me.txtResidualIA.Location = New System.Drawing.Point(212, 177)
        Me.txtResidualIA.Name = "txtResidualIA"
        Me.txtResidualIA.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualIA.TabIndex = 20
        Me.txtResidualIA.Text = "0"
        Me.txtResidualIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotResidualIA
        '
        Me.txtTotResidualIA.Enabled = False
        Me.txtTotResidualIA.Location = New System.Drawing.Point(302, 177)
        Me.txtTotResidualIA.Name = "txtTotResidualIA"
        Me.txtTotResidualIA.Size = New System.Drawing.Size(85, 21)
        Me.txtTotResidualIA.TabIndex = 21
        Me.txtTotResidualIA.Text = "0"
        Me.txtTotResidualIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualAA
        '
        Me.lblResidualAA.Location = New System.Drawing.Point(10, 207)
        Me.lblResidualAA.Name = "lblResidualAA"
        Me.lblResidualAA.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualAA.TabIndex = 22
        Me.lblResidualAA.Text = "Annual Allowance"
        '
        'txtBFResidualAA
        '
        Me.txtBFResidualAA.Enabled = False
        Me.txtBFResidualAA.Location = New System.Drawing.Point(122, 204)
        Me.txtBFResidualAA.Name = "txtBFResidualAA"
        Me.txtBFResidualAA.Size = New System.Drawing.Size(85, 21)
        Me.txtBFResidualAA.TabIndex = 23
        Me.txtBFResidualAA.Text = "0"
        Me.txtBFResidualAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResidualAA
        '
        Me.txtResidualAA.Location = New System.Drawing.Point(212, 204)
        Me.txtResidualAA.Name = "txtResidualAA"
        Me.txtResidualAA.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualAA.TabIndex = 24
        Me.txtResidualAA.Text = "0"
        Me.txtResidualAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotResidualAA
        '
        Me.txtTotResidualAA.Enabled = False
        Me.txtTotResidualAA.Location = New System.Drawing.Point(302, 204)
        Me.txtTotResidualAA.Name = "txtTotResidualAA"
        Me.txtTotResidualAA.Size = New System.Drawing.Size(85, 21)
        Me.txtTotResidualAA.TabIndex = 25
        Me.txtTotResidualAA.Text = "0"
        Me.txtTotResidualAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResidualBalCF
        '
        Me.lblResidualBalCF.Location = New System.Drawing.Point(10, 234)
        Me.lblResidualBalCF.Name = "lblResidualBalCF"
        Me.lblResidualBalCF.Size = New System.Drawing.Size(110, 20)
        Me.lblResidualBalCF.TabIndex = 26
        Me.lblResidualBalCF.Text = "Balance C/F"
        '
        'txtResidualGrandTot3
        '
        Me.txtResidualGrandTot3.Enabled = False
        Me.txtResidualGrandTot3.Location = New System.Drawing.Point(302, 231)
        Me.txtResidualGrandTot3.Name = "txtResidualGrandTot3"
        Me.txtResidualGrandTot3.Size = New System.Drawing.Size(85, 21)
        Me.txtResidualGrandTot3.TabIndex = 27
        Me.txtResidualGrandTot3.Text = "0"
        Me.txtResidualGrandTot3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_TaxWrittenDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 373)
        Me.Controls.Add(Me.tabTaxWrittenDown)
        Me.Controls.Add(Me.tsTaxWrittenDown)
        Me.Name = "Trx_TaxWrittenDown"
        Me.Text = "Capital Allowance Data Entry (Summary)"
        Me.tsTaxWrittenDown.ResumeLayout(False)
        Me.tsTaxWrittenDown.PerformLayout()
        Me.tabTaxWrittenDown.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        CType(Me.dgTaxWrittenDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpTaxWrittenDown.ResumeLayout(False)
        Me.grpbQualifying.ResumeLayout(False)
        Me.grpbResidual.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsTaxWrittenDown As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabTaxWrittenDown As FMergeControl.FMerge_TabControl
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents dgTaxWrittenDown As FMergeControl.FMerge_DataGridView
    Friend WithEvents tabpTaxWrittenDown As System.Windows.Forms.TabPage
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents cmbYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents grpbQualifying As System.Windows.Forms.GroupBox
    Friend WithEvents grpbResidual As System.Windows.Forms.GroupBox
    Friend WithEvents lblQualifyingEarlier As System.Windows.Forms.Label
    Friend WithEvents lblQualifyingThis As System.Windows.Forms.Label
    Friend WithEvents lblQualifyingTotal As System.Windows.Forms.Label
    Friend WithEvents lblQualiBalBF As System.Windows.Forms.Label
    Friend WithEvents txtQualiBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtQualiHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiGroupTot1 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiAdditions As System.Windows.Forms.Label
    Friend WithEvents txtBFQualiAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotQualiAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiDisposal As System.Windows.Forms.Label
    Friend WithEvents txtBFQualiDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotQualiDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblQualiBalCF As System.Windows.Forms.Label
    Friend WithEvents txtQualiGroupTot2 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualEarlier As System.Windows.Forms.Label
    Friend WithEvents lblResidualThis As System.Windows.Forms.Label
    Friend WithEvents lblResidualTotal As System.Windows.Forms.Label
    Friend WithEvents lblResidualBalBF As System.Windows.Forms.Label
    Friend WithEvents txtResidualBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtResidualHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResidualGrandTot1 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualAdditions As System.Windows.Forms.Label
    Friend WithEvents txtBFResidualAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResidualAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotResidualAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualDisposal As System.Windows.Forms.Label
    Friend WithEvents txtBFResidualDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResidualDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotResidualDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualSubTotal As System.Windows.Forms.Label
    Friend WithEvents txtResidualGrandTot2 As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualIA As System.Windows.Forms.Label
    Friend WithEvents txtBFResidualIA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResidualIA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotResidualIA As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualAA As System.Windows.Forms.Label
    Friend WithEvents txtBFResidualAA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResidualAA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotResidualAA As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResidualBalCF As System.Windows.Forms.Label
    Friend WithEvents txtResidualGrandTot3 As FMergeControl.FMerge_NumberBox
End Class
