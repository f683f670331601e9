<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_PioneerLoss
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
        Me.cboBizSource = New DrateTix.FMerge_LookUp
        Me.lblBizSource = New System.Windows.Forms.Label
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.lblOffsetPioneer = New System.Windows.Forms.Label
        Me.txtOffsetPioneer = New DrateTix.FMerge_NumberBox
        Me.lblAdjustedLoss = New System.Windows.Forms.Label
        Me.txtAdjustedLoss = New DrateTix.FMerge_NumberBox
        Me.lblBalanceCF = New System.Windows.Forms.Label
        Me.txtBalanceCF = New DrateTix.FMerge_NumberBox
        Me.lblPioneerForfeited = New System.Windows.Forms.Label
        Me.txtPioneerForfeitedTotal = New DrateTix.FMerge_NumberBox
        Me.lblBalanceBF = New System.Windows.Forms.Label
        Me.txtBalanceBF = New DrateTix.FMerge_NumberBox
        Me.lblHistoricalAdjustment = New System.Windows.Forms.Label
        Me.txtHistoricalAdjustment = New DrateTix.FMerge_NumberBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lblBF = New System.Windows.Forms.Label
        Me.txtPioneerForfeited = New DrateTix.FMerge_NumberBox
        Me.txtPioneerForfeitedBF = New DrateTix.FMerge_NumberBox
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
        Me.tabInfomation.Size = New System.Drawing.Size(829, 392)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 356)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 366)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 360)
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
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 392)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Pioneer Loss Data Entry"
        Me.dgvSummary.AddFormName = "Pioneer Loss Data Entry"
        Me.dgvSummary.DGVTitle = "Pioneer Loss Data Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 350)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(180, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(625, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_______________________________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(161, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Pioneer Loss Data Entry"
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
        Me.cboBizSource.Location = New System.Drawing.Point(228, 114)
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
        Me.cboBizSource.TabIndex = 8
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(58, 117)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(228, 62)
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
        Me.cboPeriod.Location = New System.Drawing.Point(228, 87)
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
        Me.lblPeriod.Location = New System.Drawing.Point(58, 90)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(58, 64)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.txtPioneerForfeitedBF)
        Me.pnlData.Controls.Add(Me.txtPioneerForfeited)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblCurrent)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblOffsetPioneer)
        Me.pnlData.Controls.Add(Me.txtOffsetPioneer)
        Me.pnlData.Controls.Add(Me.lblAdjustedLoss)
        Me.pnlData.Controls.Add(Me.txtAdjustedLoss)
        Me.pnlData.Controls.Add(Me.lblBalanceCF)
        Me.pnlData.Controls.Add(Me.txtBalanceCF)
        Me.pnlData.Controls.Add(Me.lblPioneerForfeited)
        Me.pnlData.Controls.Add(Me.txtPioneerForfeitedTotal)
        Me.pnlData.Controls.Add(Me.lblBalanceBF)
        Me.pnlData.Controls.Add(Me.txtBalanceBF)
        Me.pnlData.Controls.Add(Me.lblHistoricalAdjustment)
        Me.pnlData.Controls.Add(Me.txtHistoricalAdjustment)
        Me.pnlData.Location = New System.Drawing.Point(28, 146)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(751, 203)
        Me.pnlData.TabIndex = 9
        '
        'lblOffsetPioneer
        '
        Me.lblOffsetPioneer.AutoSize = True
        Me.lblOffsetPioneer.BackColor = System.Drawing.Color.Transparent
        Me.lblOffsetPioneer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblOffsetPioneer.Location = New System.Drawing.Point(30, 91)
        Me.lblOffsetPioneer.Name = "lblOffsetPioneer"
        Me.lblOffsetPioneer.Size = New System.Drawing.Size(269, 15)
        Me.lblOffsetPioneer.TabIndex = 7
        Me.lblOffsetPioneer.Text = "Offset against current exempted pioneer income"
        '
        'txtOffsetPioneer
        '
        Me.txtOffsetPioneer.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtOffsetPioneer.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtOffsetPioneer.DecimalPoint = 0
        Me.txtOffsetPioneer.Enabled = False
        Me.txtOffsetPioneer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOffsetPioneer.Location = New System.Drawing.Point(613, 88)
        Me.txtOffsetPioneer.Name = "txtOffsetPioneer"
        Me.txtOffsetPioneer.ReadOnly = True
        Me.txtOffsetPioneer.Size = New System.Drawing.Size(130, 21)
        Me.txtOffsetPioneer.TabIndex = 8
        Me.txtOffsetPioneer.Text = "0"
        Me.txtOffsetPioneer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjustedLoss
        '
        Me.lblAdjustedLoss.AutoSize = True
        Me.lblAdjustedLoss.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjustedLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAdjustedLoss.Location = New System.Drawing.Point(30, 65)
        Me.lblAdjustedLoss.Name = "lblAdjustedLoss"
        Me.lblAdjustedLoss.Size = New System.Drawing.Size(83, 15)
        Me.lblAdjustedLoss.TabIndex = 5
        Me.lblAdjustedLoss.Text = "Adjusted Loss"
        '
        'txtAdjustedLoss
        '
        Me.txtAdjustedLoss.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAdjustedLoss.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAdjustedLoss.DecimalPoint = 0
        Me.txtAdjustedLoss.Enabled = False
        Me.txtAdjustedLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdjustedLoss.Location = New System.Drawing.Point(613, 61)
        Me.txtAdjustedLoss.Name = "txtAdjustedLoss"
        Me.txtAdjustedLoss.ReadOnly = True
        Me.txtAdjustedLoss.Size = New System.Drawing.Size(130, 21)
        Me.txtAdjustedLoss.TabIndex = 6
        Me.txtAdjustedLoss.Text = "0"
        Me.txtAdjustedLoss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceCF
        '
        Me.lblBalanceCF.AutoSize = True
        Me.lblBalanceCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceCF.Location = New System.Drawing.Point(30, 175)
        Me.lblBalanceCF.Name = "lblBalanceCF"
        Me.lblBalanceCF.Size = New System.Drawing.Size(67, 15)
        Me.lblBalanceCF.TabIndex = 16
        Me.lblBalanceCF.Text = "Balance c/f"
        '
        'txtBalanceCF
        '
        Me.txtBalanceCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBalanceCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceCF.DecimalPoint = 0
        Me.txtBalanceCF.Enabled = False
        Me.txtBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceCF.Location = New System.Drawing.Point(613, 171)
        Me.txtBalanceCF.Name = "txtBalanceCF"
        Me.txtBalanceCF.ReadOnly = True
        Me.txtBalanceCF.Size = New System.Drawing.Size(130, 21)
        Me.txtBalanceCF.TabIndex = 17
        Me.txtBalanceCF.Text = "0"
        Me.txtBalanceCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPioneerForfeited
        '
        Me.lblPioneerForfeited.AutoSize = True
        Me.lblPioneerForfeited.BackColor = System.Drawing.Color.Transparent
        Me.lblPioneerForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPioneerForfeited.Location = New System.Drawing.Point(30, 147)
        Me.lblPioneerForfeited.Name = "lblPioneerForfeited"
        Me.lblPioneerForfeited.Size = New System.Drawing.Size(130, 15)
        Me.lblPioneerForfeited.TabIndex = 12
        Me.lblPioneerForfeited.Text = "Pioneer Loss Forfeited"
        '
        'txtPioneerForfeitedTotal
        '
        Me.txtPioneerForfeitedTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPioneerForfeitedTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPioneerForfeitedTotal.DecimalPoint = 0
        Me.txtPioneerForfeitedTotal.Enabled = False
        Me.txtPioneerForfeitedTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPioneerForfeitedTotal.Location = New System.Drawing.Point(612, 144)
        Me.txtPioneerForfeitedTotal.Name = "txtPioneerForfeitedTotal"
        Me.txtPioneerForfeitedTotal.ReadOnly = True
        Me.txtPioneerForfeitedTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtPioneerForfeitedTotal.TabIndex = 15
        Me.txtPioneerForfeitedTotal.Text = "0"
        Me.txtPioneerForfeitedTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceBF
        '
        Me.lblBalanceBF.AutoSize = True
        Me.lblBalanceBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceBF.Location = New System.Drawing.Point(30, 37)
        Me.lblBalanceBF.Name = "lblBalanceBF"
        Me.lblBalanceBF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceBF.TabIndex = 3
        Me.lblBalanceBF.Text = "Balance B/F"
        '
        'txtBalanceBF
        '
        Me.txtBalanceBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBalanceBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceBF.DecimalPoint = 0
        Me.txtBalanceBF.Enabled = False
        Me.txtBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceBF.Location = New System.Drawing.Point(613, 34)
        Me.txtBalanceBF.Name = "txtBalanceBF"
        Me.txtBalanceBF.ReadOnly = True
        Me.txtBalanceBF.Size = New System.Drawing.Size(130, 21)
        Me.txtBalanceBF.TabIndex = 4
        Me.txtBalanceBF.Text = "0"
        Me.txtBalanceBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHistoricalAdjustment
        '
        Me.lblHistoricalAdjustment.AutoSize = True
        Me.lblHistoricalAdjustment.BackColor = System.Drawing.Color.Transparent
        Me.lblHistoricalAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblHistoricalAdjustment.Location = New System.Drawing.Point(30, 10)
        Me.lblHistoricalAdjustment.Name = "lblHistoricalAdjustment"
        Me.lblHistoricalAdjustment.Size = New System.Drawing.Size(119, 15)
        Me.lblHistoricalAdjustment.TabIndex = 1
        Me.lblHistoricalAdjustment.Text = "HistoricalAdjustment"
        '
        'txtHistoricalAdjustment
        '
        Me.txtHistoricalAdjustment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtHistoricalAdjustment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHistoricalAdjustment.DecimalPoint = 0
        Me.txtHistoricalAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricalAdjustment.Location = New System.Drawing.Point(613, 7)
        Me.txtHistoricalAdjustment.Name = "txtHistoricalAdjustment"
        Me.txtHistoricalAdjustment.Size = New System.Drawing.Size(130, 21)
        Me.txtHistoricalAdjustment.TabIndex = 2
        Me.txtHistoricalAdjustment.Text = "0"
        Me.txtHistoricalAdjustment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.Info
        Me.lblTotal.Location = New System.Drawing.Point(629, 115)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(99, 23)
        Me.lblTotal.TabIndex = 11
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.Info
        Me.lblCurrent.Location = New System.Drawing.Point(485, 115)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(99, 23)
        Me.lblCurrent.TabIndex = 10
        Me.lblCurrent.Text = "Current"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBF
        '
        Me.lblBF.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBF.ForeColor = System.Drawing.SystemColors.Info
        Me.lblBF.Location = New System.Drawing.Point(345, 115)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(99, 23)
        Me.lblBF.TabIndex = 9
        Me.lblBF.Text = "B/F"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPioneerForfeited
        '
        Me.txtPioneerForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPioneerForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPioneerForfeited.DecimalPoint = 0
        Me.txtPioneerForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPioneerForfeited.Location = New System.Drawing.Point(471, 144)
        Me.txtPioneerForfeited.Name = "txtPioneerForfeited"
        Me.txtPioneerForfeited.Size = New System.Drawing.Size(130, 21)
        Me.txtPioneerForfeited.TabIndex = 14
        Me.txtPioneerForfeited.Text = "0"
        Me.txtPioneerForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPioneerForfeitedBF
        '
        Me.txtPioneerForfeitedBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtPioneerForfeitedBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPioneerForfeitedBF.DecimalPoint = 0
        Me.txtPioneerForfeitedBF.Enabled = False
        Me.txtPioneerForfeitedBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPioneerForfeitedBF.Location = New System.Drawing.Point(330, 144)
        Me.txtPioneerForfeitedBF.Name = "txtPioneerForfeitedBF"
        Me.txtPioneerForfeitedBF.ReadOnly = True
        Me.txtPioneerForfeitedBF.Size = New System.Drawing.Size(130, 21)
        Me.txtPioneerForfeitedBF.TabIndex = 13
        Me.txtPioneerForfeitedBF.Text = "0"
        Me.txtPioneerForfeitedBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_AR_PioneerLoss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 392)
        Me.Name = "Trx_AR_PioneerLoss"
        Me.Text = "Trx_AR_PioneerLoss"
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
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblOffsetPioneer As System.Windows.Forms.Label
    Friend WithEvents txtOffsetPioneer As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAdjustedLoss As System.Windows.Forms.Label
    Friend WithEvents txtAdjustedLoss As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceCF As System.Windows.Forms.Label
    Friend WithEvents txtBalanceCF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPioneerForfeited As System.Windows.Forms.Label
    Friend WithEvents lblBalanceBF As System.Windows.Forms.Label
    Friend WithEvents txtBalanceBF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblHistoricalAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtHistoricalAdjustment As DrateTix.FMerge_NumberBox
    Friend WithEvents txtPioneerForfeitedTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents txtPioneerForfeitedBF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtPioneerForfeited As DrateTix.FMerge_NumberBox
End Class
