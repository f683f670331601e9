<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_CapitalAllowanceDetail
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Trx_CapitalAllowanceDetail))
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim lblSubCat As System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.chkUseFormula = New FMergeControl.FMerge_CheckBox
        Me.btnDescEdit = New System.Windows.Forms.Button
        Me.btnHeaderEdit = New System.Windows.Forms.Button
        Me.txtYearPurchase = New FMergeControl.Fmerge_TextBox
        Me.cmbDescription = New FMergeControl.FMerge_ComboBox
        Me.cmbHeader = New FMergeControl.FMerge_ComboBox
        Me.cmbSubCat = New FMergeControl.FMerge_ComboBox
        Me.cmbMainCat = New FMergeControl.FMerge_ComboBox
        Me.cmbPeriod = New FMergeControl.FMerge_ComboBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmbYear = New FMergeControl.FMerge_ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblYear = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.cmbClassID = New FMergeControl.FMerge_ComboBox
        Me.lblClassID = New System.Windows.Forms.Label
        Me.txtIA = New FMergeControl.FMerge_NumberBox
        Me.lblIA = New System.Windows.Forms.Label
        Me.lblAA = New System.Windows.Forms.Label
        Me.txtAA = New FMergeControl.FMerge_NumberBox
        Me.lblYearOfPurchase = New System.Windows.Forms.Label
        Me.pnlDetails = New System.Windows.Forms.Panel
        Me.txtResiBalBF = New FMergeControl.FMerge_NumberBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtQualiBalBF = New FMergeControl.FMerge_NumberBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblResidual = New System.Windows.Forms.Label
        Me.lblExpenditure = New System.Windows.Forms.Label
        Me.txtResiDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtResiAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtResiHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.lblResiDisposal = New System.Windows.Forms.Label
        Me.lblResiAdditions = New System.Windows.Forms.Label
        Me.lblResiHistoricalAdj = New System.Windows.Forms.Label
        Me.txtQualDisposal = New FMergeControl.FMerge_NumberBox
        Me.txtQualAdditions = New FMergeControl.FMerge_NumberBox
        Me.txtQualiHistoricalAdj = New FMergeControl.FMerge_NumberBox
        Me.lblQualDisposal = New System.Windows.Forms.Label
        Me.lblQualAdditions = New System.Windows.Forms.Label
        Me.lblQualHistoricalAdj = New System.Windows.Forms.Label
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
        Me.chkHeader = New System.Windows.Forms.CheckBox
        Me.chkMainCategory = New System.Windows.Forms.CheckBox
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.lblP = New System.Windows.Forms.Label
        Me.lblSCat = New System.Windows.Forms.Label
        Me.lblMCat = New System.Windows.Forms.Label
        Me.cboHeader = New FMergeControl.FMerge_ComboBox
        Me.cboSCat = New FMergeControl.FMerge_ComboBox
        Me.cboMCat = New FMergeControl.FMerge_ComboBox
        Me.tabpNewCA = New System.Windows.Forms.TabPage
        Me.tabCADetails = New System.Windows.Forms.TabControl
        Me.tabpCASummary = New System.Windows.Forms.TabPage
        Me.dgCADetails = New FMergeControl.FMerge_DataGridView(Me.components)
        Me.tabpCADetails = New System.Windows.Forms.TabPage
        lblSubCat = New System.Windows.Forms.Label
        Me.pnlHeader.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        CType(Me.dgCapitalAllowance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsCapitalAllowance.SuspendLayout()
        Me.tabCapitalAllowance.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpNewCA.SuspendLayout()
        Me.tabCADetails.SuspendLayout()
        Me.tabpCASummary.SuspendLayout()
        CType(Me.dgCADetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpCADetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSubCat
        '
        lblSubCat.AutoSize = True
        lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblSubCat.Location = New System.Drawing.Point(313, 37)
        lblSubCat.Name = "lblSubCat"
        lblSubCat.Size = New System.Drawing.Size(80, 15)
        lblSubCat.TabIndex = 3
        lblSubCat.Text = "Sub Category"
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.Controls.Add(Me.chkUseFormula)
        Me.pnlHeader.Controls.Add(Me.btnDescEdit)
        Me.pnlHeader.Controls.Add(Me.btnHeaderEdit)
        Me.pnlHeader.Controls.Add(Me.txtYearPurchase)
        Me.pnlHeader.Controls.Add(Me.cmbDescription)
        Me.pnlHeader.Controls.Add(Me.cmbHeader)
        Me.pnlHeader.Controls.Add(Me.cmbSubCat)
        Me.pnlHeader.Controls.Add(Me.cmbMainCat)
        Me.pnlHeader.Controls.Add(Me.cmbPeriod)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Controls.Add(Me.cmbYear)
        Me.pnlHeader.Controls.Add(lblSubCat)
        Me.pnlHeader.Controls.Add(Me.lblPeriod)
        Me.pnlHeader.Controls.Add(Me.lblMainCat)
        Me.pnlHeader.Controls.Add(Me.lblYear)
        Me.pnlHeader.Controls.Add(Me.lblDescription)
        Me.pnlHeader.Controls.Add(Me.cmbClassID)
        Me.pnlHeader.Controls.Add(Me.lblClassID)
        Me.pnlHeader.Controls.Add(Me.txtIA)
        Me.pnlHeader.Controls.Add(Me.lblIA)
        Me.pnlHeader.Controls.Add(Me.lblAA)
        Me.pnlHeader.Controls.Add(Me.txtAA)
        Me.pnlHeader.Controls.Add(Me.lblYearOfPurchase)
        Me.pnlHeader.Location = New System.Drawing.Point(3, 6)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(615, 182)
        Me.pnlHeader.TabIndex = 6
        '
        'chkUseFormula
        '
        Me.chkUseFormula.AutoSize = True
        Me.chkUseFormula.BackColor = System.Drawing.Color.Transparent
        Me.chkUseFormula.Checked = True
        Me.chkUseFormula.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFormula.ForeColor = System.Drawing.Color.Black
        Me.chkUseFormula.Location = New System.Drawing.Point(415, 160)
        Me.chkUseFormula.Name = "chkUseFormula"
        Me.chkUseFormula.Size = New System.Drawing.Size(189, 19)
        Me.chkUseFormula.TabIndex = 13
        Me.chkUseFormula.Text = "Annual Allowance Rate Factor"
        Me.chkUseFormula.UseVisualStyleBackColor = False
        '
        'btnDescEdit
        '
        Me.btnDescEdit.Image = CType(resources.GetObject("btnDescEdit.Image"), System.Drawing.Image)
        Me.btnDescEdit.Location = New System.Drawing.Point(335, 98)
        Me.btnDescEdit.Name = "btnDescEdit"
        Me.btnDescEdit.Size = New System.Drawing.Size(33, 23)
        Me.btnDescEdit.TabIndex = 11
        Me.btnDescEdit.UseVisualStyleBackColor = True
        '
        'btnHeaderEdit
        '
        Me.btnHeaderEdit.Image = CType(resources.GetObject("btnHeaderEdit.Image"), System.Drawing.Image)
        Me.btnHeaderEdit.Location = New System.Drawing.Point(565, 66)
        Me.btnHeaderEdit.Name = "btnHeaderEdit"
        Me.btnHeaderEdit.Size = New System.Drawing.Size(33, 23)
        Me.btnHeaderEdit.TabIndex = 10
        Me.btnHeaderEdit.UseVisualStyleBackColor = True
        '
        'txtYearPurchase
        '
        Me.txtYearPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtYearPurchase.DataType = Nothing
        Me.txtYearPurchase.DecimalPoint = CType(0, Short)
        Me.txtYearPurchase.Location = New System.Drawing.Point(467, 99)
        Me.txtYearPurchase.Name = "txtYearPurchase"
        Me.txtYearPurchase.Size = New System.Drawing.Size(121, 21)
        Me.txtYearPurchase.TabIndex = 6
        Me.txtYearPurchase.Tag = "YearOfPurchase"
        '
        'cmbDescription
        '
        Me.cmbDescription.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbDescription.FormattingEnabled = True
        Me.cmbDescription.Location = New System.Drawing.Point(122, 98)
        Me.cmbDescription.Name = "cmbDescription"
        Me.cmbDescription.Size = New System.Drawing.Size(213, 23)
        Me.cmbDescription.TabIndex = 5
        Me.cmbDescription.Tag = "Description"
        '
        'cmbHeader
        '
        Me.cmbHeader.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbHeader.FormattingEnabled = True
        Me.cmbHeader.Location = New System.Drawing.Point(122, 66)
        Me.cmbHeader.Name = "cmbHeader"
        Me.cmbHeader.Size = New System.Drawing.Size(443, 23)
        Me.cmbHeader.TabIndex = 4
        Me.cmbHeader.Tag = "Header"
        '
        'cmbSubCat
        '
        Me.cmbSubCat.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbSubCat.FormattingEnabled = True
        Me.cmbSubCat.Location = New System.Drawing.Point(403, 34)
        Me.cmbSubCat.Name = "cmbSubCat"
        Me.cmbSubCat.Size = New System.Drawing.Size(185, 23)
        Me.cmbSubCat.TabIndex = 3
        Me.cmbSubCat.Tag = "Description"
        '
        'cmbMainCat
        '
        Me.cmbMainCat.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbMainCat.FormattingEnabled = True
        Me.cmbMainCat.Location = New System.Drawing.Point(122, 35)
        Me.cmbMainCat.Name = "cmbMainCat"
        Me.cmbMainCat.Size = New System.Drawing.Size(185, 23)
        Me.cmbMainCat.TabIndex = 2
        Me.cmbMainCat.Tag = "Description"
        '
        'cmbPeriod
        '
        Me.cmbPeriod.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(403, 4)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(121, 23)
        Me.cmbPeriod.TabIndex = 1
        Me.cmbPeriod.Tag = "FiscalMonth"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(10, 69)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(48, 15)
        Me.lblHeader.TabIndex = 5
        Me.lblHeader.Text = "Header"
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbYear.Enabled = False
        Me.cmbYear.FormattingEnabled = True
        Me.cmbYear.Location = New System.Drawing.Point(122, 6)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(121, 23)
        Me.cmbYear.TabIndex = 0
        Me.cmbYear.Tag = "FiscalYear"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(313, 7)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 15)
        Me.lblPeriod.TabIndex = 2
        Me.lblPeriod.Text = "Period"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(11, 40)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 1
        Me.lblMainCat.Text = "Main Category"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYear.Location = New System.Drawing.Point(10, 11)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(85, 15)
        Me.lblYear.TabIndex = 0
        Me.lblYear.Text = "Financial Year"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(10, 98)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(69, 15)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description"
        '
        'cmbClassID
        '
        Me.cmbClassID.BackColor = System.Drawing.Color.AliceBlue
        Me.cmbClassID.FormattingEnabled = True
        Me.cmbClassID.Location = New System.Drawing.Point(122, 133)
        Me.cmbClassID.Name = "cmbClassID"
        Me.cmbClassID.Size = New System.Drawing.Size(121, 23)
        Me.cmbClassID.TabIndex = 7
        Me.cmbClassID.Tag = "Description"
        '
        'lblClassID
        '
        Me.lblClassID.AutoSize = True
        Me.lblClassID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblClassID.Location = New System.Drawing.Point(10, 136)
        Me.lblClassID.Name = "lblClassID"
        Me.lblClassID.Size = New System.Drawing.Size(68, 15)
        Me.lblClassID.TabIndex = 1
        Me.lblClassID.Text = "Class of CA"
        '
        'txtIA
        '
        Me.txtIA.DataType = "integer"
        Me.txtIA.DecimalPoint = CType(0, Short)
        Me.txtIA.Enabled = False
        Me.txtIA.Location = New System.Drawing.Point(296, 133)
        Me.txtIA.Name = "txtIA"
        Me.txtIA.Size = New System.Drawing.Size(121, 21)
        Me.txtIA.TabIndex = 8
        Me.txtIA.Text = "0"
        Me.txtIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIA
        '
        Me.lblIA.AutoSize = True
        Me.lblIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIA.Location = New System.Drawing.Point(273, 138)
        Me.lblIA.Name = "lblIA"
        Me.lblIA.Size = New System.Drawing.Size(17, 15)
        Me.lblIA.TabIndex = 3
        Me.lblIA.Text = "IA"
        '
        'lblAA
        '
        Me.lblAA.AutoSize = True
        Me.lblAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAA.Location = New System.Drawing.Point(440, 136)
        Me.lblAA.Name = "lblAA"
        Me.lblAA.Size = New System.Drawing.Size(21, 15)
        Me.lblAA.TabIndex = 4
        Me.lblAA.Text = "AA"
        '
        'txtAA
        '
        Me.txtAA.DataType = "integer"
        Me.txtAA.DecimalPoint = CType(0, Short)
        Me.txtAA.Enabled = False
        Me.txtAA.Location = New System.Drawing.Point(467, 133)
        Me.txtAA.Name = "txtAA"
        Me.txtAA.Size = New System.Drawing.Size(121, 21)
        Me.txtAA.TabIndex = 9
        Me.txtAA.Text = "0"
        Me.txtAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYearOfPurchase
        '
        Me.lblYearOfPurchase.AutoSize = True
        Me.lblYearOfPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblYearOfPurchase.Location = New System.Drawing.Point(367, 104)
        Me.lblYearOfPurchase.Name = "lblYearOfPurchase"
        Me.lblYearOfPurchase.Size = New System.Drawing.Size(100, 15)
        Me.lblYearOfPurchase.TabIndex = 2
        Me.lblYearOfPurchase.Text = "Year of Purchase"
        '
        'pnlDetails
        '
        Me.pnlDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDetails.Controls.Add(Me.txtResiBalBF)
        Me.pnlDetails.Controls.Add(Me.Label2)
        Me.pnlDetails.Controls.Add(Me.txtQualiBalBF)
        Me.pnlDetails.Controls.Add(Me.Label1)
        Me.pnlDetails.Controls.Add(Me.lblResidual)
        Me.pnlDetails.Controls.Add(Me.lblExpenditure)
        Me.pnlDetails.Controls.Add(Me.txtResiDisposal)
        Me.pnlDetails.Controls.Add(Me.txtResiAdditions)
        Me.pnlDetails.Controls.Add(Me.txtResiHistoricalAdj)
        Me.pnlDetails.Controls.Add(Me.lblResiDisposal)
        Me.pnlDetails.Controls.Add(Me.lblResiAdditions)
        Me.pnlDetails.Controls.Add(Me.lblResiHistoricalAdj)
        Me.pnlDetails.Controls.Add(Me.txtQualDisposal)
        Me.pnlDetails.Controls.Add(Me.txtQualAdditions)
        Me.pnlDetails.Controls.Add(Me.txtQualiHistoricalAdj)
        Me.pnlDetails.Controls.Add(Me.lblQualDisposal)
        Me.pnlDetails.Controls.Add(Me.lblQualAdditions)
        Me.pnlDetails.Controls.Add(Me.lblQualHistoricalAdj)
        Me.pnlDetails.Location = New System.Drawing.Point(3, 3)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(611, 245)
        Me.pnlDetails.TabIndex = 7
        '
        'txtResiBalBF
        '
        Me.txtResiBalBF.DataType = "integer"
        Me.txtResiBalBF.DecimalPoint = CType(0, Short)
        Me.txtResiBalBF.Enabled = False
        Me.txtResiBalBF.Location = New System.Drawing.Point(447, 81)
        Me.txtResiBalBF.Name = "txtResiBalBF"
        Me.txtResiBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtResiBalBF.TabIndex = 5
        Me.txtResiBalBF.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.txtResiBalBF.Text = "0"
        Me.txtResiBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(320, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 19)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Balance B/F"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtQualiBalBF
        '
        Me.txtQualiBalBF.DataType = "integer"
        Me.txtQualiBalBF.DecimalPoint = CType(0, Short)
        Me.txtQualiBalBF.Enabled = False
        Me.txtQualiBalBF.Location = New System.Drawing.Point(153, 82)
        Me.txtQualiBalBF.Name = "txtQualiBalBF"
        Me.txtQualiBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiBalBF.TabIndex = 1
        Me.txtQualiBalBF.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.txtQualiBalBF.Text = "0"
        Me.txtQualiBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 19)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Balance B/F"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'lblResidual
        '
        Me.lblResidual.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblResidual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResidual.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblResidual.Location = New System.Drawing.Point(317, 12)
        Me.lblResidual.Name = "lblResidual"
        Me.lblResidual.Size = New System.Drawing.Size(230, 23)
        Me.lblResidual.TabIndex = 25
        Me.lblResidual.Text = "Residual Expenditure"
        Me.lblResidual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExpenditure
        '
        Me.lblExpenditure.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblExpenditure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpenditure.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblExpenditure.Location = New System.Drawing.Point(25, 12)
        Me.lblExpenditure.Name = "lblExpenditure"
        Me.lblExpenditure.Size = New System.Drawing.Size(226, 23)
        Me.lblExpenditure.TabIndex = 24
        Me.lblExpenditure.Text = "Qualifying Expenditure"
        Me.lblExpenditure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtResiDisposal
        '
        Me.txtResiDisposal.DataType = "integer"
        Me.txtResiDisposal.DecimalPoint = CType(0, Short)
        Me.txtResiDisposal.Location = New System.Drawing.Point(448, 131)
        Me.txtResiDisposal.Name = "txtResiDisposal"
        Me.txtResiDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtResiDisposal.TabIndex = 7
        Me.txtResiDisposal.Tag = "Disposal"
        Me.txtResiDisposal.Text = "0"
        Me.txtResiDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResiAdditions
        '
        Me.txtResiAdditions.DataType = "integer"
        Me.txtResiAdditions.DecimalPoint = CType(0, Short)
        Me.txtResiAdditions.Enabled = False
        Me.txtResiAdditions.Location = New System.Drawing.Point(448, 106)
        Me.txtResiAdditions.Name = "txtResiAdditions"
        Me.txtResiAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtResiAdditions.TabIndex = 6
        Me.txtResiAdditions.Tag = "Additions"
        Me.txtResiAdditions.Text = "0"
        Me.txtResiAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtResiHistoricalAdj
        '
        Me.txtResiHistoricalAdj.DataType = "integer"
        Me.txtResiHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtResiHistoricalAdj.Location = New System.Drawing.Point(447, 56)
        Me.txtResiHistoricalAdj.Name = "txtResiHistoricalAdj"
        Me.txtResiHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtResiHistoricalAdj.TabIndex = 4
        Me.txtResiHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtResiHistoricalAdj.Text = "0"
        Me.txtResiHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblResiDisposal
        '
        Me.lblResiDisposal.AutoSize = True
        Me.lblResiDisposal.Location = New System.Drawing.Point(321, 133)
        Me.lblResiDisposal.Name = "lblResiDisposal"
        Me.lblResiDisposal.Size = New System.Drawing.Size(114, 15)
        Me.lblResiDisposal.TabIndex = 20
        Me.lblResiDisposal.Text = "Disposal/Written Off"
        '
        'lblResiAdditions
        '
        Me.lblResiAdditions.AutoSize = True
        Me.lblResiAdditions.Location = New System.Drawing.Point(321, 109)
        Me.lblResiAdditions.Name = "lblResiAdditions"
        Me.lblResiAdditions.Size = New System.Drawing.Size(57, 15)
        Me.lblResiAdditions.TabIndex = 19
        Me.lblResiAdditions.Text = "Additions"
        '
        'lblResiHistoricalAdj
        '
        Me.lblResiHistoricalAdj.AutoSize = True
        Me.lblResiHistoricalAdj.Location = New System.Drawing.Point(320, 56)
        Me.lblResiHistoricalAdj.Name = "lblResiHistoricalAdj"
        Me.lblResiHistoricalAdj.Size = New System.Drawing.Size(121, 19)
        Me.lblResiHistoricalAdj.TabIndex = 18
        Me.lblResiHistoricalAdj.Text = "Historical Adjustment"
        Me.lblResiHistoricalAdj.UseCompatibleTextRendering = True
        '
        'txtQualDisposal
        '
        Me.txtQualDisposal.DataType = "integer"
        Me.txtQualDisposal.DecimalPoint = CType(0, Short)
        Me.txtQualDisposal.Location = New System.Drawing.Point(153, 132)
        Me.txtQualDisposal.Name = "txtQualDisposal"
        Me.txtQualDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtQualDisposal.TabIndex = 3
        Me.txtQualDisposal.Tag = "Disposal"
        Me.txtQualDisposal.Text = "0"
        Me.txtQualDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQualAdditions
        '
        Me.txtQualAdditions.DataType = "integer"
        Me.txtQualAdditions.DecimalPoint = CType(0, Short)
        Me.txtQualAdditions.Location = New System.Drawing.Point(152, 108)
        Me.txtQualAdditions.Name = "txtQualAdditions"
        Me.txtQualAdditions.Size = New System.Drawing.Size(100, 21)
        Me.txtQualAdditions.TabIndex = 2
        Me.txtQualAdditions.Tag = "Additions"
        Me.txtQualAdditions.Text = "0"
        Me.txtQualAdditions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtQualiHistoricalAdj
        '
        Me.txtQualiHistoricalAdj.DataType = "integer"
        Me.txtQualiHistoricalAdj.DecimalPoint = CType(0, Short)
        Me.txtQualiHistoricalAdj.Location = New System.Drawing.Point(152, 58)
        Me.txtQualiHistoricalAdj.Name = "txtQualiHistoricalAdj"
        Me.txtQualiHistoricalAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtQualiHistoricalAdj.TabIndex = 0
        Me.txtQualiHistoricalAdj.Tag = "HistoricalAdjustment"
        Me.txtQualiHistoricalAdj.Text = "0"
        Me.txtQualiHistoricalAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualDisposal
        '
        Me.lblQualDisposal.AutoSize = True
        Me.lblQualDisposal.Location = New System.Drawing.Point(26, 135)
        Me.lblQualDisposal.Name = "lblQualDisposal"
        Me.lblQualDisposal.Size = New System.Drawing.Size(114, 15)
        Me.lblQualDisposal.TabIndex = 14
        Me.lblQualDisposal.Text = "Disposal/Written Off"
        '
        'lblQualAdditions
        '
        Me.lblQualAdditions.AutoSize = True
        Me.lblQualAdditions.Location = New System.Drawing.Point(26, 111)
        Me.lblQualAdditions.Name = "lblQualAdditions"
        Me.lblQualAdditions.Size = New System.Drawing.Size(57, 15)
        Me.lblQualAdditions.TabIndex = 13
        Me.lblQualAdditions.Text = "Additions"
        '
        'lblQualHistoricalAdj
        '
        Me.lblQualHistoricalAdj.AutoSize = True
        Me.lblQualHistoricalAdj.Location = New System.Drawing.Point(25, 60)
        Me.lblQualHistoricalAdj.Name = "lblQualHistoricalAdj"
        Me.lblQualHistoricalAdj.Size = New System.Drawing.Size(121, 19)
        Me.lblQualHistoricalAdj.TabIndex = 12
        Me.lblQualHistoricalAdj.Text = "Historical Adjustment"
        Me.lblQualHistoricalAdj.UseCompatibleTextRendering = True
        '
        'dgCapitalAllowance
        '
        Me.dgCapitalAllowance.AllowUserToAddRows = False
        Me.dgCapitalAllowance.AllowUserToDeleteRows = False
        Me.dgCapitalAllowance.AllowUserToResizeColumns = False
        Me.dgCapitalAllowance.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.dgCapitalAllowance.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgCapitalAllowance.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCapitalAllowance.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgCapitalAllowance.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCapitalAllowance.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgCapitalAllowance.Location = New System.Drawing.Point(3, 89)
        Me.dgCapitalAllowance.Name = "dgCapitalAllowance"
        Me.dgCapitalAllowance.ReadOnly = True
        Me.dgCapitalAllowance.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCapitalAllowance.Size = New System.Drawing.Size(615, 375)
        Me.dgCapitalAllowance.TabIndex = 10
        Me.dgCapitalAllowance.TabStop = False
        '
        'tsCapitalAllowance
        '
        Me.tsCapitalAllowance.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.DeleteToolStripButton, Me.toolStripSeparator, Me.toolStripSeparator1, Me.CloseToolStripButton, Me.HelpToolStripButton})
        Me.tsCapitalAllowance.Location = New System.Drawing.Point(0, 0)
        Me.tsCapitalAllowance.Name = "tsCapitalAllowance"
        Me.tsCapitalAllowance.Size = New System.Drawing.Size(632, 38)
        Me.tsCapitalAllowance.TabIndex = 12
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
        Me.tabCapitalAllowance.Controls.Add(Me.tabpNewCA)
        Me.tabCapitalAllowance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabCapitalAllowance.Location = New System.Drawing.Point(0, 39)
        Me.tabCapitalAllowance.Name = "tabCapitalAllowance"
        Me.tabCapitalAllowance.SelectedIndex = 0
        Me.tabCapitalAllowance.Size = New System.Drawing.Size(632, 500)
        Me.tabCapitalAllowance.TabIndex = 13
        Me.tabCapitalAllowance.TabStop = False
        Me.tabCapitalAllowance.ToolBar = Me.tsCapitalAllowance
        '
        'tabpSummary
        '
        Me.tabpSummary.Controls.Add(Me.chkHeader)
        Me.tabpSummary.Controls.Add(Me.chkMainCategory)
        Me.tabpSummary.Controls.Add(Me.chkAll)
        Me.tabpSummary.Controls.Add(Me.lblP)
        Me.tabpSummary.Controls.Add(Me.lblSCat)
        Me.tabpSummary.Controls.Add(Me.lblMCat)
        Me.tabpSummary.Controls.Add(Me.cboHeader)
        Me.tabpSummary.Controls.Add(Me.cboSCat)
        Me.tabpSummary.Controls.Add(Me.cboMCat)
        Me.tabpSummary.Controls.Add(Me.dgCapitalAllowance)
        Me.tabpSummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpSummary.Name = "tabpSummary"
        Me.tabpSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpSummary.Size = New System.Drawing.Size(624, 472)
        Me.tabpSummary.TabIndex = 0
        Me.tabpSummary.Text = "Summary"
        Me.tabpSummary.UseVisualStyleBackColor = True
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Location = New System.Drawing.Point(546, 15)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(73, 19)
        Me.chkHeader.TabIndex = 7
        Me.chkHeader.Text = "Show All"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'chkMainCategory
        '
        Me.chkMainCategory.AutoSize = True
        Me.chkMainCategory.Location = New System.Drawing.Point(313, 64)
        Me.chkMainCategory.Name = "chkMainCategory"
        Me.chkMainCategory.Size = New System.Drawing.Size(299, 19)
        Me.chkMainCategory.TabIndex = 9
        Me.chkMainCategory.Text = "Show Sub Category under selected Main Category"
        Me.chkMainCategory.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(313, 46)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(149, 19)
        Me.chkAll.TabIndex = 8
        Me.chkAll.Text = "Show All Sub Category"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'lblP
        '
        Me.lblP.AutoSize = True
        Me.lblP.Location = New System.Drawing.Point(305, 17)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(48, 15)
        Me.lblP.TabIndex = 5
        Me.lblP.Text = "Header"
        '
        'lblSCat
        '
        Me.lblSCat.AutoSize = True
        Me.lblSCat.Location = New System.Drawing.Point(18, 45)
        Me.lblSCat.Name = "lblSCat"
        Me.lblSCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSCat.TabIndex = 3
        Me.lblSCat.Text = "Sub Category"
        '
        'lblMCat
        '
        Me.lblMCat.AutoSize = True
        Me.lblMCat.Location = New System.Drawing.Point(18, 16)
        Me.lblMCat.Name = "lblMCat"
        Me.lblMCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMCat.TabIndex = 1
        Me.lblMCat.Text = "Main Category"
        '
        'cboHeader
        '
        Me.cboHeader.FormattingEnabled = True
        Me.cboHeader.Location = New System.Drawing.Point(360, 13)
        Me.cboHeader.Name = "cboHeader"
        Me.cboHeader.Size = New System.Drawing.Size(180, 23)
        Me.cboHeader.TabIndex = 6
        Me.cboHeader.Tag = "Header"
        '
        'cboSCat
        '
        Me.cboSCat.FormattingEnabled = True
        Me.cboSCat.Location = New System.Drawing.Point(110, 42)
        Me.cboSCat.Name = "cboSCat"
        Me.cboSCat.Size = New System.Drawing.Size(180, 23)
        Me.cboSCat.TabIndex = 4
        Me.cboSCat.Tag = "Description"
        '
        'cboMCat
        '
        Me.cboMCat.FormattingEnabled = True
        Me.cboMCat.Location = New System.Drawing.Point(110, 13)
        Me.cboMCat.Name = "cboMCat"
        Me.cboMCat.Size = New System.Drawing.Size(180, 23)
        Me.cboMCat.TabIndex = 2
        Me.cboMCat.Tag = "Description"
        '
        'tabpNewCA
        '
        Me.tabpNewCA.Controls.Add(Me.tabCADetails)
        Me.tabpNewCA.Controls.Add(Me.pnlHeader)
        Me.tabpNewCA.Location = New System.Drawing.Point(4, 24)
        Me.tabpNewCA.Name = "tabpNewCA"
        Me.tabpNewCA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpNewCA.Size = New System.Drawing.Size(624, 472)
        Me.tabpNewCA.TabIndex = 1
        Me.tabpNewCA.Text = "Capital Allowance Data Entry (Details)"
        Me.tabpNewCA.UseVisualStyleBackColor = True
        '
        'tabCADetails
        '
        Me.tabCADetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabCADetails.Controls.Add(Me.tabpCASummary)
        Me.tabCADetails.Controls.Add(Me.tabpCADetails)
        Me.tabCADetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCADetails.Location = New System.Drawing.Point(0, 188)
        Me.tabCADetails.Name = "tabCADetails"
        Me.tabCADetails.SelectedIndex = 0
        Me.tabCADetails.Size = New System.Drawing.Size(628, 280)
        Me.tabCADetails.TabIndex = 14
        Me.tabCADetails.TabStop = False
        '
        'tabpCASummary
        '
        Me.tabpCASummary.Controls.Add(Me.dgCADetails)
        Me.tabpCASummary.Location = New System.Drawing.Point(4, 24)
        Me.tabpCASummary.Name = "tabpCASummary"
        Me.tabpCASummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpCASummary.Size = New System.Drawing.Size(620, 252)
        Me.tabpCASummary.TabIndex = 0
        Me.tabpCASummary.Text = "Item Transaction Listing"
        Me.tabpCASummary.UseVisualStyleBackColor = True
        '
        'dgCADetails
        '
        Me.dgCADetails.AllowUserToAddRows = False
        Me.dgCADetails.AllowUserToDeleteRows = False
        Me.dgCADetails.AllowUserToResizeColumns = False
        Me.dgCADetails.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        Me.dgCADetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgCADetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCADetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgCADetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCADetails.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgCADetails.Location = New System.Drawing.Point(3, 3)
        Me.dgCADetails.Name = "dgCADetails"
        Me.dgCADetails.ReadOnly = True
        Me.dgCADetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCADetails.Size = New System.Drawing.Size(614, 240)
        Me.dgCADetails.TabIndex = 9
        Me.dgCADetails.TabStop = False
        '
        'tabpCADetails
        '
        Me.tabpCADetails.Controls.Add(Me.pnlDetails)
        Me.tabpCADetails.Location = New System.Drawing.Point(4, 24)
        Me.tabpCADetails.Name = "tabpCADetails"
        Me.tabpCADetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpCADetails.Size = New System.Drawing.Size(620, 252)
        Me.tabpCADetails.TabIndex = 1
        Me.tabpCADetails.Text = "Capital Allowance Details"
        Me.tabpCADetails.UseVisualStyleBackColor = True
        '
        'Trx_CapitalAllowanceDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 541)
        Me.Controls.Add(Me.tabCapitalAllowance)
        Me.Controls.Add(Me.tsCapitalAllowance)
        Me.Name = "Trx_CapitalAllowanceDetail"
        Me.Text = "Capital Allowance Detail"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        CType(Me.dgCapitalAllowance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsCapitalAllowance.ResumeLayout(False)
        Me.tsCapitalAllowance.PerformLayout()
        Me.tabCapitalAllowance.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpSummary.PerformLayout()
        Me.tabpNewCA.ResumeLayout(False)
        Me.tabCADetails.ResumeLayout(False)
        Me.tabpCASummary.ResumeLayout(False)
        CType(Me.dgCADetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpCADetails.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents cmbSubCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents cmbMainCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents cmbPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmbYear As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents txtAA As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtIA As FMergeControl.FMerge_NumberBox
    Friend WithEvents cmbClassID As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblAA As System.Windows.Forms.Label
    Friend WithEvents lblIA As System.Windows.Forms.Label
    Friend WithEvents lblYearOfPurchase As System.Windows.Forms.Label
    Friend WithEvents lblClassID As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents dgCapitalAllowance As FMergeControl.FMerge_DataGridView
    Friend WithEvents tsCapitalAllowance As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabpSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpNewCA As System.Windows.Forms.TabPage
    Friend WithEvents lblQualDisposal As System.Windows.Forms.Label
    Friend WithEvents lblQualAdditions As System.Windows.Forms.Label
    Friend WithEvents lblQualHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtQualDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResiDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResiAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtResiHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblResiDisposal As System.Windows.Forms.Label
    Friend WithEvents lblResiAdditions As System.Windows.Forms.Label
    Friend WithEvents lblResiHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents lblResidual As System.Windows.Forms.Label
    Friend WithEvents lblExpenditure As System.Windows.Forms.Label
    Friend WithEvents tabCADetails As System.Windows.Forms.TabControl
    Friend WithEvents tabpCASummary As System.Windows.Forms.TabPage
    Friend WithEvents tabpCADetails As System.Windows.Forms.TabPage
    Friend WithEvents dgCADetails As FMergeControl.FMerge_DataGridView
    Friend WithEvents tabCapitalAllowance As FMergeControl.FMerge_TabControl
    Friend WithEvents txtQualiBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtResiBalBF As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbHeader As FMergeControl.FMerge_ComboBox
    Friend WithEvents cmbDescription As FMergeControl.FMerge_ComboBox
    Friend WithEvents txtYearPurchase As FMergeControl.Fmerge_TextBox
    Friend WithEvents btnHeaderEdit As System.Windows.Forms.Button
    Friend WithEvents btnDescEdit As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblP As System.Windows.Forms.Label
    Friend WithEvents lblSCat As System.Windows.Forms.Label
    Friend WithEvents lblMCat As System.Windows.Forms.Label
    Friend WithEvents cboHeader As FMergeControl.FMerge_ComboBox
    Friend WithEvents cboSCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents cboMCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents chkUseFormula As FMergeControl.FMerge_CheckBox
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents chkMainCategory As System.Windows.Forms.CheckBox
End Class
