Partial Class Trx_AR_Entry
    Inherits FinDefTax.bsForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.TabControlDetail = New System.Windows.Forms.TabControl
        Me.tabpACV = New System.Windows.Forms.TabPage
        Me.lblACVBalCf = New System.Windows.Forms.Label
        Me.txtACVTotalBalCF = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalDisp = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalTransfer = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingDisp = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingTransfer = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingAddition = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalAddition = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalHPInstall = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingTransfer = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingDisp = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingHPInstall = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingHistAdj = New DrateTix.FMerge_NumberBox
        Me.txtACVTotalBalBF = New DrateTix.FMerge_NumberBox
        Me.txtACVNonQualifyingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtACVQualifyingHPInstall = New DrateTix.FMerge_NumberBox
        Me.lblACVTotal = New System.Windows.Forms.Label
        Me.lblACVNonQualifying = New System.Windows.Forms.Label
        Me.lblACVQualifying = New System.Windows.Forms.Label
        Me.lblACVTransfer = New System.Windows.Forms.Label
        Me.lblACVDisposal = New System.Windows.Forms.Label
        Me.lblCVSAddition = New System.Windows.Forms.Label
        Me.lblACVBalBf = New System.Windows.Forms.Label
        Me.lblACVHPInstallment = New System.Windows.Forms.Label
        Me.lblACVAdjImpairment = New System.Windows.Forms.Label
        Me.lblACVHistAdj = New System.Windows.Forms.Label
        Me.tabpAP = New System.Windows.Forms.TabPage
        Me.btnQualiPercent = New System.Windows.Forms.Button
        Me.lblADBalCf = New System.Windows.Forms.Label
        Me.txtADTotalBalCF = New DrateTix.FMerge_NumberBox
        Me.txtADTotalAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtADTotalDisposal = New DrateTix.FMerge_NumberBox
        Me.txtADTotalTransfer = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingDisposal = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingTransfer = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingBalCF = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingCharrgePeriod = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingCharrgePeriod = New DrateTix.FMerge_NumberBox
        Me.txtADTotalCharrgePeriod = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingTransfer = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingDisposal = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingAdjImpair = New DrateTix.FMerge_NumberBox
        Me.txtADQualifingBalBF = New DrateTix.FMerge_NumberBox
        Me.txtADTotalHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifyingHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtADQualifyingHisAdj = New DrateTix.FMerge_NumberBox
        Me.txtADTotalBalBF = New DrateTix.FMerge_NumberBox
        Me.txtADNonQualifingBalBF = New DrateTix.FMerge_NumberBox
        Me.lblADTotal = New System.Windows.Forms.Label
        Me.lblADNonQualifying = New System.Windows.Forms.Label
        Me.lblADQualifying = New System.Windows.Forms.Label
        Me.lblADTransfer = New System.Windows.Forms.Label
        Me.lblADDisposal = New System.Windows.Forms.Label
        Me.lblADChargePeriod = New System.Windows.Forms.Label
        Me.lblADBalBf = New System.Windows.Forms.Label
        Me.lblADAdjImpair = New System.Windows.Forms.Label
        Me.lblADHisAdj = New System.Windows.Forms.Label
        Me.tabpOtherInfo = New System.Windows.Forms.TabPage
        Me.txtTypeFinance = New DrateTix.FMerge_TextBox
        Me.cboDepartment = New DrateTix.FMerge_LookUp
        Me.cboLocation = New DrateTix.FMerge_LookUp
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.lblTypeFinance = New System.Windows.Forms.Label
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblItem = New System.Windows.Forms.Label
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.cboMainCat = New DrateTix.FMerge_LookUp
        Me.cboSubCat = New DrateTix.FMerge_LookUp
        Me.cboAssetItem = New DrateTix.FMerge_LookUp
        Me.chkFilterOption = New System.Windows.Forms.CheckBox
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.TabControlDetail.SuspendLayout()
        Me.tabpACV.SuspendLayout()
        Me.tabpAP.SuspendLayout()
        Me.tabpOtherInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(784, 542)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(776, 516)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(776, 516)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.chkFilterOption)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetItem)
        Me.bpnlTabPage.Controls.Add(Me.cboSubCat)
        Me.bpnlTabPage.Controls.Add(Me.cboMainCat)
        Me.bpnlTabPage.Controls.Add(Me.cboAssetType)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblSubCat)
        Me.bpnlTabPage.Controls.Add(Me.lblAssetType)
        Me.bpnlTabPage.Controls.Add(Me.lblItem)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCat)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Controls.Add(Me.TabControlDetail)
        Me.bpnlTabPage.Size = New System.Drawing.Size(770, 510)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.TabControlDetail, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboMainCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboSubCat, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboAssetItem, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkFilterOption, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(770, 25)
        Me.tlbBsForm.TabIndex = 17
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(784, 542)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "AR Data Entry"
        Me.dgvSummary.AddFormName = "AR Data Entry"
        Me.dgvSummary.DGVTitle = "AR Data Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(770, 510)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(177, 32)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(589, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 32)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(169, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Asset Register Data Entry"
        '
        'TabControlDetail
        '
        Me.TabControlDetail.Controls.Add(Me.tabpACV)
        Me.TabControlDetail.Controls.Add(Me.tabpAP)
        Me.TabControlDetail.Controls.Add(Me.tabpOtherInfo)
        Me.TabControlDetail.Location = New System.Drawing.Point(6, 176)
        Me.TabControlDetail.Name = "TabControlDetail"
        Me.TabControlDetail.SelectedIndex = 0
        Me.TabControlDetail.Size = New System.Drawing.Size(760, 325)
        Me.TabControlDetail.TabIndex = 16
        '
        'tabpACV
        '
        Me.tabpACV.Controls.Add(Me.lblACVBalCf)
        Me.tabpACV.Controls.Add(Me.txtACVTotalBalCF)
        Me.tabpACV.Controls.Add(Me.txtACVTotalAdjImpair)
        Me.tabpACV.Controls.Add(Me.txtACVTotalDisp)
        Me.tabpACV.Controls.Add(Me.txtACVTotalTransfer)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingBalCF)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingAdjImpair)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingDisp)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingTransfer)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingBalCF)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingAddition)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingAddition)
        Me.tabpACV.Controls.Add(Me.txtACVTotalAddition)
        Me.tabpACV.Controls.Add(Me.txtACVTotalHPInstall)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingTransfer)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingDisp)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingAdjImpair)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingHPInstall)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingBalBF)
        Me.tabpACV.Controls.Add(Me.txtACVTotalHistAdj)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingHistAdj)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingHistAdj)
        Me.tabpACV.Controls.Add(Me.txtACVTotalBalBF)
        Me.tabpACV.Controls.Add(Me.txtACVNonQualifyingBalBF)
        Me.tabpACV.Controls.Add(Me.txtACVQualifyingHPInstall)
        Me.tabpACV.Controls.Add(Me.lblACVTotal)
        Me.tabpACV.Controls.Add(Me.lblACVNonQualifying)
        Me.tabpACV.Controls.Add(Me.lblACVQualifying)
        Me.tabpACV.Controls.Add(Me.lblACVTransfer)
        Me.tabpACV.Controls.Add(Me.lblACVDisposal)
        Me.tabpACV.Controls.Add(Me.lblCVSAddition)
        Me.tabpACV.Controls.Add(Me.lblACVBalBf)
        Me.tabpACV.Controls.Add(Me.lblACVHPInstallment)
        Me.tabpACV.Controls.Add(Me.lblACVAdjImpairment)
        Me.tabpACV.Controls.Add(Me.lblACVHistAdj)
        Me.tabpACV.Location = New System.Drawing.Point(4, 22)
        Me.tabpACV.Name = "tabpACV"
        Me.tabpACV.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpACV.Size = New System.Drawing.Size(752, 299)
        Me.tabpACV.TabIndex = 0
        Me.tabpACV.Text = "At Cost/Valuation"
        Me.tabpACV.UseVisualStyleBackColor = True
        '
        'lblACVBalCf
        '
        Me.lblACVBalCf.AutoSize = True
        Me.lblACVBalCf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVBalCf.Location = New System.Drawing.Point(20, 260)
        Me.lblACVBalCf.Name = "lblACVBalCf"
        Me.lblACVBalCf.Size = New System.Drawing.Size(73, 15)
        Me.lblACVBalCf.TabIndex = 32
        Me.lblACVBalCf.Text = "Balance C/F"
        '
        'txtACVTotalBalCF
        '
        Me.txtACVTotalBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalBalCF.DecimalPoint = 0
        Me.txtACVTotalBalCF.Enabled = False
        Me.txtACVTotalBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalBalCF.Location = New System.Drawing.Point(574, 256)
        Me.txtACVTotalBalCF.Name = "txtACVTotalBalCF"
        Me.txtACVTotalBalCF.ReadOnly = True
        Me.txtACVTotalBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalBalCF.TabIndex = 35
        Me.txtACVTotalBalCF.Text = "0"
        Me.txtACVTotalBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalAdjImpair
        '
        Me.txtACVTotalAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalAdjImpair.DecimalPoint = 0
        Me.txtACVTotalAdjImpair.Enabled = False
        Me.txtACVTotalAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalAdjImpair.Location = New System.Drawing.Point(574, 230)
        Me.txtACVTotalAdjImpair.Name = "txtACVTotalAdjImpair"
        Me.txtACVTotalAdjImpair.ReadOnly = True
        Me.txtACVTotalAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalAdjImpair.TabIndex = 31
        Me.txtACVTotalAdjImpair.Text = "0"
        Me.txtACVTotalAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalDisp
        '
        Me.txtACVTotalDisp.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalDisp.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalDisp.DecimalPoint = 0
        Me.txtACVTotalDisp.Enabled = False
        Me.txtACVTotalDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalDisp.Location = New System.Drawing.Point(574, 204)
        Me.txtACVTotalDisp.Name = "txtACVTotalDisp"
        Me.txtACVTotalDisp.ReadOnly = True
        Me.txtACVTotalDisp.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalDisp.TabIndex = 27
        Me.txtACVTotalDisp.Text = "0"
        Me.txtACVTotalDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalTransfer
        '
        Me.txtACVTotalTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalTransfer.DecimalPoint = 0
        Me.txtACVTotalTransfer.Enabled = False
        Me.txtACVTotalTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalTransfer.Location = New System.Drawing.Point(574, 178)
        Me.txtACVTotalTransfer.Name = "txtACVTotalTransfer"
        Me.txtACVTotalTransfer.ReadOnly = True
        Me.txtACVTotalTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalTransfer.TabIndex = 23
        Me.txtACVTotalTransfer.Text = "0"
        Me.txtACVTotalTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingBalCF
        '
        Me.txtACVNonQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingBalCF.DecimalPoint = 0
        Me.txtACVNonQualifyingBalCF.Enabled = False
        Me.txtACVNonQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingBalCF.Location = New System.Drawing.Point(411, 256)
        Me.txtACVNonQualifyingBalCF.Name = "txtACVNonQualifyingBalCF"
        Me.txtACVNonQualifyingBalCF.ReadOnly = True
        Me.txtACVNonQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingBalCF.TabIndex = 34
        Me.txtACVNonQualifyingBalCF.Text = "0"
        Me.txtACVNonQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingAdjImpair
        '
        Me.txtACVNonQualifyingAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingAdjImpair.DecimalPoint = 0
        Me.txtACVNonQualifyingAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingAdjImpair.Location = New System.Drawing.Point(411, 230)
        Me.txtACVNonQualifyingAdjImpair.Name = "txtACVNonQualifyingAdjImpair"
        Me.txtACVNonQualifyingAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingAdjImpair.TabIndex = 30
        Me.txtACVNonQualifyingAdjImpair.Text = "0"
        Me.txtACVNonQualifyingAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingDisp
        '
        Me.txtACVNonQualifyingDisp.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingDisp.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingDisp.DecimalPoint = 0
        Me.txtACVNonQualifyingDisp.Enabled = False
        Me.txtACVNonQualifyingDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingDisp.Location = New System.Drawing.Point(411, 204)
        Me.txtACVNonQualifyingDisp.Name = "txtACVNonQualifyingDisp"
        Me.txtACVNonQualifyingDisp.ReadOnly = True
        Me.txtACVNonQualifyingDisp.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingDisp.TabIndex = 26
        Me.txtACVNonQualifyingDisp.Text = "0"
        Me.txtACVNonQualifyingDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingTransfer
        '
        Me.txtACVNonQualifyingTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingTransfer.DecimalPoint = 0
        Me.txtACVNonQualifyingTransfer.Enabled = False
        Me.txtACVNonQualifyingTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingTransfer.Location = New System.Drawing.Point(411, 178)
        Me.txtACVNonQualifyingTransfer.Name = "txtACVNonQualifyingTransfer"
        Me.txtACVNonQualifyingTransfer.ReadOnly = True
        Me.txtACVNonQualifyingTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingTransfer.TabIndex = 22
        Me.txtACVNonQualifyingTransfer.Text = "0"
        Me.txtACVNonQualifyingTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingBalCF
        '
        Me.txtACVQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingBalCF.DecimalPoint = 0
        Me.txtACVQualifyingBalCF.Enabled = False
        Me.txtACVQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingBalCF.Location = New System.Drawing.Point(244, 256)
        Me.txtACVQualifyingBalCF.Name = "txtACVQualifyingBalCF"
        Me.txtACVQualifyingBalCF.ReadOnly = True
        Me.txtACVQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingBalCF.TabIndex = 33
        Me.txtACVQualifyingBalCF.Text = "0"
        Me.txtACVQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingAddition
        '
        Me.txtACVQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtACVQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingAddition.DecimalPoint = 0
        Me.txtACVQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingAddition.Location = New System.Drawing.Point(244, 126)
        Me.txtACVQualifyingAddition.Name = "txtACVQualifyingAddition"
        Me.txtACVQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingAddition.TabIndex = 13
        Me.txtACVQualifyingAddition.Text = "0"
        Me.txtACVQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingAddition
        '
        Me.txtACVNonQualifyingAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtACVNonQualifyingAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingAddition.DecimalPoint = 0
        Me.txtACVNonQualifyingAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingAddition.Location = New System.Drawing.Point(411, 126)
        Me.txtACVNonQualifyingAddition.Name = "txtACVNonQualifyingAddition"
        Me.txtACVNonQualifyingAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingAddition.TabIndex = 14
        Me.txtACVNonQualifyingAddition.Text = "0"
        Me.txtACVNonQualifyingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalAddition
        '
        Me.txtACVTotalAddition.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalAddition.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalAddition.DecimalPoint = 0
        Me.txtACVTotalAddition.Enabled = False
        Me.txtACVTotalAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalAddition.Location = New System.Drawing.Point(574, 126)
        Me.txtACVTotalAddition.Name = "txtACVTotalAddition"
        Me.txtACVTotalAddition.ReadOnly = True
        Me.txtACVTotalAddition.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalAddition.TabIndex = 15
        Me.txtACVTotalAddition.Text = "0"
        Me.txtACVTotalAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalHPInstall
        '
        Me.txtACVTotalHPInstall.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalHPInstall.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalHPInstall.DecimalPoint = 0
        Me.txtACVTotalHPInstall.Enabled = False
        Me.txtACVTotalHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalHPInstall.Location = New System.Drawing.Point(574, 152)
        Me.txtACVTotalHPInstall.Name = "txtACVTotalHPInstall"
        Me.txtACVTotalHPInstall.ReadOnly = True
        Me.txtACVTotalHPInstall.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalHPInstall.TabIndex = 19
        Me.txtACVTotalHPInstall.Text = "0"
        Me.txtACVTotalHPInstall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingTransfer
        '
        Me.txtACVQualifyingTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingTransfer.DecimalPoint = 0
        Me.txtACVQualifyingTransfer.Enabled = False
        Me.txtACVQualifyingTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingTransfer.Location = New System.Drawing.Point(244, 178)
        Me.txtACVQualifyingTransfer.Name = "txtACVQualifyingTransfer"
        Me.txtACVQualifyingTransfer.ReadOnly = True
        Me.txtACVQualifyingTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingTransfer.TabIndex = 21
        Me.txtACVQualifyingTransfer.Text = "0"
        Me.txtACVQualifyingTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingDisp
        '
        Me.txtACVQualifyingDisp.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingDisp.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingDisp.DecimalPoint = 0
        Me.txtACVQualifyingDisp.Enabled = False
        Me.txtACVQualifyingDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingDisp.Location = New System.Drawing.Point(244, 204)
        Me.txtACVQualifyingDisp.Name = "txtACVQualifyingDisp"
        Me.txtACVQualifyingDisp.ReadOnly = True
        Me.txtACVQualifyingDisp.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingDisp.TabIndex = 25
        Me.txtACVQualifyingDisp.Text = "0"
        Me.txtACVQualifyingDisp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingAdjImpair
        '
        Me.txtACVQualifyingAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingAdjImpair.DecimalPoint = 0
        Me.txtACVQualifyingAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingAdjImpair.Location = New System.Drawing.Point(244, 230)
        Me.txtACVQualifyingAdjImpair.Name = "txtACVQualifyingAdjImpair"
        Me.txtACVQualifyingAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingAdjImpair.TabIndex = 29
        Me.txtACVQualifyingAdjImpair.Text = "0"
        Me.txtACVQualifyingAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingHPInstall
        '
        Me.txtACVNonQualifyingHPInstall.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingHPInstall.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingHPInstall.DecimalPoint = 0
        Me.txtACVNonQualifyingHPInstall.Enabled = False
        Me.txtACVNonQualifyingHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingHPInstall.Location = New System.Drawing.Point(411, 152)
        Me.txtACVNonQualifyingHPInstall.Name = "txtACVNonQualifyingHPInstall"
        Me.txtACVNonQualifyingHPInstall.ReadOnly = True
        Me.txtACVNonQualifyingHPInstall.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingHPInstall.TabIndex = 18
        Me.txtACVNonQualifyingHPInstall.Text = "0"
        Me.txtACVNonQualifyingHPInstall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingBalBF
        '
        Me.txtACVQualifyingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingBalBF.DecimalPoint = 0
        Me.txtACVQualifyingBalBF.Enabled = False
        Me.txtACVQualifyingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingBalBF.Location = New System.Drawing.Point(244, 100)
        Me.txtACVQualifyingBalBF.Name = "txtACVQualifyingBalBF"
        Me.txtACVQualifyingBalBF.ReadOnly = True
        Me.txtACVQualifyingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingBalBF.TabIndex = 9
        Me.txtACVQualifyingBalBF.Text = "0"
        Me.txtACVQualifyingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalHistAdj
        '
        Me.txtACVTotalHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalHistAdj.DecimalPoint = 0
        Me.txtACVTotalHistAdj.Enabled = False
        Me.txtACVTotalHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalHistAdj.Location = New System.Drawing.Point(574, 74)
        Me.txtACVTotalHistAdj.Name = "txtACVTotalHistAdj"
        Me.txtACVTotalHistAdj.ReadOnly = True
        Me.txtACVTotalHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalHistAdj.TabIndex = 7
        Me.txtACVTotalHistAdj.Text = "0"
        Me.txtACVTotalHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingHistAdj
        '
        Me.txtACVNonQualifyingHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingHistAdj.DecimalPoint = 0
        Me.txtACVNonQualifyingHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingHistAdj.Location = New System.Drawing.Point(411, 74)
        Me.txtACVNonQualifyingHistAdj.Name = "txtACVNonQualifyingHistAdj"
        Me.txtACVNonQualifyingHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingHistAdj.TabIndex = 6
        Me.txtACVNonQualifyingHistAdj.Text = "0"
        Me.txtACVNonQualifyingHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingHistAdj
        '
        Me.txtACVQualifyingHistAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingHistAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingHistAdj.DecimalPoint = 0
        Me.txtACVQualifyingHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingHistAdj.Location = New System.Drawing.Point(244, 74)
        Me.txtACVQualifyingHistAdj.Name = "txtACVQualifyingHistAdj"
        Me.txtACVQualifyingHistAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingHistAdj.TabIndex = 5
        Me.txtACVQualifyingHistAdj.Text = "0"
        Me.txtACVQualifyingHistAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVTotalBalBF
        '
        Me.txtACVTotalBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVTotalBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVTotalBalBF.DecimalPoint = 0
        Me.txtACVTotalBalBF.Enabled = False
        Me.txtACVTotalBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVTotalBalBF.Location = New System.Drawing.Point(574, 100)
        Me.txtACVTotalBalBF.Name = "txtACVTotalBalBF"
        Me.txtACVTotalBalBF.ReadOnly = True
        Me.txtACVTotalBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVTotalBalBF.TabIndex = 11
        Me.txtACVTotalBalBF.Text = "0"
        Me.txtACVTotalBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVNonQualifyingBalBF
        '
        Me.txtACVNonQualifyingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVNonQualifyingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVNonQualifyingBalBF.DecimalPoint = 0
        Me.txtACVNonQualifyingBalBF.Enabled = False
        Me.txtACVNonQualifyingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVNonQualifyingBalBF.Location = New System.Drawing.Point(411, 100)
        Me.txtACVNonQualifyingBalBF.Name = "txtACVNonQualifyingBalBF"
        Me.txtACVNonQualifyingBalBF.ReadOnly = True
        Me.txtACVNonQualifyingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtACVNonQualifyingBalBF.TabIndex = 10
        Me.txtACVNonQualifyingBalBF.Text = "0"
        Me.txtACVNonQualifyingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtACVQualifyingHPInstall
        '
        Me.txtACVQualifyingHPInstall.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtACVQualifyingHPInstall.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtACVQualifyingHPInstall.DecimalPoint = 0
        Me.txtACVQualifyingHPInstall.Enabled = False
        Me.txtACVQualifyingHPInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtACVQualifyingHPInstall.Location = New System.Drawing.Point(244, 152)
        Me.txtACVQualifyingHPInstall.Name = "txtACVQualifyingHPInstall"
        Me.txtACVQualifyingHPInstall.ReadOnly = True
        Me.txtACVQualifyingHPInstall.Size = New System.Drawing.Size(100, 21)
        Me.txtACVQualifyingHPInstall.TabIndex = 17
        Me.txtACVQualifyingHPInstall.Text = "0"
        Me.txtACVQualifyingHPInstall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblACVTotal
        '
        Me.lblACVTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblACVTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACVTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblACVTotal.Location = New System.Drawing.Point(559, 42)
        Me.lblACVTotal.Name = "lblACVTotal"
        Me.lblACVTotal.Size = New System.Drawing.Size(130, 23)
        Me.lblACVTotal.TabIndex = 3
        Me.lblACVTotal.Text = "Total"
        Me.lblACVTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblACVNonQualifying
        '
        Me.lblACVNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblACVNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACVNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblACVNonQualifying.Location = New System.Drawing.Point(394, 42)
        Me.lblACVNonQualifying.Name = "lblACVNonQualifying"
        Me.lblACVNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblACVNonQualifying.TabIndex = 2
        Me.lblACVNonQualifying.Text = "Non Qualifying"
        Me.lblACVNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblACVQualifying
        '
        Me.lblACVQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblACVQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACVQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblACVQualifying.Location = New System.Drawing.Point(231, 42)
        Me.lblACVQualifying.Name = "lblACVQualifying"
        Me.lblACVQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblACVQualifying.TabIndex = 1
        Me.lblACVQualifying.Text = "Qualifying"
        Me.lblACVQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblACVTransfer
        '
        Me.lblACVTransfer.AutoSize = True
        Me.lblACVTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVTransfer.Location = New System.Drawing.Point(20, 181)
        Me.lblACVTransfer.Name = "lblACVTransfer"
        Me.lblACVTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblACVTransfer.TabIndex = 20
        Me.lblACVTransfer.Text = "Transfer"
        '
        'lblACVDisposal
        '
        Me.lblACVDisposal.AutoSize = True
        Me.lblACVDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVDisposal.Location = New System.Drawing.Point(20, 207)
        Me.lblACVDisposal.Name = "lblACVDisposal"
        Me.lblACVDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblACVDisposal.TabIndex = 24
        Me.lblACVDisposal.Text = "Disposal"
        '
        'lblCVSAddition
        '
        Me.lblCVSAddition.AutoSize = True
        Me.lblCVSAddition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCVSAddition.Location = New System.Drawing.Point(20, 129)
        Me.lblCVSAddition.Name = "lblCVSAddition"
        Me.lblCVSAddition.Size = New System.Drawing.Size(57, 15)
        Me.lblCVSAddition.TabIndex = 12
        Me.lblCVSAddition.Text = "Additions"
        '
        'lblACVBalBf
        '
        Me.lblACVBalBf.AutoSize = True
        Me.lblACVBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVBalBf.Location = New System.Drawing.Point(20, 103)
        Me.lblACVBalBf.Name = "lblACVBalBf"
        Me.lblACVBalBf.Size = New System.Drawing.Size(73, 15)
        Me.lblACVBalBf.TabIndex = 8
        Me.lblACVBalBf.Text = "Balance B/F"
        '
        'lblACVHPInstallment
        '
        Me.lblACVHPInstallment.AutoSize = True
        Me.lblACVHPInstallment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVHPInstallment.Location = New System.Drawing.Point(20, 155)
        Me.lblACVHPInstallment.Name = "lblACVHPInstallment"
        Me.lblACVHPInstallment.Size = New System.Drawing.Size(87, 15)
        Me.lblACVHPInstallment.TabIndex = 16
        Me.lblACVHPInstallment.Text = "HP Installment"
        '
        'lblACVAdjImpairment
        '
        Me.lblACVAdjImpairment.AutoSize = True
        Me.lblACVAdjImpairment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVAdjImpairment.Location = New System.Drawing.Point(20, 233)
        Me.lblACVAdjImpairment.Name = "lblACVAdjImpairment"
        Me.lblACVAdjImpairment.Size = New System.Drawing.Size(142, 15)
        Me.lblACVAdjImpairment.TabIndex = 28
        Me.lblACVAdjImpairment.Text = "Adjustment/(Impairment)"
        '
        'lblACVHistAdj
        '
        Me.lblACVHistAdj.AutoSize = True
        Me.lblACVHistAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblACVHistAdj.Location = New System.Drawing.Point(20, 77)
        Me.lblACVHistAdj.Name = "lblACVHistAdj"
        Me.lblACVHistAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblACVHistAdj.TabIndex = 4
        Me.lblACVHistAdj.Text = "Historical Adjustment"
        '
        'tabpAP
        '
        Me.tabpAP.Controls.Add(Me.btnQualiPercent)
        Me.tabpAP.Controls.Add(Me.lblADBalCf)
        Me.tabpAP.Controls.Add(Me.txtADTotalBalCF)
        Me.tabpAP.Controls.Add(Me.txtADTotalAdjImpair)
        Me.tabpAP.Controls.Add(Me.txtADTotalDisposal)
        Me.tabpAP.Controls.Add(Me.txtADTotalTransfer)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingBalCF)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingAdjImpair)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingDisposal)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingTransfer)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingBalCF)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingCharrgePeriod)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingCharrgePeriod)
        Me.tabpAP.Controls.Add(Me.txtADTotalCharrgePeriod)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingTransfer)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingDisposal)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingAdjImpair)
        Me.tabpAP.Controls.Add(Me.txtADQualifingBalBF)
        Me.tabpAP.Controls.Add(Me.txtADTotalHisAdj)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifyingHisAdj)
        Me.tabpAP.Controls.Add(Me.txtADQualifyingHisAdj)
        Me.tabpAP.Controls.Add(Me.txtADTotalBalBF)
        Me.tabpAP.Controls.Add(Me.txtADNonQualifingBalBF)
        Me.tabpAP.Controls.Add(Me.lblADTotal)
        Me.tabpAP.Controls.Add(Me.lblADNonQualifying)
        Me.tabpAP.Controls.Add(Me.lblADQualifying)
        Me.tabpAP.Controls.Add(Me.lblADTransfer)
        Me.tabpAP.Controls.Add(Me.lblADDisposal)
        Me.tabpAP.Controls.Add(Me.lblADChargePeriod)
        Me.tabpAP.Controls.Add(Me.lblADBalBf)
        Me.tabpAP.Controls.Add(Me.lblADAdjImpair)
        Me.tabpAP.Controls.Add(Me.lblADHisAdj)
        Me.tabpAP.Location = New System.Drawing.Point(4, 22)
        Me.tabpAP.Name = "tabpAP"
        Me.tabpAP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpAP.Size = New System.Drawing.Size(752, 299)
        Me.tabpAP.TabIndex = 1
        Me.tabpAP.Text = "Accumulated Depreciation"
        Me.tabpAP.UseVisualStyleBackColor = True
        '
        'btnQualiPercent
        '
        Me.btnQualiPercent.Image = My.Resources.Resources.sign_percentage_16
        Me.btnQualiPercent.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQualiPercent.Location = New System.Drawing.Point(23, 11)
        Me.btnQualiPercent.Name = "btnQualiPercent"
        Me.btnQualiPercent.Size = New System.Drawing.Size(173, 23)
        Me.btnQualiPercent.TabIndex = 105
        Me.btnQualiPercent.Text = "Compute Depreciation"
        Me.btnQualiPercent.UseVisualStyleBackColor = True
        '
        'lblADBalCf
        '
        Me.lblADBalCf.AutoSize = True
        Me.lblADBalCf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADBalCf.Location = New System.Drawing.Point(20, 234)
        Me.lblADBalCf.Name = "lblADBalCf"
        Me.lblADBalCf.Size = New System.Drawing.Size(73, 15)
        Me.lblADBalCf.TabIndex = 28
        Me.lblADBalCf.Text = "Balance C/F"
        '
        'txtADTotalBalCF
        '
        Me.txtADTotalBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalBalCF.DecimalPoint = 0
        Me.txtADTotalBalCF.Enabled = False
        Me.txtADTotalBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalBalCF.Location = New System.Drawing.Point(574, 230)
        Me.txtADTotalBalCF.Name = "txtADTotalBalCF"
        Me.txtADTotalBalCF.ReadOnly = True
        Me.txtADTotalBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalBalCF.TabIndex = 31
        Me.txtADTotalBalCF.Text = "0"
        Me.txtADTotalBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalAdjImpair
        '
        Me.txtADTotalAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalAdjImpair.DecimalPoint = 0
        Me.txtADTotalAdjImpair.Enabled = False
        Me.txtADTotalAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalAdjImpair.Location = New System.Drawing.Point(574, 204)
        Me.txtADTotalAdjImpair.Name = "txtADTotalAdjImpair"
        Me.txtADTotalAdjImpair.ReadOnly = True
        Me.txtADTotalAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalAdjImpair.TabIndex = 27
        Me.txtADTotalAdjImpair.Text = "0"
        Me.txtADTotalAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalDisposal
        '
        Me.txtADTotalDisposal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalDisposal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalDisposal.DecimalPoint = 0
        Me.txtADTotalDisposal.Enabled = False
        Me.txtADTotalDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalDisposal.Location = New System.Drawing.Point(574, 178)
        Me.txtADTotalDisposal.Name = "txtADTotalDisposal"
        Me.txtADTotalDisposal.ReadOnly = True
        Me.txtADTotalDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalDisposal.TabIndex = 23
        Me.txtADTotalDisposal.Text = "0"
        Me.txtADTotalDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalTransfer
        '
        Me.txtADTotalTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalTransfer.DecimalPoint = 0
        Me.txtADTotalTransfer.Enabled = False
        Me.txtADTotalTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalTransfer.Location = New System.Drawing.Point(574, 152)
        Me.txtADTotalTransfer.Name = "txtADTotalTransfer"
        Me.txtADTotalTransfer.ReadOnly = True
        Me.txtADTotalTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalTransfer.TabIndex = 20
        Me.txtADTotalTransfer.Text = "0"
        Me.txtADTotalTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingBalCF
        '
        Me.txtADNonQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingBalCF.DecimalPoint = 0
        Me.txtADNonQualifyingBalCF.Enabled = False
        Me.txtADNonQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingBalCF.Location = New System.Drawing.Point(411, 230)
        Me.txtADNonQualifyingBalCF.Name = "txtADNonQualifyingBalCF"
        Me.txtADNonQualifyingBalCF.ReadOnly = True
        Me.txtADNonQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingBalCF.TabIndex = 30
        Me.txtADNonQualifyingBalCF.Text = "0"
        Me.txtADNonQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingAdjImpair
        '
        Me.txtADNonQualifyingAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifyingAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingAdjImpair.DecimalPoint = 0
        Me.txtADNonQualifyingAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingAdjImpair.Location = New System.Drawing.Point(411, 204)
        Me.txtADNonQualifyingAdjImpair.Name = "txtADNonQualifyingAdjImpair"
        Me.txtADNonQualifyingAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingAdjImpair.TabIndex = 26
        Me.txtADNonQualifyingAdjImpair.Text = "0"
        Me.txtADNonQualifyingAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingDisposal
        '
        Me.txtADNonQualifyingDisposal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifyingDisposal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingDisposal.DecimalPoint = 0
        Me.txtADNonQualifyingDisposal.Enabled = False
        Me.txtADNonQualifyingDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingDisposal.Location = New System.Drawing.Point(411, 178)
        Me.txtADNonQualifyingDisposal.Name = "txtADNonQualifyingDisposal"
        Me.txtADNonQualifyingDisposal.ReadOnly = True
        Me.txtADNonQualifyingDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingDisposal.TabIndex = 22
        Me.txtADNonQualifyingDisposal.Text = "0"
        Me.txtADNonQualifyingDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingTransfer
        '
        Me.txtADNonQualifyingTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifyingTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingTransfer.DecimalPoint = 0
        Me.txtADNonQualifyingTransfer.Enabled = False
        Me.txtADNonQualifyingTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingTransfer.Location = New System.Drawing.Point(411, 152)
        Me.txtADNonQualifyingTransfer.Name = "txtADNonQualifyingTransfer"
        Me.txtADNonQualifyingTransfer.ReadOnly = True
        Me.txtADNonQualifyingTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingTransfer.TabIndex = 18
        Me.txtADNonQualifyingTransfer.Text = "0"
        Me.txtADNonQualifyingTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingBalCF
        '
        Me.txtADQualifyingBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifyingBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingBalCF.DecimalPoint = 0
        Me.txtADQualifyingBalCF.Enabled = False
        Me.txtADQualifyingBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingBalCF.Location = New System.Drawing.Point(244, 230)
        Me.txtADQualifyingBalCF.Name = "txtADQualifyingBalCF"
        Me.txtADQualifyingBalCF.ReadOnly = True
        Me.txtADQualifyingBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingBalCF.TabIndex = 29
        Me.txtADQualifyingBalCF.Text = "0"
        Me.txtADQualifyingBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingCharrgePeriod
        '
        Me.txtADQualifyingCharrgePeriod.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtADQualifyingCharrgePeriod.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingCharrgePeriod.DecimalPoint = 0
        Me.txtADQualifyingCharrgePeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingCharrgePeriod.Location = New System.Drawing.Point(244, 126)
        Me.txtADQualifyingCharrgePeriod.Name = "txtADQualifyingCharrgePeriod"
        Me.txtADQualifyingCharrgePeriod.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingCharrgePeriod.TabIndex = 13
        Me.txtADQualifyingCharrgePeriod.Text = "0"
        Me.txtADQualifyingCharrgePeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingCharrgePeriod
        '
        Me.txtADNonQualifyingCharrgePeriod.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtADNonQualifyingCharrgePeriod.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingCharrgePeriod.DecimalPoint = 0
        Me.txtADNonQualifyingCharrgePeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingCharrgePeriod.Location = New System.Drawing.Point(411, 126)
        Me.txtADNonQualifyingCharrgePeriod.Name = "txtADNonQualifyingCharrgePeriod"
        Me.txtADNonQualifyingCharrgePeriod.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingCharrgePeriod.TabIndex = 14
        Me.txtADNonQualifyingCharrgePeriod.Text = "0"
        Me.txtADNonQualifyingCharrgePeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalCharrgePeriod
        '
        Me.txtADTotalCharrgePeriod.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalCharrgePeriod.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalCharrgePeriod.DecimalPoint = 0
        Me.txtADTotalCharrgePeriod.Enabled = False
        Me.txtADTotalCharrgePeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalCharrgePeriod.Location = New System.Drawing.Point(574, 126)
        Me.txtADTotalCharrgePeriod.Name = "txtADTotalCharrgePeriod"
        Me.txtADTotalCharrgePeriod.ReadOnly = True
        Me.txtADTotalCharrgePeriod.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalCharrgePeriod.TabIndex = 15
        Me.txtADTotalCharrgePeriod.Text = "0"
        Me.txtADTotalCharrgePeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingTransfer
        '
        Me.txtADQualifyingTransfer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifyingTransfer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingTransfer.DecimalPoint = 0
        Me.txtADQualifyingTransfer.Enabled = False
        Me.txtADQualifyingTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingTransfer.Location = New System.Drawing.Point(244, 152)
        Me.txtADQualifyingTransfer.Name = "txtADQualifyingTransfer"
        Me.txtADQualifyingTransfer.ReadOnly = True
        Me.txtADQualifyingTransfer.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingTransfer.TabIndex = 17
        Me.txtADQualifyingTransfer.Text = "0"
        Me.txtADQualifyingTransfer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingDisposal
        '
        Me.txtADQualifyingDisposal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifyingDisposal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingDisposal.DecimalPoint = 0
        Me.txtADQualifyingDisposal.Enabled = False
        Me.txtADQualifyingDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingDisposal.Location = New System.Drawing.Point(244, 178)
        Me.txtADQualifyingDisposal.Name = "txtADQualifyingDisposal"
        Me.txtADQualifyingDisposal.ReadOnly = True
        Me.txtADQualifyingDisposal.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingDisposal.TabIndex = 21
        Me.txtADQualifyingDisposal.Text = "0"
        Me.txtADQualifyingDisposal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingAdjImpair
        '
        Me.txtADQualifyingAdjImpair.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifyingAdjImpair.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingAdjImpair.DecimalPoint = 0
        Me.txtADQualifyingAdjImpair.Enabled = False
        Me.txtADQualifyingAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingAdjImpair.Location = New System.Drawing.Point(244, 204)
        Me.txtADQualifyingAdjImpair.Name = "txtADQualifyingAdjImpair"
        Me.txtADQualifyingAdjImpair.ReadOnly = True
        Me.txtADQualifyingAdjImpair.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingAdjImpair.TabIndex = 25
        Me.txtADQualifyingAdjImpair.Text = "0"
        Me.txtADQualifyingAdjImpair.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifingBalBF
        '
        Me.txtADQualifingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifingBalBF.DecimalPoint = 0
        Me.txtADQualifingBalBF.Enabled = False
        Me.txtADQualifingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifingBalBF.Location = New System.Drawing.Point(244, 100)
        Me.txtADQualifingBalBF.Name = "txtADQualifingBalBF"
        Me.txtADQualifingBalBF.ReadOnly = True
        Me.txtADQualifingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifingBalBF.TabIndex = 9
        Me.txtADQualifingBalBF.Text = "0"
        Me.txtADQualifingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalHisAdj
        '
        Me.txtADTotalHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalHisAdj.DecimalPoint = 0
        Me.txtADTotalHisAdj.Enabled = False
        Me.txtADTotalHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalHisAdj.Location = New System.Drawing.Point(574, 74)
        Me.txtADTotalHisAdj.Name = "txtADTotalHisAdj"
        Me.txtADTotalHisAdj.ReadOnly = True
        Me.txtADTotalHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalHisAdj.TabIndex = 7
        Me.txtADTotalHisAdj.Text = "0"
        Me.txtADTotalHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifyingHisAdj
        '
        Me.txtADNonQualifyingHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifyingHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifyingHisAdj.DecimalPoint = 0
        Me.txtADNonQualifyingHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifyingHisAdj.Location = New System.Drawing.Point(411, 74)
        Me.txtADNonQualifyingHisAdj.Name = "txtADNonQualifyingHisAdj"
        Me.txtADNonQualifyingHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifyingHisAdj.TabIndex = 6
        Me.txtADNonQualifyingHisAdj.Text = "0"
        Me.txtADNonQualifyingHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADQualifyingHisAdj
        '
        Me.txtADQualifyingHisAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADQualifyingHisAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADQualifyingHisAdj.DecimalPoint = 0
        Me.txtADQualifyingHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADQualifyingHisAdj.Location = New System.Drawing.Point(244, 74)
        Me.txtADQualifyingHisAdj.Name = "txtADQualifyingHisAdj"
        Me.txtADQualifyingHisAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtADQualifyingHisAdj.TabIndex = 5
        Me.txtADQualifyingHisAdj.Text = "0"
        Me.txtADQualifyingHisAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADTotalBalBF
        '
        Me.txtADTotalBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADTotalBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADTotalBalBF.DecimalPoint = 0
        Me.txtADTotalBalBF.Enabled = False
        Me.txtADTotalBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTotalBalBF.Location = New System.Drawing.Point(574, 100)
        Me.txtADTotalBalBF.Name = "txtADTotalBalBF"
        Me.txtADTotalBalBF.ReadOnly = True
        Me.txtADTotalBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtADTotalBalBF.TabIndex = 11
        Me.txtADTotalBalBF.Text = "0"
        Me.txtADTotalBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtADNonQualifingBalBF
        '
        Me.txtADNonQualifingBalBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtADNonQualifingBalBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtADNonQualifingBalBF.DecimalPoint = 0
        Me.txtADNonQualifingBalBF.Enabled = False
        Me.txtADNonQualifingBalBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADNonQualifingBalBF.Location = New System.Drawing.Point(411, 100)
        Me.txtADNonQualifingBalBF.Name = "txtADNonQualifingBalBF"
        Me.txtADNonQualifingBalBF.ReadOnly = True
        Me.txtADNonQualifingBalBF.Size = New System.Drawing.Size(100, 21)
        Me.txtADNonQualifingBalBF.TabIndex = 10
        Me.txtADNonQualifingBalBF.Text = "0"
        Me.txtADNonQualifingBalBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblADTotal
        '
        Me.lblADTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblADTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblADTotal.Location = New System.Drawing.Point(559, 42)
        Me.lblADTotal.Name = "lblADTotal"
        Me.lblADTotal.Size = New System.Drawing.Size(130, 23)
        Me.lblADTotal.TabIndex = 3
        Me.lblADTotal.Text = "Total"
        Me.lblADTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblADNonQualifying
        '
        Me.lblADNonQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblADNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADNonQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblADNonQualifying.Location = New System.Drawing.Point(394, 42)
        Me.lblADNonQualifying.Name = "lblADNonQualifying"
        Me.lblADNonQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblADNonQualifying.TabIndex = 2
        Me.lblADNonQualifying.Text = "Non Qualifying"
        Me.lblADNonQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblADQualifying
        '
        Me.lblADQualifying.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblADQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADQualifying.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblADQualifying.Location = New System.Drawing.Point(231, 42)
        Me.lblADQualifying.Name = "lblADQualifying"
        Me.lblADQualifying.Size = New System.Drawing.Size(130, 23)
        Me.lblADQualifying.TabIndex = 1
        Me.lblADQualifying.Text = "Qualifying"
        Me.lblADQualifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblADTransfer
        '
        Me.lblADTransfer.AutoSize = True
        Me.lblADTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADTransfer.Location = New System.Drawing.Point(20, 155)
        Me.lblADTransfer.Name = "lblADTransfer"
        Me.lblADTransfer.Size = New System.Drawing.Size(52, 15)
        Me.lblADTransfer.TabIndex = 16
        Me.lblADTransfer.Text = "Transfer"
        '
        'lblADDisposal
        '
        Me.lblADDisposal.AutoSize = True
        Me.lblADDisposal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADDisposal.Location = New System.Drawing.Point(20, 181)
        Me.lblADDisposal.Name = "lblADDisposal"
        Me.lblADDisposal.Size = New System.Drawing.Size(55, 15)
        Me.lblADDisposal.TabIndex = 20
        Me.lblADDisposal.Text = "Disposal"
        '
        'lblADChargePeriod
        '
        Me.lblADChargePeriod.AutoSize = True
        Me.lblADChargePeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADChargePeriod.Location = New System.Drawing.Point(20, 129)
        Me.lblADChargePeriod.Name = "lblADChargePeriod"
        Me.lblADChargePeriod.Size = New System.Drawing.Size(122, 15)
        Me.lblADChargePeriod.TabIndex = 12
        Me.lblADChargePeriod.Text = "Charge for the period"
        '
        'lblADBalBf
        '
        Me.lblADBalBf.AutoSize = True
        Me.lblADBalBf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADBalBf.Location = New System.Drawing.Point(20, 103)
        Me.lblADBalBf.Name = "lblADBalBf"
        Me.lblADBalBf.Size = New System.Drawing.Size(73, 15)
        Me.lblADBalBf.TabIndex = 8
        Me.lblADBalBf.Text = "Balance B/F"
        '
        'lblADAdjImpair
        '
        Me.lblADAdjImpair.AutoSize = True
        Me.lblADAdjImpair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADAdjImpair.Location = New System.Drawing.Point(20, 207)
        Me.lblADAdjImpair.Name = "lblADAdjImpair"
        Me.lblADAdjImpair.Size = New System.Drawing.Size(142, 15)
        Me.lblADAdjImpair.TabIndex = 24
        Me.lblADAdjImpair.Text = "Adjustment/(Impairment)"
        '
        'lblADHisAdj
        '
        Me.lblADHisAdj.AutoSize = True
        Me.lblADHisAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblADHisAdj.Location = New System.Drawing.Point(20, 77)
        Me.lblADHisAdj.Name = "lblADHisAdj"
        Me.lblADHisAdj.Size = New System.Drawing.Size(122, 15)
        Me.lblADHisAdj.TabIndex = 4
        Me.lblADHisAdj.Text = "Historical Adjustment"
        '
        'tabpOtherInfo
        '
        Me.tabpOtherInfo.Controls.Add(Me.txtTypeFinance)
        Me.tabpOtherInfo.Controls.Add(Me.cboDepartment)
        Me.tabpOtherInfo.Controls.Add(Me.cboLocation)
        Me.tabpOtherInfo.Controls.Add(Me.cboBizSource)
        Me.tabpOtherInfo.Controls.Add(Me.lblLocation)
        Me.tabpOtherInfo.Controls.Add(Me.lblDepartment)
        Me.tabpOtherInfo.Controls.Add(Me.lblTypeFinance)
        Me.tabpOtherInfo.Controls.Add(Me.lblBizSource)
        Me.tabpOtherInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabpOtherInfo.Name = "tabpOtherInfo"
        Me.tabpOtherInfo.Size = New System.Drawing.Size(752, 299)
        Me.tabpOtherInfo.TabIndex = 3
        Me.tabpOtherInfo.Text = "Other Information"
        Me.tabpOtherInfo.UseVisualStyleBackColor = True
        '
        'txtTypeFinance
        '
        Me.txtTypeFinance.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtTypeFinance.Enabled = False
        Me.txtTypeFinance.Location = New System.Drawing.Point(128, 100)
        Me.txtTypeFinance.Name = "txtTypeFinance"
        Me.txtTypeFinance.ReadOnly = True
        Me.txtTypeFinance.Size = New System.Drawing.Size(232, 20)
        Me.txtTypeFinance.TabIndex = 8
        '
        'cboDepartment
        '
        Me.cboDepartment.AddFormDescription = Nothing
        Me.cboDepartment.AddFormName = Nothing
        Me.cboDepartment.AllowTextValidating = True
        Me.cboDepartment.assemblyName = Nothing
        Me.cboDepartment.BackColor = System.Drawing.Color.Transparent
        Me.cboDepartment.ConnectionString = Nothing
        Me.cboDepartment.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboDepartment.DecimalPoint = 0
        Me.cboDepartment.Enabled = False
        Me.cboDepartment.IncludeField = Nothing
        Me.cboDepartment.IncludeID = False
        Me.cboDepartment.Location = New System.Drawing.Point(128, 73)
        Me.cboDepartment.LookupDataBinding = Nothing
        Me.cboDepartment.MaxLength = Nothing
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.OrderBy = Nothing
        Me.cboDepartment.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboDepartment.ReturnValue = Nothing
        Me.cboDepartment.RowsPerPage = 0
        Me.cboDepartment.SetQuerry = Nothing
        Me.cboDepartment.Size = New System.Drawing.Size(232, 21)
        Me.cboDepartment.StarRankingField = Nothing
        Me.cboDepartment.TabIndex = 6
        Me.cboDepartment.WhereClause = Nothing
        '
        'cboLocation
        '
        Me.cboLocation.AddFormDescription = Nothing
        Me.cboLocation.AddFormName = Nothing
        Me.cboLocation.AllowTextValidating = True
        Me.cboLocation.assemblyName = Nothing
        Me.cboLocation.BackColor = System.Drawing.Color.Transparent
        Me.cboLocation.ConnectionString = Nothing
        Me.cboLocation.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboLocation.DecimalPoint = 0
        Me.cboLocation.Enabled = False
        Me.cboLocation.IncludeField = Nothing
        Me.cboLocation.IncludeID = False
        Me.cboLocation.Location = New System.Drawing.Point(128, 46)
        Me.cboLocation.LookupDataBinding = Nothing
        Me.cboLocation.MaxLength = Nothing
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.OrderBy = Nothing
        Me.cboLocation.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboLocation.ReturnValue = Nothing
        Me.cboLocation.RowsPerPage = 0
        Me.cboLocation.SetQuerry = Nothing
        Me.cboLocation.Size = New System.Drawing.Size(232, 21)
        Me.cboLocation.StarRankingField = Nothing
        Me.cboLocation.TabIndex = 4
        Me.cboLocation.WhereClause = Nothing
        '
        'cboBizSource
        '
        Me.cboBizSource.AddFormDescription = Nothing
        Me.cboBizSource.AddFormName = Nothing
        Me.cboBizSource.AllowTextValidating = True
        Me.cboBizSource.assemblyName = Nothing
        Me.cboBizSource.BackColor = System.Drawing.Color.Transparent
        Me.cboBizSource.ConnectionString = Nothing
        Me.cboBizSource.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboBizSource.DecimalPoint = 0
        Me.cboBizSource.Enabled = False
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(128, 19)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(232, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 2
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(20, 49)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 15)
        Me.lblLocation.TabIndex = 3
        Me.lblLocation.Text = "Location"
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepartment.Location = New System.Drawing.Point(20, 77)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(72, 15)
        Me.lblDepartment.TabIndex = 5
        Me.lblDepartment.Text = "Department"
        '
        'lblTypeFinance
        '
        Me.lblTypeFinance.AutoSize = True
        Me.lblTypeFinance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeFinance.Location = New System.Drawing.Point(20, 104)
        Me.lblTypeFinance.Name = "lblTypeFinance"
        Me.lblTypeFinance.Size = New System.Drawing.Size(103, 15)
        Me.lblTypeFinance.TabIndex = 7
        Me.lblTypeFinance.Text = "Type of Financing"
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(20, 23)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 1
        Me.lblBizSource.Text = "Business Source"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(20, 54)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(400, 54)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(20, 103)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(20, 150)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(20, 79)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(20, 126)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'cboPeriod
        '
        Me.cboPeriod.AddFormDescription = Nothing
        Me.cboPeriod.AddFormName = Nothing
        Me.cboPeriod.AllowTextValidating = True
        Me.cboPeriod.assemblyName = Nothing
        Me.cboPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriod.ConnectionString = Nothing
        Me.cboPeriod.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(513, 51)
        Me.cboPeriod.LookupDataBinding = Nothing
        Me.cboPeriod.MaxLength = Nothing
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.OrderBy = Nothing
        Me.cboPeriod.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboPeriod.ReturnValue = Nothing
        Me.cboPeriod.RowsPerPage = 0
        Me.cboPeriod.SetQuerry = Nothing
        Me.cboPeriod.Size = New System.Drawing.Size(232, 21)
        Me.cboPeriod.StarRankingField = Nothing
        Me.cboPeriod.TabIndex = 6
        Me.cboPeriod.WhereClause = Nothing
        '
        'cboAssetType
        '
        Me.cboAssetType.AddFormDescription = Nothing
        Me.cboAssetType.AddFormName = Nothing
        Me.cboAssetType.AllowTextValidating = True
        Me.cboAssetType.assemblyName = Nothing
        Me.cboAssetType.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetType.ConnectionString = Nothing
        Me.cboAssetType.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetType.DecimalPoint = 0
        Me.cboAssetType.IncludeField = Nothing
        Me.cboAssetType.IncludeID = False
        Me.cboAssetType.Location = New System.Drawing.Point(138, 75)
        Me.cboAssetType.LookupDataBinding = Nothing
        Me.cboAssetType.MaxLength = Nothing
        Me.cboAssetType.Name = "cboAssetType"
        Me.cboAssetType.OrderBy = Nothing
        Me.cboAssetType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboAssetType.ReturnValue = Nothing
        Me.cboAssetType.RowsPerPage = 0
        Me.cboAssetType.SetQuerry = Nothing
        Me.cboAssetType.Size = New System.Drawing.Size(232, 21)
        Me.cboAssetType.StarRankingField = Nothing
        Me.cboAssetType.TabIndex = 8
        Me.cboAssetType.WhereClause = Nothing
        '
        'cboMainCat
        '
        Me.cboMainCat.AddFormDescription = Nothing
        Me.cboMainCat.AddFormName = Nothing
        Me.cboMainCat.AllowTextValidating = True
        Me.cboMainCat.assemblyName = Nothing
        Me.cboMainCat.BackColor = System.Drawing.Color.Transparent
        Me.cboMainCat.ConnectionString = Nothing
        Me.cboMainCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboMainCat.DecimalPoint = 0
        Me.cboMainCat.Enabled = False
        Me.cboMainCat.IncludeField = Nothing
        Me.cboMainCat.IncludeID = False
        Me.cboMainCat.Location = New System.Drawing.Point(138, 99)
        Me.cboMainCat.LookupDataBinding = Nothing
        Me.cboMainCat.MaxLength = Nothing
        Me.cboMainCat.Name = "cboMainCat"
        Me.cboMainCat.OrderBy = Nothing
        Me.cboMainCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboMainCat.ReturnValue = Nothing
        Me.cboMainCat.RowsPerPage = 0
        Me.cboMainCat.SetQuerry = Nothing
        Me.cboMainCat.Size = New System.Drawing.Size(232, 21)
        Me.cboMainCat.StarRankingField = Nothing
        Me.cboMainCat.TabIndex = 10
        Me.cboMainCat.WhereClause = Nothing
        '
        'cboSubCat
        '
        Me.cboSubCat.AddFormDescription = Nothing
        Me.cboSubCat.AddFormName = Nothing
        Me.cboSubCat.AllowTextValidating = True
        Me.cboSubCat.assemblyName = Nothing
        Me.cboSubCat.BackColor = System.Drawing.Color.Transparent
        Me.cboSubCat.ConnectionString = Nothing
        Me.cboSubCat.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboSubCat.DecimalPoint = 0
        Me.cboSubCat.Enabled = False
        Me.cboSubCat.IncludeField = Nothing
        Me.cboSubCat.IncludeID = False
        Me.cboSubCat.Location = New System.Drawing.Point(138, 123)
        Me.cboSubCat.LookupDataBinding = Nothing
        Me.cboSubCat.MaxLength = Nothing
        Me.cboSubCat.Name = "cboSubCat"
        Me.cboSubCat.OrderBy = Nothing
        Me.cboSubCat.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboSubCat.ReturnValue = Nothing
        Me.cboSubCat.RowsPerPage = 0
        Me.cboSubCat.SetQuerry = Nothing
        Me.cboSubCat.Size = New System.Drawing.Size(232, 21)
        Me.cboSubCat.StarRankingField = Nothing
        Me.cboSubCat.TabIndex = 12
        Me.cboSubCat.WhereClause = Nothing
        '
        'cboAssetItem
        '
        Me.cboAssetItem.AddFormDescription = Nothing
        Me.cboAssetItem.AddFormName = Nothing
        Me.cboAssetItem.AllowTextValidating = True
        Me.cboAssetItem.assemblyName = Nothing
        Me.cboAssetItem.BackColor = System.Drawing.Color.Transparent
        Me.cboAssetItem.ConnectionString = Nothing
        Me.cboAssetItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboAssetItem.DecimalPoint = 0
        Me.cboAssetItem.Enabled = False
        Me.cboAssetItem.IncludeField = Nothing
        Me.cboAssetItem.IncludeID = False
        Me.cboAssetItem.Location = New System.Drawing.Point(138, 147)
        Me.cboAssetItem.LookupDataBinding = Nothing
        Me.cboAssetItem.MaxLength = Nothing
        Me.cboAssetItem.Name = "cboAssetItem"
        Me.cboAssetItem.OrderBy = Nothing
        Me.cboAssetItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboAssetItem.ReturnValue = Nothing
        Me.cboAssetItem.RowsPerPage = 0
        Me.cboAssetItem.SetQuerry = Nothing
        Me.cboAssetItem.Size = New System.Drawing.Size(232, 21)
        Me.cboAssetItem.StarRankingField = Nothing
        Me.cboAssetItem.TabIndex = 14
        Me.cboAssetItem.WhereClause = Nothing
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(403, 148)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 15
        Me.chkFilterOption.Text = "Enable direct selection of Asset Item"
        Me.chkFilterOption.UseVisualStyleBackColor = True
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(138, 52)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'Trx_AR_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 542)
        Me.Name = "Trx_AR_Entry"
        Me.Text = "Trx_AR_Entry"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.TabControlDetail.ResumeLayout(False)
        Me.tabpACV.ResumeLayout(False)
        Me.tabpACV.PerformLayout()
        Me.tabpAP.ResumeLayout(False)
        Me.tabpAP.PerformLayout()
        Me.tabpOtherInfo.ResumeLayout(False)
        Me.tabpOtherInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
