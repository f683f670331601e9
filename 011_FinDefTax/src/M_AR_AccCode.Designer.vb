<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_AccCode
    Inherits bsForm

    'Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents pnlOffSet As System.Windows.Forms.Panel
    Friend WithEvents txtCode As DrateTix.FMerge_TextBox
    Friend WithEvents cboType As DrateTix.FMerge_LookUp
    Friend WithEvents lblTypeSign As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblCodeSign As System.Windows.Forms.Label
    Friend WithEvents lblDescSign As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DrateTix.FMerge_TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents chkOffSet As System.Windows.Forms.CheckBox
    Friend WithEvents cboBizIncome As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizIncome As System.Windows.Forms.Label
    Friend WithEvents chkDeductAggregateIncome As System.Windows.Forms.CheckBox
    Friend WithEvents txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox
    Friend WithEvents chkUsePercentage As System.Windows.Forms.CheckBox
    Friend WithEvents chkPartialAllowable As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblRuleLine = New System.Windows.Forms.Label
        Me.lblRule = New System.Windows.Forms.Label
        Me.txtCode = New DrateTix.FMerge_TextBox
        Me.cboType = New DrateTix.FMerge_LookUp
        Me.lblTypeSign = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblCodeSign = New System.Windows.Forms.Label
        Me.lblDescSign = New System.Windows.Forms.Label
        Me.txtDescription = New DrateTix.FMerge_TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.pnlOffSet = New System.Windows.Forms.Panel
        Me.chkPartialAllowable = New System.Windows.Forms.CheckBox
        Me.txtNonDeductExpPercentageOffset = New DrateTix.FMerge_NumberBox
        Me.chkUsePercentage = New System.Windows.Forms.CheckBox
        Me.chkDeductAggregateIncome = New System.Windows.Forms.CheckBox
        Me.cboBizIncome = New DrateTix.FMerge_LookUp
        Me.lblBizIncome = New System.Windows.Forms.Label
        Me.chkOffSet = New System.Windows.Forms.CheckBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.pnlOffSet.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(684, 362)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(676, 336)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(676, 336)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlOffSet)
        Me.bpnlTabPage.Controls.Add(Me.txtCode)
        Me.bpnlTabPage.Controls.Add(Me.cboType)
        Me.bpnlTabPage.Controls.Add(Me.lblTypeSign)
        Me.bpnlTabPage.Controls.Add(Me.lblType)
        Me.bpnlTabPage.Controls.Add(Me.lblCodeSign)
        Me.bpnlTabPage.Controls.Add(Me.lblDescSign)
        Me.bpnlTabPage.Controls.Add(Me.txtDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblCode)
        Me.bpnlTabPage.Controls.Add(Me.lblRuleLine)
        Me.bpnlTabPage.Controls.Add(Me.lblRule)
        Me.bpnlTabPage.Size = New System.Drawing.Size(670, 330)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescSign, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCodeSign, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblTypeSign, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboType, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlOffSet, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(670, 25)
        Me.tlbBsForm.TabIndex = 13
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(684, 362)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Income && Expenditure Account Code"
        Me.dgvSummary.AddFormName = "Income && Expenditure Account Code"
        Me.dgvSummary.DGVTitle = "Income && Expenditure Account Code"
        Me.dgvSummary.Size = New System.Drawing.Size(670, 330)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(147, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(493, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "_________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(135, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Account Code Setup"
        '
        'txtCode
        '
        Me.txtCode.BackColor = System.Drawing.Color.LightYellow
        Me.txtCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Location = New System.Drawing.Point(195, 62)
        Me.txtCode.MaxLength = 20
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(370, 21)
        Me.txtCode.TabIndex = 5
        Me.txtCode.Tag = ""
        '
        'cboType
        '
        Me.cboType.AddFormDescription = ""
        Me.cboType.AddFormName = ""
        Me.cboType.AllowTextValidating = True
        Me.cboType.assemblyName = ""
        Me.cboType.BackColor = System.Drawing.Color.Transparent
        Me.cboType.ConnectionString = Nothing
        Me.cboType.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboType.DecimalPoint = 0
        Me.cboType.IncludeField = Nothing
        Me.cboType.IncludeID = False
        Me.cboType.Location = New System.Drawing.Point(195, 122)
        Me.cboType.LookupDataBinding = Nothing
        Me.cboType.MaxLength = Nothing
        Me.cboType.Name = "cboType"
        Me.cboType.OrderBy = Nothing
        Me.cboType.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboType.ReturnValue = Nothing
        Me.cboType.RowsPerPage = 0
        Me.cboType.SetQuerry = Nothing
        Me.cboType.Size = New System.Drawing.Size(370, 21)
        Me.cboType.StarRankingField = Nothing
        Me.cboType.TabIndex = 11
        Me.cboType.Tag = ""
        Me.cboType.WhereClause = Nothing
        '
        'lblTypeSign
        '
        Me.lblTypeSign.AutoSize = True
        Me.lblTypeSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeSign.ForeColor = System.Drawing.Color.Red
        Me.lblTypeSign.Location = New System.Drawing.Point(43, 125)
        Me.lblTypeSign.Name = "lblTypeSign"
        Me.lblTypeSign.Size = New System.Drawing.Size(12, 13)
        Me.lblTypeSign.TabIndex = 9
        Me.lblTypeSign.Text = "*"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblType.Location = New System.Drawing.Point(61, 125)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(84, 15)
        Me.lblType.TabIndex = 10
        Me.lblType.Text = "Category Type"
        '
        'lblCodeSign
        '
        Me.lblCodeSign.AutoSize = True
        Me.lblCodeSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCodeSign.ForeColor = System.Drawing.Color.Red
        Me.lblCodeSign.Location = New System.Drawing.Point(43, 68)
        Me.lblCodeSign.Name = "lblCodeSign"
        Me.lblCodeSign.Size = New System.Drawing.Size(12, 13)
        Me.lblCodeSign.TabIndex = 3
        Me.lblCodeSign.Text = "*"
        '
        'lblDescSign
        '
        Me.lblDescSign.AutoSize = True
        Me.lblDescSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDescSign.ForeColor = System.Drawing.Color.Red
        Me.lblDescSign.Location = New System.Drawing.Point(43, 94)
        Me.lblDescSign.Name = "lblDescSign"
        Me.lblDescSign.Size = New System.Drawing.Size(12, 13)
        Me.lblDescSign.TabIndex = 6
        Me.lblDescSign.Text = "*"
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.LightYellow
        Me.txtDescription.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDescription.Location = New System.Drawing.Point(195, 92)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(370, 20)
        Me.txtDescription.TabIndex = 8
        Me.txtDescription.Tag = ""
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(61, 93)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(69, 15)
        Me.lblDescription.TabIndex = 7
        Me.lblDescription.Text = "Description"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCode.Location = New System.Drawing.Point(61, 65)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(36, 15)
        Me.lblCode.TabIndex = 4
        Me.lblCode.Text = "Code"
        '
        'pnlOffSet
        '
        Me.pnlOffSet.Controls.Add(Me.chkPartialAllowable)
        Me.pnlOffSet.Controls.Add(Me.txtNonDeductExpPercentageOffset)
        Me.pnlOffSet.Controls.Add(Me.chkUsePercentage)
        Me.pnlOffSet.Controls.Add(Me.chkDeductAggregateIncome)
        Me.pnlOffSet.Controls.Add(Me.cboBizIncome)
        Me.pnlOffSet.Controls.Add(Me.lblBizIncome)
        Me.pnlOffSet.Controls.Add(Me.chkOffSet)
        Me.pnlOffSet.Location = New System.Drawing.Point(23, 149)
        Me.pnlOffSet.Name = "pnlOffSet"
        Me.pnlOffSet.Size = New System.Drawing.Size(617, 158)
        Me.pnlOffSet.TabIndex = 12
        '
        'chkPartialAllowable
        '
        Me.chkPartialAllowable.AutoSize = True
        Me.chkPartialAllowable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPartialAllowable.Location = New System.Drawing.Point(41, 9)
        Me.chkPartialAllowable.Name = "chkPartialAllowable"
        Me.chkPartialAllowable.Size = New System.Drawing.Size(117, 19)
        Me.chkPartialAllowable.TabIndex = 1
        Me.chkPartialAllowable.Text = "Partial Allowable"
        Me.chkPartialAllowable.UseVisualStyleBackColor = True
        '
        'txtNonDeductExpPercentageOffset
        '
        Me.txtNonDeductExpPercentageOffset.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtNonDeductExpPercentageOffset.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtNonDeductExpPercentageOffset.DecimalPoint = 2
        Me.txtNonDeductExpPercentageOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonDeductExpPercentageOffset.Location = New System.Drawing.Point(172, 108)
        Me.txtNonDeductExpPercentageOffset.Name = "txtNonDeductExpPercentageOffset"
        Me.txtNonDeductExpPercentageOffset.Size = New System.Drawing.Size(110, 21)
        Me.txtNonDeductExpPercentageOffset.TabIndex = 7
        Me.txtNonDeductExpPercentageOffset.Text = "0"
        Me.txtNonDeductExpPercentageOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkUsePercentage
        '
        Me.chkUsePercentage.AutoSize = True
        Me.chkUsePercentage.Location = New System.Drawing.Point(41, 112)
        Me.chkUsePercentage.Name = "chkUsePercentage"
        Me.chkUsePercentage.Size = New System.Drawing.Size(120, 17)
        Me.chkUsePercentage.TabIndex = 6
        Me.chkUsePercentage.Text = "Use Percentage (%)"
        Me.chkUsePercentage.UseVisualStyleBackColor = True
        '
        'chkDeductAggregateIncome
        '
        Me.chkDeductAggregateIncome.AutoSize = True
        Me.chkDeductAggregateIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeductAggregateIncome.Location = New System.Drawing.Point(41, 34)
        Me.chkDeductAggregateIncome.Name = "chkDeductAggregateIncome"
        Me.chkDeductAggregateIncome.Size = New System.Drawing.Size(196, 19)
        Me.chkDeductAggregateIncome.TabIndex = 2
        Me.chkDeductAggregateIncome.Text = "Deduct from Aggregate Income"
        Me.chkDeductAggregateIncome.UseVisualStyleBackColor = True
        '
        'cboBizIncome
        '
        Me.cboBizIncome.AddFormDescription = ""
        Me.cboBizIncome.AddFormName = ""
        Me.cboBizIncome.AllowTextValidating = True
        Me.cboBizIncome.assemblyName = ""
        Me.cboBizIncome.BackColor = System.Drawing.Color.Transparent
        Me.cboBizIncome.ConnectionString = Nothing
        Me.cboBizIncome.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboBizIncome.DecimalPoint = 0
        Me.cboBizIncome.IncludeField = Nothing
        Me.cboBizIncome.IncludeID = False
        Me.cboBizIncome.Location = New System.Drawing.Point(220, 84)
        Me.cboBizIncome.LookupDataBinding = Nothing
        Me.cboBizIncome.MaxLength = Nothing
        Me.cboBizIncome.Name = "cboBizIncome"
        Me.cboBizIncome.OrderBy = Nothing
        Me.cboBizIncome.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizIncome.ReturnValue = Nothing
        Me.cboBizIncome.RowsPerPage = 0
        Me.cboBizIncome.SetQuerry = Nothing
        Me.cboBizIncome.Size = New System.Drawing.Size(322, 21)
        Me.cboBizIncome.StarRankingField = Nothing
        Me.cboBizIncome.TabIndex = 5
        Me.cboBizIncome.Tag = ""
        Me.cboBizIncome.WhereClause = Nothing
        '
        'lblBizIncome
        '
        Me.lblBizIncome.AutoSize = True
        Me.lblBizIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizIncome.Location = New System.Drawing.Point(86, 87)
        Me.lblBizIncome.Name = "lblBizIncome"
        Me.lblBizIncome.Size = New System.Drawing.Size(128, 15)
        Me.lblBizIncome.TabIndex = 4
        Me.lblBizIncome.Text = "Non-Business Income"
        '
        'chkOffSet
        '
        Me.chkOffSet.AutoSize = True
        Me.chkOffSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOffSet.Location = New System.Drawing.Point(41, 59)
        Me.chkOffSet.Name = "chkOffSet"
        Me.chkOffSet.Size = New System.Drawing.Size(334, 19)
        Me.chkOffSet.TabIndex = 3
        Me.chkOffSet.Text = "To be offset against the following non-business income : "
        Me.chkOffSet.UseVisualStyleBackColor = True
        '
        'M_AR_AccCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 362)
        Me.Name = "M_AR_AccCode"
        Me.Text = "M_AR_AccCode"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.pnlOffSet.ResumeLayout(False)
        Me.pnlOffSet.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
