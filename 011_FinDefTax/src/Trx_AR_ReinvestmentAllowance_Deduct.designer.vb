<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_ReinvestmentAllowance_Deduct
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
        Me.txtRemarks = New DrateTix.FMerge_TextBox
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.txtTotal2 = New DrateTix.FMerge_NumberBox
        Me.txtBFUtilised = New DrateTix.FMerge_NumberBox
        Me.txtUtilised = New DrateTix.FMerge_NumberBox
        Me.txtTotalUtilised = New DrateTix.FMerge_NumberBox
        Me.lblUtilised = New System.Windows.Forms.Label
        Me.txtBFAmtForfeited = New DrateTix.FMerge_NumberBox
        Me.txtCurrentAmtForfeited = New DrateTix.FMerge_NumberBox
        Me.txtTotalAmtForfeited = New DrateTix.FMerge_NumberBox
        Me.lblAmtForfeited = New System.Windows.Forms.Label
        Me.lblStatutory = New System.Windows.Forms.Label
        Me.txtStatutory = New DrateTix.FMerge_NumberBox
        Me.txtBFCurrent = New DrateTix.FMerge_NumberBox
        Me.txtCurrent = New DrateTix.FMerge_NumberBox
        Me.txtCurrentTotal = New DrateTix.FMerge_NumberBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblBF = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lblBalanceCF = New System.Windows.Forms.Label
        Me.txtTotal = New DrateTix.FMerge_NumberBox
        Me.lblCurrentYear = New System.Windows.Forms.Label
        Me.txtBalanceCF = New DrateTix.FMerge_NumberBox
        Me.lblBalanceBF = New System.Windows.Forms.Label
        Me.txtBalanceBF = New DrateTix.FMerge_NumberBox
        Me.lblHistoricalAdjustment = New System.Windows.Forms.Label
        Me.txtHistoricalAdjustment = New DrateTix.FMerge_NumberBox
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
        Me.tabInfomation.Size = New System.Drawing.Size(829, 512)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(821, 486)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(821, 486)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(815, 480)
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
        Me.bpnlBsForm.Size = New System.Drawing.Size(829, 512)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Reinvestment Allowance (Recognized as Deferred Tax Assets)"
        Me.dgvSummary.AddFormName = "Reinvestment Allowance (Recognized as Deferred Tax Assets)"
        Me.dgvSummary.DGVTitle = "Reinvestment Allowance (Recognized as Deferred Tax Assets)"
        Me.dgvSummary.Size = New System.Drawing.Size(815, 480)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(420, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(379, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "______________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(404, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Reinvestment Allowance (Recognized as Deferred Tax Assets)"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.txtRemarks)
        Me.pnlData.Controls.Add(Me.lblRemarks)
        Me.pnlData.Controls.Add(Me.txtTotal2)
        Me.pnlData.Controls.Add(Me.txtBFUtilised)
        Me.pnlData.Controls.Add(Me.txtUtilised)
        Me.pnlData.Controls.Add(Me.txtTotalUtilised)
        Me.pnlData.Controls.Add(Me.lblUtilised)
        Me.pnlData.Controls.Add(Me.txtBFAmtForfeited)
        Me.pnlData.Controls.Add(Me.txtCurrentAmtForfeited)
        Me.pnlData.Controls.Add(Me.txtTotalAmtForfeited)
        Me.pnlData.Controls.Add(Me.lblAmtForfeited)
        Me.pnlData.Controls.Add(Me.lblStatutory)
        Me.pnlData.Controls.Add(Me.txtStatutory)
        Me.pnlData.Controls.Add(Me.txtBFCurrent)
        Me.pnlData.Controls.Add(Me.txtCurrent)
        Me.pnlData.Controls.Add(Me.txtCurrentTotal)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.lblBF)
        Me.pnlData.Controls.Add(Me.lblCurrent)
        Me.pnlData.Controls.Add(Me.lblBalanceCF)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.lblCurrentYear)
        Me.pnlData.Controls.Add(Me.txtBalanceCF)
        Me.pnlData.Controls.Add(Me.lblBalanceBF)
        Me.pnlData.Controls.Add(Me.txtBalanceBF)
        Me.pnlData.Controls.Add(Me.lblHistoricalAdjustment)
        Me.pnlData.Controls.Add(Me.txtHistoricalAdjustment)
        Me.pnlData.Location = New System.Drawing.Point(26, 141)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(754, 320)
        Me.pnlData.TabIndex = 9
        '
        'txtRemarks
        '
        Me.txtRemarks.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(206, 262)
        Me.txtRemarks.MaxLength = 100
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(532, 40)
        Me.txtRemarks.TabIndex = 27
        Me.txtRemarks.Tag = ""
        '
        'lblRemarks
        '
        Me.lblRemarks.AutoSize = True
        Me.lblRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(28, 262)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(54, 19)
        Me.lblRemarks.TabIndex = 26
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.UseCompatibleTextRendering = True
        '
        'txtTotal2
        '
        Me.txtTotal2.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotal2.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal2.DecimalPoint = 0
        Me.txtTotal2.Enabled = False
        Me.txtTotal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal2.Location = New System.Drawing.Point(608, 185)
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.ReadOnly = True
        Me.txtTotal2.Size = New System.Drawing.Size(130, 21)
        Me.txtTotal2.TabIndex = 19
        Me.txtTotal2.Text = "0"
        Me.txtTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFUtilised
        '
        Me.txtBFUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBFUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFUtilised.DecimalPoint = 0
        Me.txtBFUtilised.Enabled = False
        Me.txtBFUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFUtilised.Location = New System.Drawing.Point(322, 210)
        Me.txtBFUtilised.Name = "txtBFUtilised"
        Me.txtBFUtilised.ReadOnly = True
        Me.txtBFUtilised.Size = New System.Drawing.Size(130, 21)
        Me.txtBFUtilised.TabIndex = 21
        Me.txtBFUtilised.Text = "0"
        Me.txtBFUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUtilised
        '
        Me.txtUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtUtilised.DecimalPoint = 0
        Me.txtUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUtilised.Location = New System.Drawing.Point(465, 210)
        Me.txtUtilised.Name = "txtUtilised"
        Me.txtUtilised.Size = New System.Drawing.Size(130, 21)
        Me.txtUtilised.TabIndex = 22
        Me.txtUtilised.Text = "0"
        Me.txtUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalUtilised
        '
        Me.txtTotalUtilised.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotalUtilised.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalUtilised.DecimalPoint = 0
        Me.txtTotalUtilised.Enabled = False
        Me.txtTotalUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalUtilised.Location = New System.Drawing.Point(608, 210)
        Me.txtTotalUtilised.Name = "txtTotalUtilised"
        Me.txtTotalUtilised.ReadOnly = True
        Me.txtTotalUtilised.Size = New System.Drawing.Size(130, 21)
        Me.txtTotalUtilised.TabIndex = 23
        Me.txtTotalUtilised.Text = "0"
        Me.txtTotalUtilised.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUtilised
        '
        Me.lblUtilised.AutoSize = True
        Me.lblUtilised.BackColor = System.Drawing.Color.Transparent
        Me.lblUtilised.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblUtilised.Location = New System.Drawing.Point(28, 212)
        Me.lblUtilised.Name = "lblUtilised"
        Me.lblUtilised.Size = New System.Drawing.Size(281, 15)
        Me.lblUtilised.TabIndex = 20
        Me.lblUtilised.Text = "Less : RA Utilised (Offset against Statutory Income)"
        '
        'txtBFAmtForfeited
        '
        Me.txtBFAmtForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBFAmtForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFAmtForfeited.DecimalPoint = 0
        Me.txtBFAmtForfeited.Enabled = False
        Me.txtBFAmtForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFAmtForfeited.Location = New System.Drawing.Point(322, 160)
        Me.txtBFAmtForfeited.Name = "txtBFAmtForfeited"
        Me.txtBFAmtForfeited.ReadOnly = True
        Me.txtBFAmtForfeited.Size = New System.Drawing.Size(130, 21)
        Me.txtBFAmtForfeited.TabIndex = 16
        Me.txtBFAmtForfeited.Text = "0"
        Me.txtBFAmtForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrentAmtForfeited
        '
        Me.txtCurrentAmtForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurrentAmtForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrentAmtForfeited.DecimalPoint = 0
        Me.txtCurrentAmtForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentAmtForfeited.Location = New System.Drawing.Point(465, 160)
        Me.txtCurrentAmtForfeited.Name = "txtCurrentAmtForfeited"
        Me.txtCurrentAmtForfeited.Size = New System.Drawing.Size(130, 21)
        Me.txtCurrentAmtForfeited.TabIndex = 17
        Me.txtCurrentAmtForfeited.Text = "0"
        Me.txtCurrentAmtForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAmtForfeited
        '
        Me.txtTotalAmtForfeited.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotalAmtForfeited.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalAmtForfeited.DecimalPoint = 0
        Me.txtTotalAmtForfeited.Enabled = False
        Me.txtTotalAmtForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAmtForfeited.Location = New System.Drawing.Point(608, 160)
        Me.txtTotalAmtForfeited.Name = "txtTotalAmtForfeited"
        Me.txtTotalAmtForfeited.ReadOnly = True
        Me.txtTotalAmtForfeited.Size = New System.Drawing.Size(130, 21)
        Me.txtTotalAmtForfeited.TabIndex = 18
        Me.txtTotalAmtForfeited.Text = "0"
        Me.txtTotalAmtForfeited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmtForfeited
        '
        Me.lblAmtForfeited.AutoSize = True
        Me.lblAmtForfeited.BackColor = System.Drawing.Color.Transparent
        Me.lblAmtForfeited.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAmtForfeited.Location = New System.Drawing.Point(28, 163)
        Me.lblAmtForfeited.Name = "lblAmtForfeited"
        Me.lblAmtForfeited.Size = New System.Drawing.Size(135, 15)
        Me.lblAmtForfeited.TabIndex = 15
        Me.lblAmtForfeited.Text = "Less : Amount Forfeited"
        '
        'lblStatutory
        '
        Me.lblStatutory.AutoSize = True
        Me.lblStatutory.BackColor = System.Drawing.Color.Transparent
        Me.lblStatutory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblStatutory.Location = New System.Drawing.Point(28, 10)
        Me.lblStatutory.Name = "lblStatutory"
        Me.lblStatutory.Size = New System.Drawing.Size(147, 15)
        Me.lblStatutory.TabIndex = 1
        Me.lblStatutory.Text = "Statutory Income Less ITA"
        '
        'txtStatutory
        '
        Me.txtStatutory.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtStatutory.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtStatutory.DecimalPoint = 0
        Me.txtStatutory.Enabled = False
        Me.txtStatutory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatutory.Location = New System.Drawing.Point(608, 6)
        Me.txtStatutory.Name = "txtStatutory"
        Me.txtStatutory.ReadOnly = True
        Me.txtStatutory.Size = New System.Drawing.Size(130, 21)
        Me.txtStatutory.TabIndex = 2
        Me.txtStatutory.Text = "0"
        Me.txtStatutory.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBFCurrent
        '
        Me.txtBFCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBFCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBFCurrent.DecimalPoint = 0
        Me.txtBFCurrent.Enabled = False
        Me.txtBFCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBFCurrent.Location = New System.Drawing.Point(322, 135)
        Me.txtBFCurrent.Name = "txtBFCurrent"
        Me.txtBFCurrent.ReadOnly = True
        Me.txtBFCurrent.Size = New System.Drawing.Size(130, 21)
        Me.txtBFCurrent.TabIndex = 12
        Me.txtBFCurrent.Text = "0"
        Me.txtBFCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCurrent
        '
        Me.txtCurrent.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtCurrent.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtCurrent.DecimalPoint = 0
        Me.txtCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrent.Location = New System.Drawing.Point(465, 135)
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.Size = New System.Drawing.Size(130, 21)
        Me.txtCurrent.TabIndex = 13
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
        Me.txtCurrentTotal.Location = New System.Drawing.Point(608, 135)
        Me.txtCurrentTotal.Name = "txtCurrentTotal"
        Me.txtCurrentTotal.ReadOnly = True
        Me.txtCurrentTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtCurrentTotal.TabIndex = 14
        Me.txtCurrentTotal.Text = "0"
        Me.txtCurrentTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblTotal.Location = New System.Drawing.Point(608, 106)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(130, 25)
        Me.lblTotal.TabIndex = 10
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBF
        '
        Me.lblBF.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBF.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblBF.Location = New System.Drawing.Point(322, 106)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(130, 25)
        Me.lblBF.TabIndex = 8
        Me.lblBF.Text = "B/F"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblCurrent.Location = New System.Drawing.Point(465, 106)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(130, 25)
        Me.lblCurrent.TabIndex = 9
        Me.lblCurrent.Text = "Current"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBalanceCF
        '
        Me.lblBalanceCF.AutoSize = True
        Me.lblBalanceCF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceCF.Location = New System.Drawing.Point(28, 238)
        Me.lblBalanceCF.Name = "lblBalanceCF"
        Me.lblBalanceCF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceCF.TabIndex = 24
        Me.lblBalanceCF.Text = "Balance C/F"
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal.DecimalPoint = 0
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(608, 81)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtTotal.TabIndex = 7
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCurrentYear
        '
        Me.lblCurrentYear.AutoSize = True
        Me.lblCurrentYear.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCurrentYear.Location = New System.Drawing.Point(28, 139)
        Me.lblCurrentYear.Name = "lblCurrentYear"
        Me.lblCurrentYear.Size = New System.Drawing.Size(94, 15)
        Me.lblCurrentYear.TabIndex = 11
        Me.lblCurrentYear.Text = "Current Year RA"
        '
        'txtBalanceCF
        '
        Me.txtBalanceCF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBalanceCF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceCF.DecimalPoint = 0
        Me.txtBalanceCF.Enabled = False
        Me.txtBalanceCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceCF.Location = New System.Drawing.Point(608, 235)
        Me.txtBalanceCF.Name = "txtBalanceCF"
        Me.txtBalanceCF.ReadOnly = True
        Me.txtBalanceCF.Size = New System.Drawing.Size(130, 21)
        Me.txtBalanceCF.TabIndex = 25
        Me.txtBalanceCF.Text = "0"
        Me.txtBalanceCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceBF
        '
        Me.lblBalanceBF.AutoSize = True
        Me.lblBalanceBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceBF.Location = New System.Drawing.Point(28, 58)
        Me.lblBalanceBF.Name = "lblBalanceBF"
        Me.lblBalanceBF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceBF.TabIndex = 5
        Me.lblBalanceBF.Text = "Balance B/F"
        '
        'txtBalanceBF
        '
        Me.txtBalanceBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtBalanceBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceBF.DecimalPoint = 0
        Me.txtBalanceBF.Enabled = False
        Me.txtBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceBF.Location = New System.Drawing.Point(608, 56)
        Me.txtBalanceBF.Name = "txtBalanceBF"
        Me.txtBalanceBF.ReadOnly = True
        Me.txtBalanceBF.Size = New System.Drawing.Size(130, 21)
        Me.txtBalanceBF.TabIndex = 6
        Me.txtBalanceBF.Text = "0"
        Me.txtBalanceBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHistoricalAdjustment
        '
        Me.lblHistoricalAdjustment.AutoSize = True
        Me.lblHistoricalAdjustment.BackColor = System.Drawing.Color.Transparent
        Me.lblHistoricalAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblHistoricalAdjustment.Location = New System.Drawing.Point(28, 34)
        Me.lblHistoricalAdjustment.Name = "lblHistoricalAdjustment"
        Me.lblHistoricalAdjustment.Size = New System.Drawing.Size(119, 15)
        Me.lblHistoricalAdjustment.TabIndex = 3
        Me.lblHistoricalAdjustment.Text = "HistoricalAdjustment"
        '
        'txtHistoricalAdjustment
        '
        Me.txtHistoricalAdjustment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtHistoricalAdjustment.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtHistoricalAdjustment.DecimalPoint = 0
        Me.txtHistoricalAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricalAdjustment.Location = New System.Drawing.Point(608, 31)
        Me.txtHistoricalAdjustment.Name = "txtHistoricalAdjustment"
        Me.txtHistoricalAdjustment.Size = New System.Drawing.Size(130, 21)
        Me.txtHistoricalAdjustment.TabIndex = 4
        Me.txtHistoricalAdjustment.Text = "0"
        Me.txtHistoricalAdjustment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.cboBizSource.Location = New System.Drawing.Point(223, 110)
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
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(53, 113)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 7
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(223, 61)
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
        Me.cboPeriod.Location = New System.Drawing.Point(223, 85)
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
        Me.lblPeriod.Location = New System.Drawing.Point(53, 89)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(53, 64)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_ReinvestmentAllowance_Deduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 512)
        Me.Name = "Trx_AR_ReinvestmentAllowance_Deduct"
        Me.Text = "Trx_AR_ReinvestmentAllowance_Deduct"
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
    Public WithEvents txtRemarks As DrateTix.FMerge_TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents txtTotal2 As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents txtUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalUtilised As DrateTix.FMerge_NumberBox
    Friend WithEvents lblUtilised As System.Windows.Forms.Label
    Friend WithEvents txtBFAmtForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalAmtForfeited As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAmtForfeited As System.Windows.Forms.Label
    Friend WithEvents lblStatutory As System.Windows.Forms.Label
    Friend WithEvents txtStatutory As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFCurrent As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrent As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblBalanceCF As System.Windows.Forms.Label
    Friend WithEvents txtTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCurrentYear As System.Windows.Forms.Label
    Friend WithEvents txtBalanceCF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceBF As System.Windows.Forms.Label
    Friend WithEvents txtBalanceBF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblHistoricalAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtHistoricalAdjustment As DrateTix.FMerge_NumberBox
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label

End Class
