<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_ExemPioneerIn
    Inherits FinDefTax.bsForm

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
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.chkManualStatutoryIncome = New System.Windows.Forms.CheckBox
        Me.lblExemptedPioneerIncome = New System.Windows.Forms.Label
        Me.lblPercentageExemptedSign = New System.Windows.Forms.Label
        Me.txtExemptedPioneerIncome = New DrateTix.FMerge_NumberBox
        Me.txtPercentageExempted = New DrateTix.FMerge_NumberBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblStatutoryPioneerIncome = New System.Windows.Forms.Label
        Me.txtStatutoryPioneerIncome = New DrateTix.FMerge_NumberBox
        Me.lblAdjIncomeNonPioneerBiz = New System.Windows.Forms.Label
        Me.txtAdjIncomeNonPioneerBizTotal = New DrateTix.FMerge_NumberBox
        Me.lblUtilisationPioneer = New System.Windows.Forms.Label
        Me.txtUtilisationPioneerTotal = New DrateTix.FMerge_NumberBox
        Me.lblPercentageExempted = New System.Windows.Forms.Label
        Me.txtAdjustedIncome = New DrateTix.FMerge_NumberBox
        Me.lblAdjustedIncome = New System.Windows.Forms.Label
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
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
        Me.tabInfomation.Size = New System.Drawing.Size(774, 382)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(766, 356)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(766, 356)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(760, 350)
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
        Me.tlbBsForm.Size = New System.Drawing.Size(760, 25)
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(774, 382)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Exempted Pioneer Income"
        Me.dgvSummary.AddFormName = "Exempted Pioneer Income"
        Me.dgvSummary.DGVTitle = "Exempted Pioneer Income"
        Me.dgvSummary.Size = New System.Drawing.Size(760, 350)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(190, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(565, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_____________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(176, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Exempted Pioneer Income"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.chkManualStatutoryIncome)
        Me.pnlData.Controls.Add(Me.lblExemptedPioneerIncome)
        Me.pnlData.Controls.Add(Me.lblPercentageExemptedSign)
        Me.pnlData.Controls.Add(Me.txtExemptedPioneerIncome)
        Me.pnlData.Controls.Add(Me.txtPercentageExempted)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblStatutoryPioneerIncome)
        Me.pnlData.Controls.Add(Me.txtStatutoryPioneerIncome)
        Me.pnlData.Controls.Add(Me.lblAdjIncomeNonPioneerBiz)
        Me.pnlData.Controls.Add(Me.txtAdjIncomeNonPioneerBizTotal)
        Me.pnlData.Controls.Add(Me.lblUtilisationPioneer)
        Me.pnlData.Controls.Add(Me.txtUtilisationPioneerTotal)
        Me.pnlData.Controls.Add(Me.lblPercentageExempted)
        Me.pnlData.Controls.Add(Me.txtAdjustedIncome)
        Me.pnlData.Controls.Add(Me.lblAdjustedIncome)
        Me.pnlData.Location = New System.Drawing.Point(15, 143)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(718, 198)
        Me.pnlData.TabIndex = 16
        '
        'chkManualStatutoryIncome
        '
        Me.chkManualStatutoryIncome.AutoSize = True
        Me.chkManualStatutoryIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkManualStatutoryIncome.Location = New System.Drawing.Point(555, 61)
        Me.chkManualStatutoryIncome.Name = "chkManualStatutoryIncome"
        Me.chkManualStatutoryIncome.Size = New System.Drawing.Size(139, 19)
        Me.chkManualStatutoryIncome.TabIndex = 8
        Me.chkManualStatutoryIncome.Text = "Tick for manual entry"
        Me.chkManualStatutoryIncome.UseVisualStyleBackColor = True
        '
        'lblExemptedPioneerIncome
        '
        Me.lblExemptedPioneerIncome.AutoSize = True
        Me.lblExemptedPioneerIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblExemptedPioneerIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblExemptedPioneerIncome.Location = New System.Drawing.Point(30, 168)
        Me.lblExemptedPioneerIncome.Name = "lblExemptedPioneerIncome"
        Me.lblExemptedPioneerIncome.Size = New System.Drawing.Size(153, 15)
        Me.lblExemptedPioneerIncome.TabIndex = 14
        Me.lblExemptedPioneerIncome.Text = "Exempted Pioneer Income"
        '
        'lblPercentageExemptedSign
        '
        Me.lblPercentageExemptedSign.AutoSize = True
        Me.lblPercentageExemptedSign.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentageExemptedSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPercentageExemptedSign.Location = New System.Drawing.Point(555, 36)
        Me.lblPercentageExemptedSign.Name = "lblPercentageExemptedSign"
        Me.lblPercentageExemptedSign.Size = New System.Drawing.Size(18, 15)
        Me.lblPercentageExemptedSign.TabIndex = 5
        Me.lblPercentageExemptedSign.Text = "%"
        '
        'txtExemptedPioneerIncome
        '
        Me.txtExemptedPioneerIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtExemptedPioneerIncome.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtExemptedPioneerIncome.DecimalPoint = 0
        Me.txtExemptedPioneerIncome.Enabled = False
        Me.txtExemptedPioneerIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExemptedPioneerIncome.Location = New System.Drawing.Point(419, 165)
        Me.txtExemptedPioneerIncome.Name = "txtExemptedPioneerIncome"
        Me.txtExemptedPioneerIncome.ReadOnly = True
        Me.txtExemptedPioneerIncome.Size = New System.Drawing.Size(130, 21)
        Me.txtExemptedPioneerIncome.TabIndex = 15
        Me.txtExemptedPioneerIncome.Text = "0"
        Me.txtExemptedPioneerIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPercentageExempted
        '
        Me.txtPercentageExempted.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPercentageExempted.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtPercentageExempted.DecimalPoint = 2
        Me.txtPercentageExempted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentageExempted.Location = New System.Drawing.Point(419, 33)
        Me.txtPercentageExempted.Name = "txtPercentageExempted"
        Me.txtPercentageExempted.Size = New System.Drawing.Size(130, 21)
        Me.txtPercentageExempted.TabIndex = 4
        Me.txtPercentageExempted.Text = "0"
        Me.txtPercentageExempted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.Info
        Me.lblTotal.Location = New System.Drawing.Point(435, 85)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(99, 23)
        Me.lblTotal.TabIndex = 9
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatutoryPioneerIncome
        '
        Me.lblStatutoryPioneerIncome.AutoSize = True
        Me.lblStatutoryPioneerIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblStatutoryPioneerIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblStatutoryPioneerIncome.Location = New System.Drawing.Point(30, 62)
        Me.lblStatutoryPioneerIncome.Name = "lblStatutoryPioneerIncome"
        Me.lblStatutoryPioneerIncome.Size = New System.Drawing.Size(169, 15)
        Me.lblStatutoryPioneerIncome.TabIndex = 6
        Me.lblStatutoryPioneerIncome.Text = "YTD Statutory pioneer income"
        '
        'txtStatutoryPioneerIncome
        '
        Me.txtStatutoryPioneerIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtStatutoryPioneerIncome.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtStatutoryPioneerIncome.DecimalPoint = 0
        Me.txtStatutoryPioneerIncome.Enabled = False
        Me.txtStatutoryPioneerIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatutoryPioneerIncome.Location = New System.Drawing.Point(419, 59)
        Me.txtStatutoryPioneerIncome.Name = "txtStatutoryPioneerIncome"
        Me.txtStatutoryPioneerIncome.ReadOnly = True
        Me.txtStatutoryPioneerIncome.Size = New System.Drawing.Size(130, 21)
        Me.txtStatutoryPioneerIncome.TabIndex = 7
        Me.txtStatutoryPioneerIncome.Text = "0"
        Me.txtStatutoryPioneerIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjIncomeNonPioneerBiz
        '
        Me.lblAdjIncomeNonPioneerBiz.AutoSize = True
        Me.lblAdjIncomeNonPioneerBiz.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjIncomeNonPioneerBiz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAdjIncomeNonPioneerBiz.Location = New System.Drawing.Point(30, 142)
        Me.lblAdjIncomeNonPioneerBiz.Name = "lblAdjIncomeNonPioneerBiz"
        Me.lblAdjIncomeNonPioneerBiz.Size = New System.Drawing.Size(258, 15)
        Me.lblAdjIncomeNonPioneerBiz.TabIndex = 12
        Me.lblAdjIncomeNonPioneerBiz.Text = "YTD Adjusted loss from Non Pioneer Business"
        '
        'txtAdjIncomeNonPioneerBizTotal
        '
        Me.txtAdjIncomeNonPioneerBizTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtAdjIncomeNonPioneerBizTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAdjIncomeNonPioneerBizTotal.DecimalPoint = 0
        Me.txtAdjIncomeNonPioneerBizTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdjIncomeNonPioneerBizTotal.Location = New System.Drawing.Point(419, 139)
        Me.txtAdjIncomeNonPioneerBizTotal.Name = "txtAdjIncomeNonPioneerBizTotal"
        Me.txtAdjIncomeNonPioneerBizTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtAdjIncomeNonPioneerBizTotal.TabIndex = 13
        Me.txtAdjIncomeNonPioneerBizTotal.Text = "0"
        Me.txtAdjIncomeNonPioneerBizTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUtilisationPioneer
        '
        Me.lblUtilisationPioneer.AutoSize = True
        Me.lblUtilisationPioneer.BackColor = System.Drawing.Color.Transparent
        Me.lblUtilisationPioneer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblUtilisationPioneer.Location = New System.Drawing.Point(30, 115)
        Me.lblUtilisationPioneer.Name = "lblUtilisationPioneer"
        Me.lblUtilisationPioneer.Size = New System.Drawing.Size(244, 15)
        Me.lblUtilisationPioneer.TabIndex = 10
        Me.lblUtilisationPioneer.Text = "YTD Utilisation of Pioneer Business Loss b/f"
        '
        'txtUtilisationPioneerTotal
        '
        Me.txtUtilisationPioneerTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtUtilisationPioneerTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtUtilisationPioneerTotal.DecimalPoint = 0
        Me.txtUtilisationPioneerTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUtilisationPioneerTotal.Location = New System.Drawing.Point(418, 113)
        Me.txtUtilisationPioneerTotal.Name = "txtUtilisationPioneerTotal"
        Me.txtUtilisationPioneerTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtUtilisationPioneerTotal.TabIndex = 11
        Me.txtUtilisationPioneerTotal.Text = "0"
        Me.txtUtilisationPioneerTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPercentageExempted
        '
        Me.lblPercentageExempted.AutoSize = True
        Me.lblPercentageExempted.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentageExempted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPercentageExempted.Location = New System.Drawing.Point(30, 36)
        Me.lblPercentageExempted.Name = "lblPercentageExempted"
        Me.lblPercentageExempted.Size = New System.Drawing.Size(90, 15)
        Me.lblPercentageExempted.TabIndex = 3
        Me.lblPercentageExempted.Text = "% of Exempted"
        '
        'txtAdjustedIncome
        '
        Me.txtAdjustedIncome.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAdjustedIncome.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAdjustedIncome.DecimalPoint = 0
        Me.txtAdjustedIncome.Enabled = False
        Me.txtAdjustedIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdjustedIncome.Location = New System.Drawing.Point(419, 7)
        Me.txtAdjustedIncome.Name = "txtAdjustedIncome"
        Me.txtAdjustedIncome.ReadOnly = True
        Me.txtAdjustedIncome.Size = New System.Drawing.Size(130, 21)
        Me.txtAdjustedIncome.TabIndex = 2
        Me.txtAdjustedIncome.Text = "0"
        Me.txtAdjustedIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjustedIncome
        '
        Me.lblAdjustedIncome.AutoSize = True
        Me.lblAdjustedIncome.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjustedIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAdjustedIncome.Location = New System.Drawing.Point(30, 13)
        Me.lblAdjustedIncome.Name = "lblAdjustedIncome"
        Me.lblAdjustedIncome.Size = New System.Drawing.Size(98, 15)
        Me.lblAdjustedIncome.TabIndex = 1
        Me.lblAdjustedIncome.Text = "Adjusted Income"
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
        Me.cboBizSource.Location = New System.Drawing.Point(215, 111)
        Me.cboBizSource.LookupDataBinding = Nothing
        Me.cboBizSource.MaxLength = Nothing
        Me.cboBizSource.Name = "cboBizSource"
        Me.cboBizSource.OrderBy = Nothing
        Me.cboBizSource.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizSource.ReturnValue = Nothing
        Me.cboBizSource.RowsPerPage = 0
        Me.cboBizSource.SetQuerry = Nothing
        Me.cboBizSource.Size = New System.Drawing.Size(350, 21)
        Me.cboBizSource.StarRankingField = Nothing
        Me.cboBizSource.TabIndex = 15
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(45, 114)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 14
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(215, 59)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 11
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
        Me.cboPeriod.Location = New System.Drawing.Point(215, 84)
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
        Me.cboPeriod.TabIndex = 13
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(45, 87)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 12
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(45, 61)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 10
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_ExemPioneerIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 382)
        Me.Name = "Trx_AR_ExemPioneerIn"
        Me.Text = "Trx_AR_ExemPioneerIn"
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
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblStatutoryPioneerIncome As System.Windows.Forms.Label
    Friend WithEvents txtStatutoryPioneerIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAdjIncomeNonPioneerBiz As System.Windows.Forms.Label
    Friend WithEvents txtAdjIncomeNonPioneerBizTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblUtilisationPioneer As System.Windows.Forms.Label
    Friend WithEvents txtUtilisationPioneerTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPercentageExempted As System.Windows.Forms.Label
    Friend WithEvents txtAdjustedIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAdjustedIncome As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents txtPercentageExempted As DrateTix.FMerge_NumberBox
    Friend WithEvents txtExemptedPioneerIncome As DrateTix.FMerge_NumberBox
    Friend WithEvents lblExemptedPioneerIncome As System.Windows.Forms.Label
    Friend WithEvents lblPercentageExemptedSign As System.Windows.Forms.Label
    Friend WithEvents chkManualStatutoryIncome As System.Windows.Forms.CheckBox
End Class
