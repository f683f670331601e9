<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_UtilisationCA
    Inherits bsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnTransferCAListing = New VbPowerPack.ImageButton
        Me.lblTransferCA = New System.Windows.Forms.Label
        Me.txtTransferCA = New DrateTix.FMerge_NumberBox
        Me.lblBalCF = New System.Windows.Forms.Label
        Me.lblIBA = New System.Windows.Forms.Label
        Me.lblCAUtilised = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.lblCAForfeited = New System.Windows.Forms.Label
        Me.lblAA = New System.Windows.Forms.Label
        Me.lblIA = New System.Windows.Forms.Label
        Me.lblNetBalancing = New System.Windows.Forms.Label
        Me.lblCABF = New System.Windows.Forms.Label
        Me.lblHistBalanceBFAdj = New System.Windows.Forms.Label
        Me.txtNetAdjIncome = New DrateTix.FMerge_NumberBox
        Me.txtCurrentCAForfeited = New DrateTix.FMerge_NumberBox
        Me.txtCurrentCAUtilised = New DrateTix.FMerge_NumberBox
        Me.txtCurrentIBA = New DrateTix.FMerge_NumberBox
        Me.txtBFIBA = New DrateTix.FMerge_NumberBox
        Me.txtBFCAUtilised = New DrateTix.FMerge_NumberBox
        Me.txtBFCAForfeited = New DrateTix.FMerge_NumberBox
        Me.txtBalCF = New DrateTix.FMerge_NumberBox
        Me.txtTotalIBA = New DrateTix.FMerge_NumberBox
        Me.txtTotalCAUtilised = New DrateTix.FMerge_NumberBox
        Me.txtSubTotal = New DrateTix.FMerge_NumberBox
        Me.txtTotalCAForfeited = New DrateTix.FMerge_NumberBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lblBF = New System.Windows.Forms.Label
        Me.txtAA = New DrateTix.FMerge_NumberBox
        Me.txtIA = New DrateTix.FMerge_NumberBox
        Me.lblLinkCA = New System.Windows.Forms.Label
        Me.txtNetBalancing = New DrateTix.FMerge_NumberBox
        Me.lblCASummary = New System.Windows.Forms.Label
        Me.txtHistBalanceBFAdj = New DrateTix.FMerge_NumberBox
        Me.lblNetAdjIncome = New System.Windows.Forms.Label
        Me.txtCABF = New DrateTix.FMerge_NumberBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(829, 547)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 521)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 521)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblBizSource)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 515)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(815, 25)
        Me.tlbBsForm.TabIndex = 10
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 547)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Utilisation of Capital Allowance"
        Me.dgvSummary.AddFormName = "Utilisation of Capital Allowance"
        Me.dgvSummary.DGVTitle = "Utilisation of Capital Allowance"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 515)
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
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(163, 84)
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
        Me.cboBizSource.TabIndex = 8
        Me.cboBizSource.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(39, 87)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(163, 58)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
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
        Me.cboPeriod.Location = New System.Drawing.Point(558, 58)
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
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(420, 61)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(39, 61)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.DimGray
        Me.lblRuleLine.Location = New System.Drawing.Point(230, 32)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(577, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_______________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(15, 32)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(206, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Utilisation of Capital Allowance"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.btnRefresh)
        Me.pnlData.Controls.Add(Me.btnTransferCAListing)
        Me.pnlData.Controls.Add(Me.lblTransferCA)
        Me.pnlData.Controls.Add(Me.txtTransferCA)
        Me.pnlData.Controls.Add(Me.lblBalCF)
        Me.pnlData.Controls.Add(Me.lblIBA)
        Me.pnlData.Controls.Add(Me.lblCAUtilised)
        Me.pnlData.Controls.Add(Me.lblSubtotal)
        Me.pnlData.Controls.Add(Me.lblCAForfeited)
        Me.pnlData.Controls.Add(Me.lblAA)
        Me.pnlData.Controls.Add(Me.lblIA)
        Me.pnlData.Controls.Add(Me.lblNetBalancing)
        Me.pnlData.Controls.Add(Me.lblCABF)
        Me.pnlData.Controls.Add(Me.lblHistBalanceBFAdj)
        Me.pnlData.Controls.Add(Me.txtNetAdjIncome)
        Me.pnlData.Controls.Add(Me.txtCurrentCAForfeited)
        Me.pnlData.Controls.Add(Me.txtCurrentCAUtilised)
        Me.pnlData.Controls.Add(Me.txtCurrentIBA)
        Me.pnlData.Controls.Add(Me.txtBFIBA)
        Me.pnlData.Controls.Add(Me.txtBFCAUtilised)
        Me.pnlData.Controls.Add(Me.txtBFCAForfeited)
        Me.pnlData.Controls.Add(Me.txtBalCF)
        Me.pnlData.Controls.Add(Me.txtTotalIBA)
        Me.pnlData.Controls.Add(Me.txtTotalCAUtilised)
        Me.pnlData.Controls.Add(Me.txtSubTotal)
        Me.pnlData.Controls.Add(Me.txtTotalCAForfeited)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblCurrent)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.txtAA)
        Me.pnlData.Controls.Add(Me.txtIA)
        Me.pnlData.Controls.Add(Me.lblLinkCA)
        Me.pnlData.Controls.Add(Me.txtNetBalancing)
        Me.pnlData.Controls.Add(Me.lblCASummary)
        Me.pnlData.Controls.Add(Me.txtHistBalanceBFAdj)
        Me.pnlData.Controls.Add(Me.lblNetAdjIncome)
        Me.pnlData.Controls.Add(Me.txtCABF)
        Me.pnlData.Location = New System.Drawing.Point(5, 116)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(802, 389)
        Me.pnlData.TabIndex = 9
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(718, 308)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 31
        Me.btnRefresh.Text = "Insert"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnTransferCAListing
        '
        Me.btnTransferCAListing.BackColor = System.Drawing.Color.Transparent
        Me.btnTransferCAListing.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnTransferCAListing.Location = New System.Drawing.Point(717, 240)
        Me.btnTransferCAListing.Name = "btnTransferCAListing"
        Me.btnTransferCAListing.NormalImage = My.Resources.Resources.PreviewRpt
        Me.btnTransferCAListing.Size = New System.Drawing.Size(16, 16)
        Me.btnTransferCAListing.SizeMode = VbPowerPack.ImageButtonSizeMode.Scaled
        Me.btnTransferCAListing.TabIndex = 20
        Me.btnTransferCAListing.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblTransferCA
        '
        Me.lblTransferCA.AutoSize = True
        Me.lblTransferCA.BackColor = System.Drawing.Color.Transparent
        Me.lblTransferCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTransferCA.Location = New System.Drawing.Point(34, 240)
        Me.lblTransferCA.Name = "lblTransferCA"
        Me.lblTransferCA.Size = New System.Drawing.Size(237, 15)
        Me.lblTransferCA.TabIndex = 18
        Me.lblTransferCA.Text = "Transfer From/(To) Other Business Source"
        '
        'txtTransferCA
        '
        Me.txtTransferCA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTransferCA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTransferCA.DecimalPoint = 0
        Me.txtTransferCA.Enabled = False
        Me.txtTransferCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransferCA.Location = New System.Drawing.Point(611, 237)
        Me.txtTransferCA.Name = "txtTransferCA"
        Me.txtTransferCA.ReadOnly = True
        Me.txtTransferCA.Size = New System.Drawing.Size(100, 21)
        Me.txtTransferCA.TabIndex = 19
        Me.txtTransferCA.Text = "0"
        Me.txtTransferCA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalCF
        '
        Me.lblBalCF.AutoSize = True
        Me.lblBalCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalCF.Location = New System.Drawing.Point(34, 359)
        Me.lblBalCF.Name = "lblBalCF"
        Me.lblBalCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalCF.TabIndex = 36
        Me.lblBalCF.Text = "Balance C/F"
        '
        'lblIBA
        '
        Me.lblIBA.AutoSize = True
        Me.lblIBA.BackColor = System.Drawing.Color.Transparent
        Me.lblIBA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIBA.Location = New System.Drawing.Point(34, 337)
        Me.lblIBA.Name = "lblIBA"
        Me.lblIBA.Size = New System.Drawing.Size(238, 15)
        Me.lblIBA.TabIndex = 32
        Me.lblIBA.Text = "Less: IBA Utilised Offset Aggregate Income"
        '
        'lblCAUtilised
        '
        Me.lblCAUtilised.AutoSize = True
        Me.lblCAUtilised.BackColor = System.Drawing.Color.Transparent
        Me.lblCAUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAUtilised.Location = New System.Drawing.Point(34, 311)
        Me.lblCAUtilised.Name = "lblCAUtilised"
        Me.lblCAUtilised.Size = New System.Drawing.Size(180, 15)
        Me.lblCAUtilised.TabIndex = 27
        Me.lblCAUtilised.Text = "Less: Capital Allowance Utilised"
        '
        'lblSubtotal
        '
        Me.lblSubtotal.AutoSize = True
        Me.lblSubtotal.BackColor = System.Drawing.Color.Transparent
        Me.lblSubtotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubtotal.Location = New System.Drawing.Point(34, 288)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(52, 15)
        Me.lblSubtotal.TabIndex = 25
        Me.lblSubtotal.Text = "Subtotal"
        '
        'lblCAForfeited
        '
        Me.lblCAForfeited.AutoSize = True
        Me.lblCAForfeited.BackColor = System.Drawing.Color.Transparent
        Me.lblCAForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCAForfeited.Location = New System.Drawing.Point(34, 264)
        Me.lblCAForfeited.Name = "lblCAForfeited"
        Me.lblCAForfeited.Size = New System.Drawing.Size(187, 15)
        Me.lblCAForfeited.TabIndex = 21
        Me.lblCAForfeited.Text = "Less: Capital Allowance Forfeited"
        '
        'lblAA
        '
        Me.lblAA.AutoSize = True
        Me.lblAA.BackColor = System.Drawing.Color.Transparent
        Me.lblAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAA.Location = New System.Drawing.Point(34, 189)
        Me.lblAA.Name = "lblAA"
        Me.lblAA.Size = New System.Drawing.Size(104, 15)
        Me.lblAA.TabIndex = 13
        Me.lblAA.Text = "Annual Allowance"
        '
        'lblIA
        '
        Me.lblIA.AutoSize = True
        Me.lblIA.BackColor = System.Drawing.Color.Transparent
        Me.lblIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIA.Location = New System.Drawing.Point(34, 165)
        Me.lblIA.Name = "lblIA"
        Me.lblIA.Size = New System.Drawing.Size(95, 15)
        Me.lblIA.TabIndex = 11
        Me.lblIA.Text = "Initial Allowance"
        '
        'lblNetBalancing
        '
        Me.lblNetBalancing.AutoSize = True
        Me.lblNetBalancing.BackColor = System.Drawing.Color.Transparent
        Me.lblNetBalancing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNetBalancing.Location = New System.Drawing.Point(34, 112)
        Me.lblNetBalancing.Name = "lblNetBalancing"
        Me.lblNetBalancing.Size = New System.Drawing.Size(200, 15)
        Me.lblNetBalancing.TabIndex = 8
        Me.lblNetBalancing.Text = "Net Balancing Allowance/(Charges)"
        '
        'lblCABF
        '
        Me.lblCABF.AutoSize = True
        Me.lblCABF.BackColor = System.Drawing.Color.Transparent
        Me.lblCABF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCABF.Location = New System.Drawing.Point(34, 87)
        Me.lblCABF.Name = "lblCABF"
        Me.lblCABF.Size = New System.Drawing.Size(125, 15)
        Me.lblCABF.TabIndex = 6
        Me.lblCABF.Text = "Capital Allowance B/F"
        '
        'lblHistBalanceBFAdj
        '
        Me.lblHistBalanceBFAdj.AutoSize = True
        Me.lblHistBalanceBFAdj.BackColor = System.Drawing.Color.Transparent
        Me.lblHistBalanceBFAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblHistBalanceBFAdj.Location = New System.Drawing.Point(34, 62)
        Me.lblHistBalanceBFAdj.Name = "lblHistBalanceBFAdj"
        Me.lblHistBalanceBFAdj.Size = New System.Drawing.Size(186, 15)
        Me.lblHistBalanceBFAdj.TabIndex = 4
        Me.lblHistBalanceBFAdj.Text = "Historical Balance b/f Adjustment"
        '
        'txtNetAdjIncome
        '
        Me.txtNetAdjIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNetAdjIncome.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNetAdjIncome.DecimalPoint = 0
        Me.txtNetAdjIncome.Enabled = False
        Me.txtNetAdjIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetAdjIncome.Location = New System.Drawing.Point(611, 7)
        Me.txtNetAdjIncome.Name = "txtNetAdjIncome"
        Me.txtNetAdjIncome.ReadOnly = True
        Me.txtNetAdjIncome.Size = New System.Drawing.Size(100, 21)
        Me.txtNetAdjIncome.TabIndex = 2
        Me.txtNetAdjIncome.Text = "0"
        Me.txtNetAdjIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentCAForfeited
        '
        Me.txtCurrentCAForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCurrentCAForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentCAForfeited.DecimalPoint = 0
        Me.txtCurrentCAForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentCAForfeited.Location = New System.Drawing.Point(505, 261)
        Me.txtCurrentCAForfeited.Name = "txtCurrentCAForfeited"
        Me.txtCurrentCAForfeited.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrentCAForfeited.TabIndex = 23
        Me.txtCurrentCAForfeited.Text = "0"
        Me.txtCurrentCAForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentCAUtilised
        '
        Me.txtCurrentCAUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurrentCAUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentCAUtilised.DecimalPoint = 0
        Me.txtCurrentCAUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentCAUtilised.Location = New System.Drawing.Point(505, 309)
        Me.txtCurrentCAUtilised.Name = "txtCurrentCAUtilised"
        Me.txtCurrentCAUtilised.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrentCAUtilised.TabIndex = 29
        Me.txtCurrentCAUtilised.Text = "0"
        Me.txtCurrentCAUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentIBA
        '
        Me.txtCurrentIBA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurrentIBA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentIBA.DecimalPoint = 0
        Me.txtCurrentIBA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentIBA.Location = New System.Drawing.Point(505, 333)
        Me.txtCurrentIBA.Name = "txtCurrentIBA"
        Me.txtCurrentIBA.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrentIBA.TabIndex = 34
        Me.txtCurrentIBA.Text = "0"
        Me.txtCurrentIBA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFIBA
        '
        Me.txtBFIBA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFIBA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFIBA.DecimalPoint = 0
        Me.txtBFIBA.Enabled = False
        Me.txtBFIBA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFIBA.Location = New System.Drawing.Point(400, 333)
        Me.txtBFIBA.Name = "txtBFIBA"
        Me.txtBFIBA.ReadOnly = True
        Me.txtBFIBA.Size = New System.Drawing.Size(100, 21)
        Me.txtBFIBA.TabIndex = 33
        Me.txtBFIBA.Text = "0"
        Me.txtBFIBA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFCAUtilised
        '
        Me.txtBFCAUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFCAUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCAUtilised.DecimalPoint = 0
        Me.txtBFCAUtilised.Enabled = False
        Me.txtBFCAUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCAUtilised.Location = New System.Drawing.Point(400, 309)
        Me.txtBFCAUtilised.Name = "txtBFCAUtilised"
        Me.txtBFCAUtilised.ReadOnly = True
        Me.txtBFCAUtilised.Size = New System.Drawing.Size(100, 21)
        Me.txtBFCAUtilised.TabIndex = 28
        Me.txtBFCAUtilised.Text = "0"
        Me.txtBFCAUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFCAForfeited
        '
        Me.txtBFCAForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBFCAForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCAForfeited.DecimalPoint = 0
        Me.txtBFCAForfeited.Enabled = False
        Me.txtBFCAForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCAForfeited.Location = New System.Drawing.Point(400, 261)
        Me.txtBFCAForfeited.Name = "txtBFCAForfeited"
        Me.txtBFCAForfeited.ReadOnly = True
        Me.txtBFCAForfeited.Size = New System.Drawing.Size(100, 21)
        Me.txtBFCAForfeited.TabIndex = 22
        Me.txtBFCAForfeited.Text = "0"
        Me.txtBFCAForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBalCF
        '
        Me.txtBalCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBalCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalCF.DecimalPoint = 0
        Me.txtBalCF.Enabled = False
        Me.txtBalCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalCF.Location = New System.Drawing.Point(611, 357)
        Me.txtBalCF.Name = "txtBalCF"
        Me.txtBalCF.ReadOnly = True
        Me.txtBalCF.Size = New System.Drawing.Size(100, 21)
        Me.txtBalCF.TabIndex = 37
        Me.txtBalCF.Text = "0"
        Me.txtBalCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalIBA
        '
        Me.txtTotalIBA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalIBA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalIBA.DecimalPoint = 0
        Me.txtTotalIBA.Enabled = False
        Me.txtTotalIBA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalIBA.Location = New System.Drawing.Point(611, 333)
        Me.txtTotalIBA.Name = "txtTotalIBA"
        Me.txtTotalIBA.ReadOnly = True
        Me.txtTotalIBA.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalIBA.TabIndex = 35
        Me.txtTotalIBA.Text = "0"
        Me.txtTotalIBA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCAUtilised
        '
        Me.txtTotalCAUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalCAUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalCAUtilised.DecimalPoint = 0
        Me.txtTotalCAUtilised.Enabled = False
        Me.txtTotalCAUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCAUtilised.Location = New System.Drawing.Point(611, 309)
        Me.txtTotalCAUtilised.Name = "txtTotalCAUtilised"
        Me.txtTotalCAUtilised.ReadOnly = True
        Me.txtTotalCAUtilised.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalCAUtilised.TabIndex = 30
        Me.txtTotalCAUtilised.Text = "0"
        Me.txtTotalCAUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotal
        '
        Me.txtSubTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtSubTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtSubTotal.DecimalPoint = 0
        Me.txtSubTotal.Enabled = False
        Me.txtSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubTotal.Location = New System.Drawing.Point(611, 285)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtSubTotal.TabIndex = 26
        Me.txtSubTotal.Text = "0"
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCAForfeited
        '
        Me.txtTotalCAForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalCAForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalCAForfeited.DecimalPoint = 0
        Me.txtTotalCAForfeited.Enabled = False
        Me.txtTotalCAForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCAForfeited.Location = New System.Drawing.Point(611, 261)
        Me.txtTotalCAForfeited.Name = "txtTotalCAForfeited"
        Me.txtTotalCAForfeited.ReadOnly = True
        Me.txtTotalCAForfeited.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalCAForfeited.TabIndex = 24
        Me.txtTotalCAForfeited.Text = "0"
        Me.txtTotalCAForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.Info
        Me.lblTotal.Location = New System.Drawing.Point(612, 211)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(99, 23)
        Me.lblTotal.TabIndex = 17
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.Info
        Me.lblCurrent.Location = New System.Drawing.Point(507, 211)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(99, 23)
        Me.lblCurrent.TabIndex = 16
        Me.lblCurrent.Text = "Current"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBF
        '
        Me.lblBF.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBF.ForeColor = System.Drawing.SystemColors.Info
        Me.lblBF.Location = New System.Drawing.Point(401, 211)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(99, 23)
        Me.lblBF.TabIndex = 15
        Me.lblBF.Text = "B/F"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAA
        '
        Me.txtAA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtAA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAA.DecimalPoint = 0
        Me.txtAA.Enabled = False
        Me.txtAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAA.Location = New System.Drawing.Point(611, 186)
        Me.txtAA.Name = "txtAA"
        Me.txtAA.ReadOnly = True
        Me.txtAA.Size = New System.Drawing.Size(100, 21)
        Me.txtAA.TabIndex = 14
        Me.txtAA.Text = "0"
        Me.txtAA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIA
        '
        Me.txtIA.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtIA.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIA.DecimalPoint = 0
        Me.txtIA.Enabled = False
        Me.txtIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIA.Location = New System.Drawing.Point(611, 161)
        Me.txtIA.Name = "txtIA"
        Me.txtIA.ReadOnly = True
        Me.txtIA.Size = New System.Drawing.Size(100, 21)
        Me.txtIA.TabIndex = 12
        Me.txtIA.Text = "0"
        Me.txtIA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLinkCA
        '
        Me.lblLinkCA.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblLinkCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkCA.ForeColor = System.Drawing.SystemColors.Info
        Me.lblLinkCA.Location = New System.Drawing.Point(611, 134)
        Me.lblLinkCA.Name = "lblLinkCA"
        Me.lblLinkCA.Size = New System.Drawing.Size(100, 23)
        Me.lblLinkCA.TabIndex = 10
        Me.lblLinkCA.Text = "CA (Detail)"
        Me.lblLinkCA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNetBalancing
        '
        Me.txtNetBalancing.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNetBalancing.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNetBalancing.DecimalPoint = 0
        Me.txtNetBalancing.Enabled = False
        Me.txtNetBalancing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetBalancing.Location = New System.Drawing.Point(611, 109)
        Me.txtNetBalancing.Name = "txtNetBalancing"
        Me.txtNetBalancing.ReadOnly = True
        Me.txtNetBalancing.Size = New System.Drawing.Size(100, 21)
        Me.txtNetBalancing.TabIndex = 9
        Me.txtNetBalancing.Text = "0"
        Me.txtNetBalancing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCASummary
        '
        Me.lblCASummary.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCASummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCASummary.ForeColor = System.Drawing.SystemColors.Info
        Me.lblCASummary.Location = New System.Drawing.Point(612, 32)
        Me.lblCASummary.Name = "lblCASummary"
        Me.lblCASummary.Size = New System.Drawing.Size(99, 23)
        Me.lblCASummary.TabIndex = 3
        Me.lblCASummary.Text = "CA Summary"
        Me.lblCASummary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHistBalanceBFAdj
        '
        Me.txtHistBalanceBFAdj.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtHistBalanceBFAdj.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHistBalanceBFAdj.DecimalPoint = 0
        Me.txtHistBalanceBFAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistBalanceBFAdj.Location = New System.Drawing.Point(611, 59)
        Me.txtHistBalanceBFAdj.Name = "txtHistBalanceBFAdj"
        Me.txtHistBalanceBFAdj.Size = New System.Drawing.Size(100, 21)
        Me.txtHistBalanceBFAdj.TabIndex = 5
        Me.txtHistBalanceBFAdj.Text = "0"
        Me.txtHistBalanceBFAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNetAdjIncome
        '
        Me.lblNetAdjIncome.AutoSize = True
        Me.lblNetAdjIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblNetAdjIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNetAdjIncome.Location = New System.Drawing.Point(34, 11)
        Me.lblNetAdjIncome.Name = "lblNetAdjIncome"
        Me.lblNetAdjIncome.Size = New System.Drawing.Size(165, 15)
        Me.lblNetAdjIncome.TabIndex = 1
        Me.lblNetAdjIncome.Text = "Net Adjusted Income less IAA"
        '
        'txtCABF
        '
        Me.txtCABF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCABF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCABF.DecimalPoint = 0
        Me.txtCABF.Enabled = False
        Me.txtCABF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCABF.Location = New System.Drawing.Point(611, 84)
        Me.txtCABF.Name = "txtCABF"
        Me.txtCABF.ReadOnly = True
        Me.txtCABF.Size = New System.Drawing.Size(100, 21)
        Me.txtCABF.TabIndex = 7
        Me.txtCABF.Text = "0"
        Me.txtCABF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_AR_UtilisationCA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 547)
        Me.Name = "Trx_AR_UtilisationCA"
        Me.Text = "Trx_AR_UtilisationCA"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents txtHistBalanceBFAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents lblNetAdjIncome As System.Windows.Forms.Label
    Friend WithEvents txtCABF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtNetBalancing As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCASummary As System.Windows.Forms.Label
    Friend WithEvents txtAA As DrateTix.FMerge_NumberBox
    Friend WithEvents txtIA As DrateTix.FMerge_NumberBox
    Friend WithEvents lblLinkCA As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents txtNetAdjIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentCAForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentCAUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentIBA As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFIBA As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFCAUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFCAForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalIBA As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalCAUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents txtSubTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalCAForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalCF As System.Windows.Forms.Label
    Friend WithEvents lblIBA As System.Windows.Forms.Label
    Friend WithEvents lblCAUtilised As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblCAForfeited As System.Windows.Forms.Label
    Friend WithEvents lblAA As System.Windows.Forms.Label
    Friend WithEvents lblIA As System.Windows.Forms.Label
    Friend WithEvents lblNetBalancing As System.Windows.Forms.Label
    Friend WithEvents lblCABF As System.Windows.Forms.Label
    Friend WithEvents lblHistBalanceBFAdj As System.Windows.Forms.Label
    Friend WithEvents lblTransferCA As System.Windows.Forms.Label
    Friend WithEvents txtTransferCA As DrateTix.FMerge_NumberBox
    Friend WithEvents btnTransferCAListing As VbPowerPack.ImageButton
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
End Class
