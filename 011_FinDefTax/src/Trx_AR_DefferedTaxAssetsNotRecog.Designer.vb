<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_DefferedTaxAssetsNotRecog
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
        Me.lblRuleLine = New System.Windows.Forms.Label()
        Me.lblRule = New System.Windows.Forms.Label()
        Me.cboBizSource = New DrateTix.FMerge_LookUp()
        Me.lblBizSource = New System.Windows.Forms.Label()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.lblTopTotal = New System.Windows.Forms.Label()
        Me.txtBFCurrent = New DrateTix.FMerge_NumberBox()
        Me.txtCurrent = New DrateTix.FMerge_NumberBox()
        Me.txtCurrentTotal = New DrateTix.FMerge_NumberBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblBF = New System.Windows.Forms.Label()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.lblBalanceCF = New System.Windows.Forms.Label()
        Me.txtTotal = New DrateTix.FMerge_NumberBox()
        Me.lblBottomCurrent = New System.Windows.Forms.Label()
        Me.txtBalanceCF = New DrateTix.FMerge_NumberBox()
        Me.lblBalanceBF = New System.Windows.Forms.Label()
        Me.txtBalanceBF = New DrateTix.FMerge_NumberBox()
        Me.lblHistoricalAdjustment = New System.Windows.Forms.Label()
        Me.txtHistoricalAdjustment = New DrateTix.FMerge_NumberBox()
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
        Me.tabInfomation.Size = New System.Drawing.Size(744, 412)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(736, 386)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(736, 386)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(730, 380)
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
        Me.tlbBsForm.Size = New System.Drawing.Size(730, 25)
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(744, 412)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Deferred Tax Assets Not Recognised"
        Me.dgvSummary.AddFormName = "Deferred Tax Assets Not Recognised"
        Me.dgvSummary.DGVTitle = "Deferred Tax Assets Not Recognised"
        Me.dgvSummary.Size = New System.Drawing.Size(730, 380)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(255, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(469, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_____________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(241, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Deferred Tax Assets Not Recognised"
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
        Me.cboBizSource.Location = New System.Drawing.Point(208, 111)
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
        Me.cboBizSource.TabIndex = 29
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(38, 114)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 28
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(208, 62)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 25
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
        Me.cboPeriod.Location = New System.Drawing.Point(208, 86)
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
        Me.cboPeriod.TabIndex = 27
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(38, 90)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 26
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(38, 65)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 24
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblTopTotal)
        Me.pnlData.Controls.Add(Me.txtBFCurrent)
        Me.pnlData.Controls.Add(Me.txtCurrent)
        Me.pnlData.Controls.Add(Me.txtCurrentTotal)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblCurrent)
        Me.pnlData.Controls.Add(Me.lblBalanceCF)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.lblBottomCurrent)
        Me.pnlData.Controls.Add(Me.txtBalanceCF)
        Me.pnlData.Controls.Add(Me.lblBalanceBF)
        Me.pnlData.Controls.Add(Me.txtBalanceBF)
        Me.pnlData.Controls.Add(Me.lblHistoricalAdjustment)
        Me.pnlData.Controls.Add(Me.txtHistoricalAdjustment)
        Me.pnlData.Location = New System.Drawing.Point(11, 143)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(686, 189)
        Me.pnlData.TabIndex = 30
        '
        'lblTopTotal
        '
        Me.lblTopTotal.AutoSize = True
        Me.lblTopTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTopTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTopTotal.Location = New System.Drawing.Point(28, 62)
        Me.lblTopTotal.Name = "lblTopTotal"
        Me.lblTopTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTopTotal.TabIndex = 5
        Me.lblTopTotal.Text = "Total"
        '
        'txtBFCurrent
        '
        Me.txtBFCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBFCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCurrent.DecimalPoint = 0
        Me.txtBFCurrent.Enabled = False
        Me.txtBFCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCurrent.Location = New System.Drawing.Point(254, 115)
        Me.txtBFCurrent.Name = "txtBFCurrent"
        Me.txtBFCurrent.ReadOnly = True
        Me.txtBFCurrent.Size = New System.Drawing.Size(130, 21)
        Me.txtBFCurrent.TabIndex = 11
        Me.txtBFCurrent.Text = "0"
        Me.txtBFCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrent
        '
        Me.txtCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrent.DecimalPoint = 0
        Me.txtCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrent.Location = New System.Drawing.Point(397, 115)
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.Size = New System.Drawing.Size(130, 21)
        Me.txtCurrent.TabIndex = 12
        Me.txtCurrent.Text = "0"
        Me.txtCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentTotal
        '
        Me.txtCurrentTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtCurrentTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentTotal.DecimalPoint = 0
        Me.txtCurrentTotal.Enabled = False
        Me.txtCurrentTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentTotal.Location = New System.Drawing.Point(540, 115)
        Me.txtCurrentTotal.Name = "txtCurrentTotal"
        Me.txtCurrentTotal.ReadOnly = True
        Me.txtCurrentTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtCurrentTotal.TabIndex = 13
        Me.txtCurrentTotal.Text = "0"
        Me.txtCurrentTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblTotal.Location = New System.Drawing.Point(540, 85)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(130, 25)
        Me.lblTotal.TabIndex = 9
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBF
        '
        Me.lblBF.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBF.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblBF.Location = New System.Drawing.Point(254, 85)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(130, 25)
        Me.lblBF.TabIndex = 7
        Me.lblBF.Text = "B/F"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblCurrent.Location = New System.Drawing.Point(397, 85)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(130, 25)
        Me.lblCurrent.TabIndex = 8
        Me.lblCurrent.Text = "Current"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceCF
        '
        Me.lblBalanceCF.AutoSize = True
        Me.lblBalanceCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceCF.Location = New System.Drawing.Point(28, 144)
        Me.lblBalanceCF.Name = "lblBalanceCF"
        Me.lblBalanceCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceCF.TabIndex = 14
        Me.lblBalanceCF.Text = "Balance C/F"
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal.DecimalPoint = 0
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(540, 59)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtTotal.TabIndex = 6
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBottomCurrent
        '
        Me.lblBottomCurrent.AutoSize = True
        Me.lblBottomCurrent.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBottomCurrent.Location = New System.Drawing.Point(28, 119)
        Me.lblBottomCurrent.Name = "lblBottomCurrent"
        Me.lblBottomCurrent.Size = New System.Drawing.Size(47, 15)
        Me.lblBottomCurrent.TabIndex = 10
        Me.lblBottomCurrent.Text = "Current"
        '
        'txtBalanceCF
        '
        Me.txtBalanceCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBalanceCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceCF.DecimalPoint = 0
        Me.txtBalanceCF.Enabled = False
        Me.txtBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceCF.Location = New System.Drawing.Point(540, 141)
        Me.txtBalanceCF.Name = "txtBalanceCF"
        Me.txtBalanceCF.ReadOnly = True
        Me.txtBalanceCF.Size = New System.Drawing.Size(130, 21)
        Me.txtBalanceCF.TabIndex = 15
        Me.txtBalanceCF.Text = "0"
        Me.txtBalanceCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceBF
        '
        Me.lblBalanceBF.AutoSize = True
        Me.lblBalanceBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceBF.Location = New System.Drawing.Point(28, 36)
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
        Me.txtBalanceBF.Location = New System.Drawing.Point(540, 33)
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
        Me.lblHistoricalAdjustment.Location = New System.Drawing.Point(28, 10)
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
        Me.txtHistoricalAdjustment.Location = New System.Drawing.Point(540, 7)
        Me.txtHistoricalAdjustment.Name = "txtHistoricalAdjustment"
        Me.txtHistoricalAdjustment.Size = New System.Drawing.Size(130, 21)
        Me.txtHistoricalAdjustment.TabIndex = 2
        Me.txtHistoricalAdjustment.Text = "0"
        Me.txtHistoricalAdjustment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Trx_AR_DefferedTaxAssetsNotRecog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 412)
        Me.Name = "Trx_AR_DefferedTaxAssetsNotRecog"
        Me.Text = "Trx_AR_DefferedTaxAssetsNotRecog"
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
    Friend WithEvents txtBFCurrent As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrent As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblBalanceCF As System.Windows.Forms.Label
    Friend WithEvents txtTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBalanceCF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceBF As System.Windows.Forms.Label
    Friend WithEvents txtBalanceBF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblHistoricalAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtHistoricalAdjustment As DrateTix.FMerge_NumberBox
    Friend WithEvents lblTopTotal As System.Windows.Forms.Label
    Friend WithEvents lblBottomCurrent As System.Windows.Forms.Label
End Class
