<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_NonDeductExpensesPD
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
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.chkPartialAllowable = New System.Windows.Forms.CheckBox()
        Me.chkOffSet = New System.Windows.Forms.CheckBox()
        Me.chkDeductAggregateIncome = New System.Windows.Forms.CheckBox()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.txtNonDeductExpPercentageOffset = New DrateTix.FMerge_NumberBox()
        Me.chkUsePercentage = New System.Windows.Forms.CheckBox()
        Me.lblOffsetAmt = New System.Windows.Forms.Label()
        Me.txtOffsetAmt = New DrateTix.FMerge_NumberBox()
        Me.cboBizIncome = New DrateTix.FMerge_LookUp()
        Me.lblBizIncome = New System.Windows.Forms.Label()
        Me.lblAmt = New System.Windows.Forms.Label()
        Me.txtAmt = New DrateTix.FMerge_NumberBox()
        Me.cboDepartment = New DrateTix.FMerge_LookUp()
        Me.lblDepartment = New System.Windows.Forms.Label()
        Me.cboLocation = New DrateTix.FMerge_LookUp()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.cboBizSource = New DrateTix.FMerge_LookUp()
        Me.lblBizSource = New System.Windows.Forms.Label()
        Me.txtYear = New DrateTix.FMerge_TextBox()
        Me.cboPeriod = New DrateTix.FMerge_LookUp()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.lblFinancialYear = New System.Windows.Forms.Label()
        Me.cboItem = New DrateTix.FMerge_LookUp()
        Me.lblAccCode = New System.Windows.Forms.Label()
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
        Me.tabInfomation.Size = New System.Drawing.Size(784, 451)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(776, 425)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(776, 425)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(770, 419)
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
        Me.tlbBsForm.Size = New System.Drawing.Size(770, 25)
        Me.tlbBsForm.TabIndex = 16
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(784, 451)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Non-Deductible Expenses (Permanent Difference)"
        Me.dgvSummary.AddFormName = "Non-Deductible Expenses (Permanent Difference)"
        Me.dgvSummary.DGVTitle = "Non-Deductible Expenses (Permanent Difference)"
        Me.dgvSummary.Size = New System.Drawing.Size(770, 419)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.DimGray
        Me.lblRuleLine.Location = New System.Drawing.Point(342, 32)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(415, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "____________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 32)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(327, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Non-Deductible Expenses (Permanent Difference)"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.chkPartialAllowable)
        Me.pnlData.Controls.Add(Me.chkOffSet)
        Me.pnlData.Controls.Add(Me.chkDeductAggregateIncome)
        Me.pnlData.Controls.Add(Me.btnUndo)
        Me.pnlData.Controls.Add(Me.btnDefault)
        Me.pnlData.Controls.Add(Me.txtNonDeductExpPercentageOffset)
        Me.pnlData.Controls.Add(Me.chkUsePercentage)
        Me.pnlData.Controls.Add(Me.lblOffsetAmt)
        Me.pnlData.Controls.Add(Me.txtOffsetAmt)
        Me.pnlData.Controls.Add(Me.cboBizIncome)
        Me.pnlData.Controls.Add(Me.lblBizIncome)
        Me.pnlData.Controls.Add(Me.lblAmt)
        Me.pnlData.Controls.Add(Me.txtAmt)
        Me.pnlData.Location = New System.Drawing.Point(50, 215)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(659, 190)
        Me.pnlData.TabIndex = 15
        '
        'chkPartialAllowable
        '
        Me.chkPartialAllowable.AutoSize = True
        Me.chkPartialAllowable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPartialAllowable.Location = New System.Drawing.Point(31, 33)
        Me.chkPartialAllowable.Name = "chkPartialAllowable"
        Me.chkPartialAllowable.Size = New System.Drawing.Size(117, 19)
        Me.chkPartialAllowable.TabIndex = 3
        Me.chkPartialAllowable.Text = "Partial Allowable"
        Me.chkPartialAllowable.UseVisualStyleBackColor = True
        '
        'chkOffSet
        '
        Me.chkOffSet.AutoSize = True
        Me.chkOffSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOffSet.Location = New System.Drawing.Point(31, 79)
        Me.chkOffSet.Name = "chkOffSet"
        Me.chkOffSet.Size = New System.Drawing.Size(337, 19)
        Me.chkOffSet.TabIndex = 5
        Me.chkOffSet.Text = "To be offset against the following Non-Business Income : "
        Me.chkOffSet.UseVisualStyleBackColor = True
        '
        'chkDeductAggregateIncome
        '
        Me.chkDeductAggregateIncome.AutoSize = True
        Me.chkDeductAggregateIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeductAggregateIncome.Location = New System.Drawing.Point(31, 56)
        Me.chkDeductAggregateIncome.Name = "chkDeductAggregateIncome"
        Me.chkDeductAggregateIncome.Size = New System.Drawing.Size(196, 19)
        Me.chkDeductAggregateIncome.TabIndex = 4
        Me.chkDeductAggregateIncome.Text = "Deduct from Aggregate Income"
        Me.chkDeductAggregateIncome.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        Me.btnUndo.Location = New System.Drawing.Point(538, 158)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(75, 23)
        Me.btnUndo.TabIndex = 13
        Me.btnUndo.Text = "Undo"
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(437, 158)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(94, 23)
        Me.btnDefault.TabIndex = 12
        Me.btnDefault.Text = "Set as default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'txtNonDeductExpPercentageOffset
        '
        Me.txtNonDeductExpPercentageOffset.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNonDeductExpPercentageOffset.DataType = DrateTix.FMerge_NumberBox.intDataType.[Decimal]
        Me.txtNonDeductExpPercentageOffset.DecimalPoint = 2
        Me.txtNonDeductExpPercentageOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonDeductExpPercentageOffset.Location = New System.Drawing.Point(320, 159)
        Me.txtNonDeductExpPercentageOffset.Name = "txtNonDeductExpPercentageOffset"
        Me.txtNonDeductExpPercentageOffset.Size = New System.Drawing.Size(110, 21)
        Me.txtNonDeductExpPercentageOffset.TabIndex = 11
        Me.txtNonDeductExpPercentageOffset.Text = "0"
        Me.txtNonDeductExpPercentageOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkUsePercentage
        '
        Me.chkUsePercentage.AutoSize = True
        Me.chkUsePercentage.Location = New System.Drawing.Point(196, 163)
        Me.chkUsePercentage.Name = "chkUsePercentage"
        Me.chkUsePercentage.Size = New System.Drawing.Size(120, 17)
        Me.chkUsePercentage.TabIndex = 10
        Me.chkUsePercentage.Text = "Use Percentage (%)"
        Me.chkUsePercentage.UseVisualStyleBackColor = True
        '
        'lblOffsetAmt
        '
        Me.lblOffsetAmt.AutoSize = True
        Me.lblOffsetAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblOffsetAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblOffsetAmt.Location = New System.Drawing.Point(28, 135)
        Me.lblOffsetAmt.Name = "lblOffsetAmt"
        Me.lblOffsetAmt.Size = New System.Drawing.Size(111, 15)
        Me.lblOffsetAmt.TabIndex = 8
        Me.lblOffsetAmt.Text = "Amount to be offset"
        '
        'txtOffsetAmt
        '
        Me.txtOffsetAmt.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtOffsetAmt.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtOffsetAmt.DecimalPoint = 0
        Me.txtOffsetAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOffsetAmt.Location = New System.Drawing.Point(196, 132)
        Me.txtOffsetAmt.Name = "txtOffsetAmt"
        Me.txtOffsetAmt.Size = New System.Drawing.Size(232, 21)
        Me.txtOffsetAmt.TabIndex = 9
        Me.txtOffsetAmt.Text = "0"
        Me.txtOffsetAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboBizIncome
        '
        Me.cboBizIncome.AddFormDescription = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizIncome.AddFormName = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizIncome.AllowTextValidating = True
        Me.cboBizIncome.assemblyName = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizIncome.BackColor = System.Drawing.Color.Transparent
        Me.cboBizIncome.ConnectionString = Nothing
        Me.cboBizIncome.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboBizIncome.DecimalPoint = 0
        Me.cboBizIncome.IncludeField = Nothing
        Me.cboBizIncome.IncludeID = False
        Me.cboBizIncome.Location = New System.Drawing.Point(196, 105)
        Me.cboBizIncome.LookupDataBinding = Nothing
        Me.cboBizIncome.MaxLength = Nothing
        Me.cboBizIncome.Name = "cboBizIncome"
        Me.cboBizIncome.OrderBy = Nothing
        Me.cboBizIncome.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboBizIncome.ReturnValue = Nothing
        Me.cboBizIncome.RowsPerPage = 0
        Me.cboBizIncome.SetQuerry = Nothing
        Me.cboBizIncome.Size = New System.Drawing.Size(234, 21)
        Me.cboBizIncome.StarRankingField = Nothing
        Me.cboBizIncome.TabIndex = 7
        Me.cboBizIncome.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizIncome.WhereClause = Nothing
        '
        'lblBizIncome
        '
        Me.lblBizIncome.AutoSize = True
        Me.lblBizIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizIncome.Location = New System.Drawing.Point(28, 109)
        Me.lblBizIncome.Name = "lblBizIncome"
        Me.lblBizIncome.Size = New System.Drawing.Size(127, 15)
        Me.lblBizIncome.TabIndex = 6
        Me.lblBizIncome.Text = "Non Business Income"
        '
        'lblAmt
        '
        Me.lblAmt.AutoSize = True
        Me.lblAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAmt.Location = New System.Drawing.Point(28, 10)
        Me.lblAmt.Name = "lblAmt"
        Me.lblAmt.Size = New System.Drawing.Size(49, 15)
        Me.lblAmt.TabIndex = 1
        Me.lblAmt.Text = "Amount"
        '
        'txtAmt
        '
        Me.txtAmt.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
        Me.txtAmt.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAmt.DecimalPoint = 0
        Me.txtAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmt.Location = New System.Drawing.Point(196, 7)
        Me.txtAmt.Name = "txtAmt"
        Me.txtAmt.Size = New System.Drawing.Size(232, 21)
        Me.txtAmt.TabIndex = 2
        Me.txtAmt.Text = "0"
        Me.txtAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboDepartment
        '
        Me.cboDepartment.AddFormDescription = Nothing
        Me.cboDepartment.AddFormName = Nothing
        Me.cboDepartment.AllowTextValidating = True
        Me.cboDepartment.assemblyName = Nothing
        Me.cboDepartment.BackColor = System.Drawing.Color.Transparent
        Me.cboDepartment.ConnectionString = Nothing
        Me.cboDepartment.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboDepartment.DecimalPoint = 0
        Me.cboDepartment.IncludeField = Nothing
        Me.cboDepartment.IncludeID = False
        Me.cboDepartment.Location = New System.Drawing.Point(248, 190)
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
        Me.cboDepartment.TabIndex = 14
        Me.cboDepartment.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboDepartment.WhereClause = Nothing
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.BackColor = System.Drawing.Color.Transparent
        Me.lblDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDepartment.Location = New System.Drawing.Point(78, 193)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(72, 15)
        Me.lblDepartment.TabIndex = 13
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
        Me.cboLocation.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboLocation.DecimalPoint = 0
        Me.cboLocation.IncludeField = Nothing
        Me.cboLocation.IncludeID = False
        Me.cboLocation.Location = New System.Drawing.Point(248, 164)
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
        Me.cboLocation.TabIndex = 12
        Me.cboLocation.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboLocation.WhereClause = Nothing
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(78, 167)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 15)
        Me.lblLocation.TabIndex = 11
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
        Me.cboBizSource.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboBizSource.DecimalPoint = 0
        Me.cboBizSource.IncludeField = Nothing
        Me.cboBizSource.IncludeID = False
        Me.cboBizSource.Location = New System.Drawing.Point(248, 138)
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
        Me.cboBizSource.TabIndex = 10
        Me.cboBizSource.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboBizSource.WhereClause = Nothing
        '
        'lblBizSource
        '
        Me.lblBizSource.AutoSize = True
        Me.lblBizSource.BackColor = System.Drawing.Color.Transparent
        Me.lblBizSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBizSource.Location = New System.Drawing.Point(78, 141)
        Me.lblBizSource.Name = "lblBizSource"
        Me.lblBizSource.Size = New System.Drawing.Size(99, 15)
        Me.lblBizSource.TabIndex = 9
        Me.lblBizSource.Text = "Business Source"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(248, 61)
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
        Me.cboPeriod.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboPeriod.DecimalPoint = 0
        Me.cboPeriod.IncludeField = Nothing
        Me.cboPeriod.IncludeID = False
        Me.cboPeriod.Location = New System.Drawing.Point(248, 86)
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
        Me.lblPeriod.Location = New System.Drawing.Point(78, 89)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(78, 63)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'cboItem
        '
        Me.cboItem.AddFormDescription = Nothing
        Me.cboItem.AddFormName = Nothing
        Me.cboItem.AllowTextValidating = True
        Me.cboItem.assemblyName = Nothing
        Me.cboItem.BackColor = System.Drawing.Color.Transparent
        Me.cboItem.ConnectionString = Nothing
        Me.cboItem.DataType = DrateTix.FMerge_LookUp.intDataType.[Integer]
        Me.cboItem.DecimalPoint = 0
        Me.cboItem.IncludeField = Nothing
        Me.cboItem.IncludeID = False
        Me.cboItem.Location = New System.Drawing.Point(248, 112)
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
        Me.cboItem.TabIndex = 8
        Me.cboItem.Tag = My.Resources.errorMessage.MissingTBWorksheet
        Me.cboItem.WhereClause = Nothing
        '
        'lblAccCode
        '
        Me.lblAccCode.AutoSize = True
        Me.lblAccCode.BackColor = System.Drawing.Color.Transparent
        Me.lblAccCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAccCode.Location = New System.Drawing.Point(78, 114)
        Me.lblAccCode.Name = "lblAccCode"
        Me.lblAccCode.Size = New System.Drawing.Size(96, 15)
        Me.lblAccCode.TabIndex = 7
        Me.lblAccCode.Text = "Item Description"
        '
        'Trx_AR_NonDeductExpensesPD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 451)
        Me.Name = "Trx_AR_NonDeductExpensesPD"
        Me.Text = "Trx_AR_NonDeductExpensesPD"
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
    Friend WithEvents lblAmt As System.Windows.Forms.Label
    Friend WithEvents txtAmt As DrateTix.FMerge_NumberBox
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
    Friend WithEvents cboBizIncome As DrateTix.FMerge_LookUp
    Friend WithEvents lblBizIncome As System.Windows.Forms.Label
    Friend WithEvents lblOffsetAmt As System.Windows.Forms.Label
    Friend WithEvents txtOffsetAmt As DrateTix.FMerge_NumberBox
    Friend WithEvents cboItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblAccCode As System.Windows.Forms.Label
    Friend WithEvents txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox
    Friend WithEvents chkUsePercentage As System.Windows.Forms.CheckBox
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents chkOffSet As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeductAggregateIncome As System.Windows.Forms.CheckBox
    Friend WithEvents chkPartialAllowable As System.Windows.Forms.CheckBox
End Class
