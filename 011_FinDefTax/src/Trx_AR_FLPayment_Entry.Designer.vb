<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_FLPayment_Entry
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
        Me.txtYear = New DrateTix.FMerge_TextBox
        Me.chkFilterOption = New System.Windows.Forms.CheckBox
        Me.cboAssetItem = New DrateTix.FMerge_LookUp
        Me.cboSubCat = New DrateTix.FMerge_LookUp
        Me.cboMainCat = New DrateTix.FMerge_LookUp
        Me.cboAssetType = New DrateTix.FMerge_LookUp
        Me.cboPeriod = New DrateTix.FMerge_LookUp
        Me.lblSubCat = New System.Windows.Forms.Label
        Me.lblAssetType = New System.Windows.Forms.Label
        Me.lblItem = New System.Windows.Forms.Label
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblFinancialYear = New System.Windows.Forms.Label
        Me.cboTypeOfPayment = New DrateTix.FMerge_LookUp
        Me.lblTypeOfPayment = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.lblBottomTotal = New System.Windows.Forms.Label
        Me.txtTotal = New DrateTix.FMerge_NumberBox
        Me.txtTotalPrinciple = New DrateTix.FMerge_NumberBox
        Me.txtTotalInterest = New DrateTix.FMerge_NumberBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.txtTotalQualifying = New DrateTix.FMerge_NumberBox
        Me.txtTotalNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblPrinciple = New System.Windows.Forms.Label
        Me.lblInterest = New System.Windows.Forms.Label
        Me.txtPrincipleQualifying = New DrateTix.FMerge_NumberBox
        Me.txtInterestQualifying = New DrateTix.FMerge_NumberBox
        Me.txtPrincipleNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblNonQualifying = New System.Windows.Forms.Label
        Me.txtInterestNonQualifying = New DrateTix.FMerge_NumberBox
        Me.lblQualifying = New System.Windows.Forms.Label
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
        Me.tabInfomation.Size = New System.Drawing.Size(864, 412)
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(856, 386)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(856, 386)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.pnlData)
        Me.bpnlTabPage.Controls.Add(Me.cboTypeOfPayment)
        Me.bpnlTabPage.Controls.Add(Me.lblTypeOfPayment)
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
        Me.bpnlTabPage.Size = New System.Drawing.Size(850, 380)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRule, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRuleLine, 0)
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
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblTypeOfPayment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboTypeOfPayment, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.pnlData, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(850, 25)
        Me.tlbBsForm.TabIndex = 19
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(864, 412)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Payment of Lease Rental/Settlement Data Entry"
        Me.dgvSummary.AddFormName = "Payment of Lease Rental/Settlement Data Entry"
        Me.dgvSummary.DGVTitle = "Payment of Lease Rental/Settlement Data Entry"
        Me.dgvSummary.Size = New System.Drawing.Size(850, 380)
        '
        'lblRuleLine
        '
        Me.lblRuleLine.AutoSize = True
        Me.lblRuleLine.ForeColor = System.Drawing.Color.Gray
        Me.lblRuleLine.Location = New System.Drawing.Point(320, 36)
        Me.lblRuleLine.Name = "lblRuleLine"
        Me.lblRuleLine.Size = New System.Drawing.Size(505, 13)
        Me.lblRuleLine.TabIndex = 2
        Me.lblRuleLine.Text = "___________________________________________________________________________________"
        '
        'lblRule
        '
        Me.lblRule.AutoSize = True
        Me.lblRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblRule.Location = New System.Drawing.Point(8, 36)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(310, 15)
        Me.lblRule.TabIndex = 1
        Me.lblRule.Text = "Payment of Lease Rental/Settlement Data Entry"
        '
        'txtYear
        '
        Me.txtYear.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtYear.Enabled = False
        Me.txtYear.Location = New System.Drawing.Point(194, 58)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(232, 20)
        Me.txtYear.TabIndex = 4
        '
        'chkFilterOption
        '
        Me.chkFilterOption.AutoSize = True
        Me.chkFilterOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterOption.Location = New System.Drawing.Point(455, 158)
        Me.chkFilterOption.Name = "chkFilterOption"
        Me.chkFilterOption.Size = New System.Drawing.Size(222, 19)
        Me.chkFilterOption.TabIndex = 15
        Me.chkFilterOption.Text = "Enable direct selection of Asset Item"
        Me.chkFilterOption.UseVisualStyleBackColor = True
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
        Me.cboAssetItem.Location = New System.Drawing.Point(194, 157)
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
        Me.cboSubCat.Location = New System.Drawing.Point(194, 132)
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
        Me.cboMainCat.Location = New System.Drawing.Point(194, 107)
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
        Me.cboAssetType.Location = New System.Drawing.Point(194, 82)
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
        Me.cboPeriod.Location = New System.Drawing.Point(605, 58)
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
        'lblSubCat
        '
        Me.lblSubCat.AutoSize = True
        Me.lblSubCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubCat.Location = New System.Drawing.Point(24, 135)
        Me.lblSubCat.Name = "lblSubCat"
        Me.lblSubCat.Size = New System.Drawing.Size(80, 15)
        Me.lblSubCat.TabIndex = 11
        Me.lblSubCat.Text = "Sub Category"
        '
        'lblAssetType
        '
        Me.lblAssetType.AutoSize = True
        Me.lblAssetType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAssetType.Location = New System.Drawing.Point(24, 85)
        Me.lblAssetType.Name = "lblAssetType"
        Me.lblAssetType.Size = New System.Drawing.Size(65, 15)
        Me.lblAssetType.TabIndex = 7
        Me.lblAssetType.Text = "Asset Type"
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblItem.Location = New System.Drawing.Point(24, 160)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(63, 15)
        Me.lblItem.TabIndex = 13
        Me.lblItem.Text = "Asset Item"
        '
        'lblMainCat
        '
        Me.lblMainCat.AutoSize = True
        Me.lblMainCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMainCat.Location = New System.Drawing.Point(24, 111)
        Me.lblMainCat.Name = "lblMainCat"
        Me.lblMainCat.Size = New System.Drawing.Size(86, 15)
        Me.lblMainCat.TabIndex = 9
        Me.lblMainCat.Text = "Main Category"
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(455, 61)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(96, 15)
        Me.lblPeriod.TabIndex = 5
        Me.lblPeriod.Text = "Financial Period"
        '
        'lblFinancialYear
        '
        Me.lblFinancialYear.AutoSize = True
        Me.lblFinancialYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFinancialYear.Location = New System.Drawing.Point(24, 61)
        Me.lblFinancialYear.Name = "lblFinancialYear"
        Me.lblFinancialYear.Size = New System.Drawing.Size(85, 15)
        Me.lblFinancialYear.TabIndex = 3
        Me.lblFinancialYear.Text = "Financial Year"
        '
        'cboTypeOfPayment
        '
        Me.cboTypeOfPayment.AddFormDescription = Nothing
        Me.cboTypeOfPayment.AddFormName = Nothing
        Me.cboTypeOfPayment.AllowTextValidating = True
        Me.cboTypeOfPayment.assemblyName = Nothing
        Me.cboTypeOfPayment.BackColor = System.Drawing.Color.Transparent
        Me.cboTypeOfPayment.ConnectionString = Nothing
        Me.cboTypeOfPayment.DataType = DrateTix.FMerge_LookUp.intDataType.[String]
        Me.cboTypeOfPayment.DecimalPoint = 0
        Me.cboTypeOfPayment.IncludeField = Nothing
        Me.cboTypeOfPayment.IncludeID = False
        Me.cboTypeOfPayment.Location = New System.Drawing.Point(194, 183)
        Me.cboTypeOfPayment.LookupDataBinding = Nothing
        Me.cboTypeOfPayment.MaxLength = Nothing
        Me.cboTypeOfPayment.Name = "cboTypeOfPayment"
        Me.cboTypeOfPayment.OrderBy = Nothing
        Me.cboTypeOfPayment.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.Querry
        Me.cboTypeOfPayment.ReturnValue = Nothing
        Me.cboTypeOfPayment.RowsPerPage = 0
        Me.cboTypeOfPayment.SetQuerry = Nothing
        Me.cboTypeOfPayment.Size = New System.Drawing.Size(232, 21)
        Me.cboTypeOfPayment.StarRankingField = Nothing
        Me.cboTypeOfPayment.TabIndex = 17
        Me.cboTypeOfPayment.WhereClause = Nothing
        '
        'lblTypeOfPayment
        '
        Me.lblTypeOfPayment.AutoSize = True
        Me.lblTypeOfPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTypeOfPayment.Location = New System.Drawing.Point(24, 186)
        Me.lblTypeOfPayment.Name = "lblTypeOfPayment"
        Me.lblTypeOfPayment.Size = New System.Drawing.Size(97, 15)
        Me.lblTypeOfPayment.TabIndex = 16
        Me.lblTypeOfPayment.Text = "Type of Payment"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblBottomTotal)
        Me.pnlData.Controls.Add(Me.txtTotal)
        Me.pnlData.Controls.Add(Me.txtTotalPrinciple)
        Me.pnlData.Controls.Add(Me.txtTotalInterest)
        Me.pnlData.Controls.Add(Me.lblTotal)
        Me.pnlData.Controls.Add(Me.txtTotalQualifying)
        Me.pnlData.Controls.Add(Me.txtTotalNonQualifying)
        Me.pnlData.Controls.Add(Me.lblPrinciple)
        Me.pnlData.Controls.Add(Me.lblInterest)
        Me.pnlData.Controls.Add(Me.txtPrincipleQualifying)
        Me.pnlData.Controls.Add(Me.txtInterestQualifying)
        Me.pnlData.Controls.Add(Me.txtPrincipleNonQualifying)
        Me.pnlData.Controls.Add(Me.lblNonQualifying)
        Me.pnlData.Controls.Add(Me.txtInterestNonQualifying)
        Me.pnlData.Controls.Add(Me.lblQualifying)
        Me.pnlData.Location = New System.Drawing.Point(11, 219)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(798, 130)
        Me.pnlData.TabIndex = 18
        '
        'lblBottomTotal
        '
        Me.lblBottomTotal.AutoSize = True
        Me.lblBottomTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBottomTotal.Location = New System.Drawing.Point(13, 96)
        Me.lblBottomTotal.Name = "lblBottomTotal"
        Me.lblBottomTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblBottomTotal.TabIndex = 12
        Me.lblBottomTotal.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotal.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotal.DecimalPoint = 0
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(566, 92)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(100, 21)
        Me.txtTotal.TabIndex = 15
        Me.txtTotal.Text = "0"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalPrinciple
        '
        Me.txtTotalPrinciple.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalPrinciple.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalPrinciple.DecimalPoint = 0
        Me.txtTotalPrinciple.Enabled = False
        Me.txtTotalPrinciple.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPrinciple.Location = New System.Drawing.Point(220, 92)
        Me.txtTotalPrinciple.Name = "txtTotalPrinciple"
        Me.txtTotalPrinciple.ReadOnly = True
        Me.txtTotalPrinciple.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalPrinciple.TabIndex = 13
        Me.txtTotalPrinciple.Text = "0"
        Me.txtTotalPrinciple.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalInterest
        '
        Me.txtTotalInterest.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalInterest.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalInterest.DecimalPoint = 0
        Me.txtTotalInterest.Enabled = False
        Me.txtTotalInterest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalInterest.Location = New System.Drawing.Point(394, 92)
        Me.txtTotalInterest.Name = "txtTotalInterest"
        Me.txtTotalInterest.ReadOnly = True
        Me.txtTotalInterest.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalInterest.TabIndex = 14
        Me.txtTotalInterest.Text = "0"
        Me.txtTotalInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblTotal.Location = New System.Drawing.Point(548, 12)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(150, 23)
        Me.lblTotal.TabIndex = 3
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotalQualifying
        '
        Me.txtTotalQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalQualifying.DecimalPoint = 0
        Me.txtTotalQualifying.Enabled = False
        Me.txtTotalQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalQualifying.Location = New System.Drawing.Point(566, 38)
        Me.txtTotalQualifying.Name = "txtTotalQualifying"
        Me.txtTotalQualifying.ReadOnly = True
        Me.txtTotalQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalQualifying.TabIndex = 7
        Me.txtTotalQualifying.Text = "0"
        Me.txtTotalQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalNonQualifying
        '
        Me.txtTotalNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtTotalNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtTotalNonQualifying.DecimalPoint = 0
        Me.txtTotalNonQualifying.Enabled = False
        Me.txtTotalNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalNonQualifying.Location = New System.Drawing.Point(566, 65)
        Me.txtTotalNonQualifying.Name = "txtTotalNonQualifying"
        Me.txtTotalNonQualifying.ReadOnly = True
        Me.txtTotalNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalNonQualifying.TabIndex = 11
        Me.txtTotalNonQualifying.Text = "0"
        Me.txtTotalNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrinciple
        '
        Me.lblPrinciple.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblPrinciple.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinciple.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblPrinciple.Location = New System.Drawing.Point(192, 12)
        Me.lblPrinciple.Name = "lblPrinciple"
        Me.lblPrinciple.Size = New System.Drawing.Size(150, 23)
        Me.lblPrinciple.TabIndex = 1
        Me.lblPrinciple.Text = "Principle"
        Me.lblPrinciple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterest
        '
        Me.lblInterest.BackColor = System.Drawing.Color.RoyalBlue
        Me.lblInterest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterest.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblInterest.Location = New System.Drawing.Point(370, 12)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(150, 23)
        Me.lblInterest.TabIndex = 2
        Me.lblInterest.Text = "Interest in Suspense"
        Me.lblInterest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPrincipleQualifying
        '
        Me.txtPrincipleQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleQualifying.DecimalPoint = 0
        Me.txtPrincipleQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleQualifying.Location = New System.Drawing.Point(220, 38)
        Me.txtPrincipleQualifying.Name = "txtPrincipleQualifying"
        Me.txtPrincipleQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleQualifying.TabIndex = 5
        Me.txtPrincipleQualifying.Text = "0"
        Me.txtPrincipleQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInterestQualifying
        '
        Me.txtInterestQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestQualifying.DecimalPoint = 0
        Me.txtInterestQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestQualifying.Location = New System.Drawing.Point(394, 38)
        Me.txtInterestQualifying.Name = "txtInterestQualifying"
        Me.txtInterestQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestQualifying.TabIndex = 6
        Me.txtInterestQualifying.Text = "0"
        Me.txtInterestQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrincipleNonQualifying
        '
        Me.txtPrincipleNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtPrincipleNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtPrincipleNonQualifying.DecimalPoint = 0
        Me.txtPrincipleNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrincipleNonQualifying.Location = New System.Drawing.Point(220, 65)
        Me.txtPrincipleNonQualifying.Name = "txtPrincipleNonQualifying"
        Me.txtPrincipleNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtPrincipleNonQualifying.TabIndex = 9
        Me.txtPrincipleNonQualifying.Text = "0"
        Me.txtPrincipleNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNonQualifying
        '
        Me.lblNonQualifying.AutoSize = True
        Me.lblNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNonQualifying.Location = New System.Drawing.Point(13, 68)
        Me.lblNonQualifying.Name = "lblNonQualifying"
        Me.lblNonQualifying.Size = New System.Drawing.Size(87, 15)
        Me.lblNonQualifying.TabIndex = 8
        Me.lblNonQualifying.Text = "Non Qualifying"
        '
        'txtInterestNonQualifying
        '
        Me.txtInterestNonQualifying.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtInterestNonQualifying.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtInterestNonQualifying.DecimalPoint = 0
        Me.txtInterestNonQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestNonQualifying.Location = New System.Drawing.Point(394, 65)
        Me.txtInterestNonQualifying.Name = "txtInterestNonQualifying"
        Me.txtInterestNonQualifying.Size = New System.Drawing.Size(100, 21)
        Me.txtInterestNonQualifying.TabIndex = 10
        Me.txtInterestNonQualifying.Text = "0"
        Me.txtInterestNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQualifying
        '
        Me.lblQualifying.AutoSize = True
        Me.lblQualifying.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblQualifying.Location = New System.Drawing.Point(13, 41)
        Me.lblQualifying.Name = "lblQualifying"
        Me.lblQualifying.Size = New System.Drawing.Size(61, 15)
        Me.lblQualifying.TabIndex = 4
        Me.lblQualifying.Text = "Qualifying"
        '
        'Trx_AR_FLPayment_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 412)
        Me.Name = "Trx_AR_FLPayment_Entry"
        Me.Text = "Trx_AR_FLPayment_Entry"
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
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents chkFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents cboTypeOfPayment As DrateTix.FMerge_LookUp
    Friend WithEvents lblTypeOfPayment As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblPrinciple As System.Windows.Forms.Label
    Friend WithEvents lblInterest As System.Windows.Forms.Label
    Friend WithEvents txtPrincipleQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtPrincipleNonQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents lblNonQualifying As System.Windows.Forms.Label
    Friend WithEvents txtInterestNonQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents lblQualifying As System.Windows.Forms.Label
    Friend WithEvents lblBottomTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalPrinciple As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalInterest As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtTotalNonQualifying As DrateTix.FMerge_NumberBox
End Class
