<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_TemporaryDifference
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
        Me.cboItem = New DrateTix.FMerge_LookUp
        Me.lblAccCode = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.lblClosingBalance = New System.Windows.Forms.Label
        Me.txtClosingBalance = New DrateTix.FMerge_NumberBox
        Me.lblBalanceBF = New System.Windows.Forms.Label
        Me.txtBalanceBF = New DrateTix.FMerge_NumberBox
        Me.lblHistoricalAdjustment = New System.Windows.Forms.Label
        Me.txtHistoricalAdjustment = New DrateTix.FMerge_NumberBox
        Me.cboDepartment = New DrateTix.FMerge_LookUp
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.cboLocation = New DrateTix.FMerge_LookUp
        Me.lblLocation = New System.Windows.Forms.Label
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
        Me.tabInfomation.Size = New System.Drawing.Size(774, 462)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(766, 436)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(766, 436)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.cboItem)
        Me.bpnlTabPage.Controls.Add(Me.lblAccCode)
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboDepartment)
        Me.bpnlTabPage.Controls.Add(Me.lblDepartment)
        Me.bpnlTabPage.Controls.Add(Me.cboLocation)
        Me.bpnlTabPage.Controls.Add(Me.lblLocation)
        Me.bpnlTabPage.Controls.Add(Me.cboBizSource)
        Me.bpnlTabPage.Controls.Add(Me.lblBizSource)
        Me.bpnlTabPage.Controls.Add(Me.txtYear)
        Me.bpnlTabPage.Controls.Add(Me.cboPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblPeriod)
        Me.bpnlTabPage.Controls.Add(Me.lblFinancialYear)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(760, 430)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblFinancialYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboPeriod, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtYear, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboBizSource, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblLocation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboLocation, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDepartment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboDepartment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAccCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboItem, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(760, 25)
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(774, 462)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Non-Business Income"
        Me.dgvSummary.AddFormName = "Non-Business Income"
        Me.dgvSummary.DGVTitle = "Non-Business Income"
        Me.dgvSummary.Size = New System.Drawing.Size(760, 430)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.DarkGray
        Me.lblRuleLine.Location = New System.Drawing.Point(163, 36)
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
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(147, 15)
        Me.lblRule.TabIndex = 1
        '
        'cboItem
        '
        Me.cboItem.AddFormDescription = Nothing
        Me.cboItem.AddFormName = Nothing
        Me.cboItem.AllowTextValidating = True
        Me.cboItem.assemblyName = Nothing
        Me.cboItem.BackColor = System.Drawing.Color.Transparent
        Me.cboItem.ConnectionString = Nothing
        Me.cboItem.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboItem.DecimalPoint = 0
        Me.cboItem.IncludeField = Nothing
        Me.cboItem.IncludeID = False
        Me.cboItem.Location = New System.Drawing.Point(218, 110)
        Me.cboItem.LookupDataBinding = Nothing
        Me.cboItem.MaxLength = Nothing
        Me.cboItem.Name = "cboItem"
        Me.cboItem.OrderBy = Nothing
        Me.cboItem.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboItem.ReturnValue = Nothing
        Me.cboItem.RowsPerPage = 0
        Me.cboItem.SetQuerry = Nothing
        Me.cboItem.Size = New System.Drawing.Size(350, 21)
        Me.cboItem.StarRankingField = Nothing
        Me.cboItem.TabIndex = 21
        Me.cboItem.Tag = ""
        Me.cboItem.WhereClause = Nothing
        '
        'lblAccCode
        '
        Me.lblAccCode.AutoSize = True
        Me.lblAccCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAccCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAccCode.Location = New System.Drawing.Point(48, 112)
        Me.lblAccCode.Name = "lblAccCode"
        Me.lblAccCode.Size = New System.Drawing.Size(96, 15)
        Me.lblAccCode.TabIndex = 20
        Me.lblAccCode.Text = "Item Description"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblClosingBalance)
        Me.pnlData.Controls.Add(Me.txtClosingBalance)
        Me.pnlData.Controls.Add(Me.lblBalanceBF)
        Me.pnlData.Controls.Add(Me.txtBalanceBF)
        Me.pnlData.Controls.Add(Me.lblHistoricalAdjustment)
        Me.pnlData.Controls.Add(Me.txtHistoricalAdjustment)
        Me.pnlData.Location = New System.Drawing.Point(20, 213)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(686, 200)
        Me.pnlData.TabIndex = 28
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'lblClosingBalance
        '
        Me.lblClosingBalance.AutoSize = True
        Me.lblClosingBalance.BackColor = System.Drawing.Color.Transparent
        Me.lblClosingBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblClosingBalance.Location = New System.Drawing.Point(28, 122)
        Me.lblClosingBalance.Name = "lblClosingBalance"
        Me.lblClosingBalance.Size = New System.Drawing.Size(135, 15)
        Me.lblClosingBalance.TabIndex = 12
        Me.lblClosingBalance.Text = "Closing Balance Dr/(Cr)"
        '
        '
        '
        '
        '
        'txtClosingBalance
        '
        Me.txtClosingBalance.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtClosingBalance.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtClosingBalance.DecimalPoint = 0
        Me.txtClosingBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClosingBalance.Location = New System.Drawing.Point(540, 119)
        Me.txtClosingBalance.Name = "txtClosingBalance"
        Me.txtClosingBalance.Size = New System.Drawing.Size(130, 21)
        Me.txtClosingBalance.TabIndex = 13
        Me.txtClosingBalance.Text = "0"
        Me.txtClosingBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalanceBF
        '
        Me.lblBalanceBF.AutoSize = True
        Me.lblBalanceBF.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBalanceBF.Location = New System.Drawing.Point(28, 37)
        Me.lblBalanceBF.Name = "lblBalanceBF"
        Me.lblBalanceBF.Size = New System.Drawing.Size(73, 15)
        Me.lblBalanceBF.TabIndex = 3
        Me.lblBalanceBF.Text = "Balance B/F"
        '
        'txtBalanceBF
        '
        Me.txtBalanceBF.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtBalanceBF.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtBalanceBF.DecimalPoint = 0
        Me.txtBalanceBF.Enabled = False
        Me.txtBalanceBF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalanceBF.Location = New System.Drawing.Point(540, 34)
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
        Me.lblHistoricalAdjustment.Location = New System.Drawing.Point(28, 11)
        Me.lblHistoricalAdjustment.Name = "lblHistoricalAdjustment"
        Me.lblHistoricalAdjustment.Size = New System.Drawing.Size(119, 15)
        Me.lblHistoricalAdjustment.TabIndex = 1
        Me.lblHistoricalAdjustment.Text = "HistoricalAdjustment"
        '
        'txtHistoricalAdjustment
        '
        Me.txtHistoricalAdjustment.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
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
        Me.cboDepartment.IncludeField = Nothing
        Me.cboDepartment.IncludeID = False
        Me.cboDepartment.Location = New System.Drawing.Point(218, 188)
        Me.cboDepartment.LookupDataBinding = Nothing
        Me.cboDepartment.MaxLength = Nothing
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.OrderBy = Nothing
        Me.cboDepartment.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboDepartment.ReturnValue = Nothing
        Me.cboDepartment.RowsPerPage = 0
        Me.cboDepartment.SetQuerry = Nothing
        Me.cboDepartment.Size = New System.Drawing.Size(350, 21)
        Me.cboDepartment.StarRankingField = Nothing
        Me.cboDepartment.TabIndex = 27
        Me.cboDepartment.Tag = ""
        Me.cboDepartment.WhereClause = Nothing
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.BackColor = System.Drawing.Color.Transparent
        Me.lblDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepartment.Location = New System.Drawing.Point(48, 191)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(72, 15)
        Me.lblDepartment.TabIndex = 26
        Me.lblDepartment.Text = "Department"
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
        Me.cboLocation.IncludeField = Nothing
        Me.cboLocation.IncludeID = False
        Me.cboLocation.Location = New System.Drawing.Point(218, 162)
        Me.cboLocation.LookupDataBinding = Nothing
        Me.cboLocation.MaxLength = Nothing
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.OrderBy = Nothing
        Me.cboLocation.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboLocation.ReturnValue = Nothing
        Me.cboLocation.RowsPerPage = 0
        Me.cboLocation.SetQuerry = Nothing
        Me.cboLocation.Size = New System.Drawing.Size(350, 21)
        Me.cboLocation.StarRankingField = Nothing
        Me.cboLocation.TabIndex = 25
        Me.cboLocation.Tag = ""
        Me.cboLocation.WhereClause = Nothing
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(48, 165)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 15)
        Me.lblLocation.TabIndex = 24
        Me.lblLocation.Text = "Location"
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
        Me.cboBizSource.Location = New System.Drawing.Point(218, 136)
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
        Me.cboBizSource.TabIndex = 23
        Me.cboBizSource.Tag = ""
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(48, 139)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 22
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(218, 59)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 17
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
        Me.cboPeriod.Location = New System.Drawing.Point(218, 84)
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
        Me.cboPeriod.TabIndex = 19
        Me.cboPeriod.WhereClause = Nothing
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(48, 87)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 18
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(48, 61)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 16
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'Trx_AR_TemporaryDifference
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 462)
        Me.Name = "Trx_AR_TemporaryDifference"
        Me.Text = "Trx_AR_TemporaryDifference"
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
    Friend WithEvents cboItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblAccCode As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblClosingBalance As System.Windows.Forms.Label
    Friend WithEvents txtClosingBalance As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceBF As System.Windows.Forms.Label
    Friend WithEvents txtBalanceBF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblHistoricalAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtHistoricalAdjustment As DrateTix.FMerge_NumberBox
    Friend WithEvents cboDepartment As DrateTix.FMerge_LookUp
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents cboLocation As DrateTix.FMerge_LookUp
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizSource As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
End Class
