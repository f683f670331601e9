Imports System.Data.SqlClient

''' <summary>
''' Screen logic for M_QualifyingAndNon: per sub-category and period, the qualifying and non-qualifying
''' movements at cost (CodeType CSR) and of accumulated depreciation (CodeType AP) in
''' M_QualifyingAndNon_Main, brought forward from the periods before and with the transfers between
''' sub-categories (M_QualifyingAndNon_Details). Written from the screen's calls; it saves through the
''' procedures clsBalancingAllowanceCharges uses for the same rows.
''' </summary>
Public Class clsQualifyingAndNon
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ' The text boxes of one DataType and CodeType: balance b/f, historical adjustment, additions,
    ' transfer, disposal, balance c/f.
    Private Shared Function Boxes(ByVal inForm As M_QualifyingAndNon, ByVal sDataType As String, ByVal sCodeType As String) As Control()
        ' The order of each array is fixed. Index 0 is b/f, 1 is historical adjustment, 2 is
        ' additions, 3 is transfer, 4 is disposal and 5 is c/f. ShowMovement writes these places
        ' and gf_SaveRecord reads places 1, 2 and 4. Any DataType other than "QUALIFYING" gets the
        ' non-qualifying boxes. Any CodeType other than "CSR" gets the depreciation boxes.
        With inForm
            If sCodeType = "CSR" Then
                If sDataType = "QUALIFYING" Then Return New Control() {.txtQualiACBalBF, .txtQualiACHistoricalAdj, .txtQualiACAdditions, .txtQualiACTransfer, .txtQualiACDisposal, .txtQualiACBalCF}
                Return New Control() {.txtNonQualiACBalBF, .txtNonQualiACHistoricalAdj, .txtNonQualiACAdditions, .txtNonQualiACTransfer, .txtNonQualiACDisposal, .txtNonQualiACBalCF}
            End If
            If sDataType = "QUALIFYING" Then Return New Control() {.txtQualiDepBalBF, .txtQualiDepHistoricalAdj, .txtQualiDepAdditions, .txtQualiDepTransfer, .txtQualiDepDisposal, .txtQualiDepBalCF}
            Return New Control() {.txtNonQualiDepBalBF, .txtNonQualiDepHistoricalAdj, .txtNonQualiDepAdditions, .txtNonQualiDepTransfer, .txtNonQualiDepDisposal, .txtNonQualiDepBalCF}
        End With
    End Function

    ''' <summary>
    ''' The query's first column becomes the value and its last column the display text. A
    ''' one-column query, such as the type, year and period lists, uses the same column for both.
    ''' DropDownList lets the user pick only listed items.
    ''' </summary>
    Private Shared Sub Bind(ByVal cmb As ComboBox, ByVal sSQL As String, ByVal ParamArray Params As SqlParameter())
        Dim DS As DataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, Params)
        With cmb
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = DS.Tables(0)
            .DisplayMember = DS.Tables(0).Columns(DS.Tables(0).Columns.Count - 1).ToString
            .ValueMember = DS.Tables(0).Columns(0).ToString
        End With
    End Sub

    'Purpose          : to load the category, type, year and period lists of both tabs
    Public Overloads Function gf_IntializeForm(ByRef inForm As M_QualifyingAndNon) As Boolean
        Dim sPeriods As String
        Try
            ' Sorts the periods numerically through the CAST, so "10" comes after "9" rather than
            ' after "1".
            sPeriods = "Select FiscalMonth From M_Period Where CompanyID = @CompanyID AND FiscalYear = @FiscalYear Order by CAST(FiscalMonth AS int)"
            With inForm
                Bind(.cmbMainCat, "Select CategoryID, Description From M_MainCategory Where CompanyID = @CompanyID ORDER BY Description", New SqlParameter("@CompanyID", gCompanyID))
                Bind(.cboMCat, "Select CategoryID, Description From M_MainCategory Where CompanyID = @CompanyID ORDER BY Description", New SqlParameter("@CompanyID", gCompanyID))
                ' Runs after cmbMainCat is bound, so the sub-category list starts with the first
                ' main category's sub-categories. cboSCat is filled the same way from cboMCat,
                ' which is bound just above it.
                gf_RetrieveRecord(inForm, , , 1, "SubCategory")
                Bind(.cboSCat, "Select SubCategoryID, Description From M_SubCategory Where CompanyID = @CompanyID AND CategoryID = @CategoryID ORDER BY Description",
                     New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@CategoryID", Convert.ToString(.cboMCat.SelectedValue)))
                Bind(.cmbType, "Select DISTINCT TypeOfFinancingCode From M_SubCategory Where CompanyID = @CompanyID AND TypeOfFinancingCode IS NOT NULL", New SqlParameter("@CompanyID", gCompanyID))
                ' Lists only the current year, and the combo is disabled below, so the year cannot
                ' be changed on this screen.
                Bind(.cmbYear, "Select FiscalYear From M_Year Where CompanyID = @CompanyID AND FiscalYear = @FiscalYear", New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear))
                Bind(.cmbPeriod, sPeriods, New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear))
                Bind(.cboPeriod, sPeriods, New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear))
                .cmbType.Enabled = False
                .cmbYear.Enabled = False
                ' Year-type companies have one period: the year's last.
                If gTransactionYearType = "YEAR" Then
                    ' The year's last period is set on both tabs and both period lists are locked.
                    .cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
                    .cboPeriod.Text = .cmbPeriod.Text
                    .cmbPeriod.Enabled = False
                    .cboPeriod.Enabled = False
                End If
            End With
            ' Set only after every list is bound. An exception shows its message and leaves the
            ' result False.
            gf_IntializeForm = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the summary grid: 1 every sub-category in the chosen period, 2 in every period; 3 the
    ''' main category's sub-categories in the period, 4 in every period; 5 the chosen sub-category in the
    ''' period, 6 in every period. One row per sub-category and period with its movements at cost.
    ''' </summary>
    Public Sub SummarySelectTab(ByRef inForm As M_QualifyingAndNon, ByVal iType As Integer)
        ' Builds the WHERE clause from iType. Odd values add the period filter, 3 and 4 the main
        ' category, and 5 and 6 the sub-category. For example, iType 4 filters by category across
        ' every period of the year. Only the at-cost (CSR) rows are summed.
        Dim sSQL As String
        Dim sWhere As String
        Dim Params As New List(Of SqlParameter)
        Try
            sWhere = "A.CompanyID = @CompanyID AND A.FiscalYear = @FiscalYear AND A.CodeType = 'CSR'"
            Params.Add(New SqlParameter("@CompanyID", gCompanyID))
            Params.Add(New SqlParameter("@FiscalYear", gCurrentYear))
            With inForm
                If iType = 1 Or iType = 3 Or iType = 5 Then
                    sWhere &= " AND A.FiscalMonth = @FiscalMonth"
                    Params.Add(New SqlParameter("@FiscalMonth", Convert.ToString(.cboPeriod.SelectedValue)))
                End If
                If iType = 3 Or iType = 4 Then
                    sWhere &= " AND S.CategoryID = @CategoryID"
                    Params.Add(New SqlParameter("@CategoryID", Convert.ToString(.cboMCat.SelectedValue)))
                End If
                If iType = 5 Or iType = 6 Then
                    sWhere &= " AND A.SubCategoryID = @SubCategoryID"
                    Params.Add(New SqlParameter("@SubCategoryID", Convert.ToString(.cboSCat.SelectedValue)))
                End If
            End With
            ' Each sum is historical adjustment plus addition less disposal, with NULLs counted as
            ' 0. For example, 100 + 50 − 20 gives 130. Transfers in M_QualifyingAndNon_Details are
            ' not part of these figures. The LEFT JOIN keeps a sub-category even when it has no
            ' main category; its MainCategory is then empty.
            sSQL = "SELECT C.Description AS MainCategory, A.SubCategoryID, S.Description AS SubCategory, S.TypeOfFinancingCode, " &
                   "SUM(CASE WHEN A.DataType = 'QUALIFYING' THEN ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.Addition, 0) - ISNULL(A.Disposal, 0) ELSE 0 END) AS Qualifying, " &
                   "SUM(CASE WHEN A.DataType = 'NONQUALIFYING' THEN ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.Addition, 0) - ISNULL(A.Disposal, 0) ELSE 0 END) AS NonQualifying, " &
                   "A.FiscalYear, A.FiscalMonth " &
                   "FROM M_QualifyingAndNon_Main A INNER JOIN M_SubCategory S ON S.SubCategoryID = A.SubCategoryID " &
                   "LEFT JOIN M_MainCategory C ON C.CategoryID = S.CategoryID WHERE " & sWhere &
                   " GROUP BY C.Description, A.SubCategoryID, S.Description, S.TypeOfFinancingCode, A.FiscalYear, A.FiscalMonth " &
                   "ORDER BY S.Description, CAST(A.FiscalMonth AS int)"
            ' The columns are looked up by their SQL aliases, so renaming an alias in the query
            ' means renaming it here too.
            With inForm.dgNonDeductibleExpenses
                .DataSource = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, Params.ToArray()).Tables(0)
                .Columns("MainCategory").HeaderText = "Main Category"
                .Columns("SubCategoryID").Visible = False
                .Columns("SubCategory").HeaderText = "Sub Category"
                .Columns("TypeOfFinancingCode").Visible = False
                .Columns("FiscalYear").HeaderText = "Financial Year"
                .Columns("FiscalMonth").HeaderText = "Period"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' "SubCategory" refills the sub-categories of the chosen main category. "FormData" shows the
    ''' movements of the sub-category and period (iClick 0: chosen from the summary, so the lists are set
    ''' to it first); with sRetType "NextPeriod" the period after the last one kept for the sub-category
    ''' (a yearly company's one period: the year's last).
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As M_QualifyingAndNon, Optional ByVal sSubCat As String = "", Optional ByVal sPeriod As String = "", _
                                                Optional ByVal iClick As Integer = 1, Optional ByVal sRetrieve As String = "FormData", Optional ByVal sRetType As String = "") As Boolean
        Dim DS As DataSet
        Try
            With inForm
                ' This branch only refills cmbSubCat from the chosen main category and ignores the
                ' other arguments.
                If sRetrieve = "SubCategory" Then
                    Bind(.cmbSubCat, "Select SubCategoryID, Description From M_SubCategory Where CompanyID = @CompanyID AND CategoryID = @CategoryID ORDER BY Description",
                         New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@CategoryID", Convert.ToString(.cmbMainCat.SelectedValue)))
                    Return True
                End If
                ' With no sub-category the boxes are left as they are and False is returned.
                If sSubCat = "" Then Return False

                ' When the row comes from the summary, the main category is selected first and its
                ' sub-categories are rebound before the sub-category is selected. Otherwise the
                ' sub-category would not be in the list. CInt turns the id into a number for the
                ' value column; an id that is not numeric throws and is reported by the handler.
                If iClick = 0 Then
                    DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select CategoryID, TypeOfFinancingCode From M_SubCategory Where SubCategoryID = @SubCategoryID",
                                                                        New SqlParameter("@SubCategoryID", sSubCat))
                    If DS.Tables(0).Rows.Count > 0 Then
                        .cmbMainCat.SelectedValue = DS.Tables(0).Rows(0)("CategoryID")
                        gf_RetrieveRecord(inForm, , , 1, "SubCategory")
                        .cmbSubCat.SelectedValue = CInt(sSubCat)
                    End If
                End If
                If sRetType = "NextPeriod" Then
                    DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select MAX(CAST(FiscalMonth AS int)) From M_QualifyingAndNon_Main Where CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND SubCategoryID = @SubCategoryID",
                                                                        New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@SubCategoryID", sSubCat))
                    ' This is the default when the sub-category has no kept period: "1", or the
                    ' year's last period for a yearly company. MAX over no rows gives NULL, which
                    ' keeps this default.
                    sPeriod = If(gTransactionYearType = "YEAR", clsExtended.retrieveMaxPeriod(""), "1")
                    ' The period after the last kept one, capped at the year's last period. For
                    ' example, last kept 3 with 12 periods gives "4", and last kept 12 stays "12".
                    If Not IsDBNull(DS.Tables(0).Rows(0)(0)) Then sPeriod = CStr(Math.Min(CInt(DS.Tables(0).Rows(0)(0)) + 1, CInt(clsExtended.retrieveMaxPeriod(""))))
                End If
                If sPeriod <> "" AndAlso CStr(.cmbPeriod.SelectedValue) <> sPeriod Then .cmbPeriod.SelectedValue = sPeriod
                ' Reads the period back from the combo, so the movements always belong to the
                ' period the screen shows.
                sPeriod = CStr(.cmbPeriod.SelectedValue)

                DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select TypeOfFinancingCode From M_SubCategory Where SubCategoryID = @SubCategoryID",
                                                                    New SqlParameter("@SubCategoryID", sSubCat))
                If DS.Tables(0).Rows.Count > 0 Then .cmbType.SelectedValue = IsDBStrNull(DS.Tables(0).Rows(0)(0))

                ' Makes four calls, one for each data type and code type. Each call runs three
                ' queries and fills its own six boxes.
                For Each sDataType As String In New String() {"QUALIFYING", "NONQUALIFYING"}
                    For Each sCodeType As String In New String() {"CSR", "AP"}
                        ShowMovement(Boxes(inForm, sDataType, sCodeType), sSubCat, sPeriod, sDataType, sCodeType)
                    Next
                Next
            End With
            gf_RetrieveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ' One column of the screen: brought forward = every earlier period of this year and every earlier
    ' year (additions, adjustments and transfers in, less disposals and transfers out); the period's own
    ' rows; carried forward.
    Private Sub ShowMovement(ByVal txtBoxes() As Control, ByVal sSubCat As String, ByVal sPeriod As String, ByVal sDataType As String, ByVal sCodeType As String)
        Dim sKey As String
        Dim dBF, dHist, dAdd, dTransfer, dDisposal As Double
        Dim DS As DataSet

        sKey = "CompanyID = @CompanyID AND SubCategoryID = @SubCategoryID AND DataType = @DataType AND CodeType = @CodeType"
        ' Brought forward takes every earlier year and this year's periods below the chosen one.
        ' Val turns "03" into 3; a period that is not numeric becomes 0, which leaves only the
        ' earlier years.
        DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT ISNULL(SUM(HistoricalAdjustment), 0) + ISNULL(SUM(Addition), 0) - ISNULL(SUM(Disposal), 0) FROM Select_QualifyingandNon WHERE " & sKey &
                                             " AND (FiscalYear < @FiscalYear OR (FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) < @Period))",
                                             New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@SubCategoryID", sSubCat), New SqlParameter("@DataType", sDataType),
                                             New SqlParameter("@CodeType", sCodeType), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@Period", CObj(CInt(Val(sPeriod)))))
        dBF = IsDBNumberNull(DS.Tables(0).Rows(0)(0))
        DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT HistoricalAdjustment, Addition, Disposal FROM M_QualifyingAndNon_Main WHERE " & sKey &
                                             " AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth",
                                             New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@SubCategoryID", sSubCat), New SqlParameter("@DataType", sDataType),
                                             New SqlParameter("@CodeType", sCodeType), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@FiscalMonth", sPeriod))
        ' When the period has no row of its own, the historical adjustment, addition and disposal
        ' stay 0.
        If DS.Tables(0).Rows.Count > 0 Then
            dHist = IsDBNumberNull(DS.Tables(0).Rows(0)("HistoricalAdjustment"))
            dAdd = IsDBNumberNull(DS.Tables(0).Rows(0)("Addition"))
            dDisposal = IsDBNumberNull(DS.Tables(0).Rows(0)("Disposal"))
        End If
        ' Net transfer of the period: amounts sent to this sub-category and type, less amounts
        ' sent from it. For example, 500 in and 200 out give 300. A move from qualifying to
        ' non-qualifying in the same sub-category counts as out in one column and in in the other.
        DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT ISNULL(SUM(CASE WHEN ToSubCategoryID = @SubCategoryID AND ToType = @DataType THEN Amount ELSE 0 END), 0) - " &
                                             "ISNULL(SUM(CASE WHEN FromSubCategoryID = @SubCategoryID AND FromType = @DataType THEN Amount ELSE 0 END), 0) " &
                                             "FROM M_QualifyingAndNon_Details WHERE CompanyID = @CompanyID AND CodeType = @CodeType AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth",
                                             New SqlParameter("@SubCategoryID", sSubCat), New SqlParameter("@DataType", sDataType), New SqlParameter("@CompanyID", gCompanyID),
                                             New SqlParameter("@CodeType", sCodeType), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@FiscalMonth", sPeriod))
        dTransfer = IsDBNumberNull(DS.Tables(0).Rows(0)(0))

        txtBoxes(0).Text = clsExtended.FormatNumber(dBF, False)
        txtBoxes(1).Text = clsExtended.FormatNumber(dHist, False)
        txtBoxes(2).Text = clsExtended.FormatNumber(dAdd, False)
        txtBoxes(3).Text = clsExtended.FormatNumber(dTransfer, False)
        txtBoxes(4).Text = clsExtended.FormatNumber(dDisposal, False)
        ' Carried forward is b/f + historical adjustment + additions + transfer − disposal. For
        ' example, 1000 + 0 + 200 + 300 − 100 gives 1400.
        txtBoxes(5).Text = clsExtended.FormatNumber(dBF + dHist + dAdd + dTransfer - dDisposal, False)
    End Sub

    ''' <summary>
    ''' The sub-category is checked before the period, so at most one box gets an error mark per
    ''' call. Both marks use the "InvalidName" message.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As M_QualifyingAndNon) As Boolean
        gf_Validate = True
        With inForm
            If .cmbSubCat.SelectedValue Is Nothing Then
                mdiMain.ErrorProvider.SetError(.cmbSubCat, clsError.resourcesError.GetString("InvalidName"))
                gf_Validate = False
            ElseIf .cmbPeriod.Text = "" Then
                mdiMain.ErrorProvider.SetError(.cmbPeriod, clsError.resourcesError.GetString("InvalidName"))
                gf_Validate = False
            End If
        End With
    End Function

    ''' <summary>Keeps the four rows (qualifying and non-qualifying, at cost and depreciation) of the sub-category and period.</summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As M_QualifyingAndNon, ByVal sSubCat As String, ByVal sPeriod As String) As Boolean
        Dim sSqlCmd As String
        Dim txtBoxes() As Control
        Try
            ' The choice is made once for all four rows. If any row exists for this sub-category
            ' and period, every one of the four is sent to the update procedure.
            sSqlCmd = If(gf_CheckRow(inForm, sSubCat, sPeriod) = 0, "Finproc_M_QualifyingAndNon_MainInsert", "Finproc_M_QualifyingAndNon_MainUpdate")
            ' The audit entry is written first. If it fails, nothing is saved and False is
            ' returned.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", inForm.cmbSubCat.Text, "", "", gCurrentYear, sPeriod, "", _
                                               If(sSqlCmd.EndsWith("Insert"), "Insert", "Update"), False) = False Then Return False
            For Each sDataType As String In New String() {"QUALIFYING", "NONQUALIFYING"}
                For Each sCodeType As String In New String() {"CSR", "AP"}
                    ' Only historical adjustment, additions and disposal are read from the boxes.
                    ' The b/f, transfer and c/f boxes are shown values and are not saved.
                    txtBoxes = Boxes(inForm, sDataType, sCodeType)
                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd,
                        New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear),
                        New SqlParameter("@FiscalMonth", sPeriod), New SqlParameter("@SubCategoryID", sSubCat),
                        New SqlParameter("@DataType", sDataType), New SqlParameter("@CodeType", sCodeType),
                        New SqlParameter("@HistoricalAdjustment", IsDBNumberNull(txtBoxes(1).Text)), New SqlParameter("@Addition", IsDBNumberNull(txtBoxes(2).Text)),
                        New SqlParameter("@Disposal", IsDBNumberNull(txtBoxes(4).Text)), New SqlParameter("@FinanceType", IsDBStrNull(inForm.cmbType.SelectedValue)), Nothing)
                Next
            Next
            gf_SaveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Counts every row of the sub-category and period, across both data types and both code types.
    ''' A result of 0 means the period has not been kept yet.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As M_QualifyingAndNon, ByVal sSubCat As String, ByVal sPeriod As String) As Integer
        Dim DS As DataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT COUNT(*) FROM M_QualifyingAndNon_Main WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear " &
                                                          "AND FiscalMonth = @FiscalMonth AND SubCategoryID = @SubCategoryID",
                                                          New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear),
                                                          New SqlParameter("@FiscalMonth", sPeriod), New SqlParameter("@SubCategoryID", sSubCat))
        Return CInt(DS.Tables(0).Rows(0)(0))
    End Function

    ''' <summary>
    ''' After the audit entry, one DELETE removes all rows of the sub-category and period, for both
    ''' data types and code types. Note that the period comes before the sub-category in this
    ''' signature.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByVal sPeriod As String, ByVal sSubCat As String, ByVal sFormName As String) As Boolean
        Try
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sSubCat, "", "", gCurrentYear, sPeriod, "", "Delete", False) = False Then Return False
            clsConnection.gf_ExecuteStoredProcedure(CommandType.Text, "DELETE FROM M_QualifyingAndNon_Main WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth AND SubCategoryID = @SubCategoryID",
                New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear),
                New SqlParameter("@FiscalMonth", sPeriod), New SqlParameter("@SubCategoryID", sSubCat))
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            ' The save check and the delete check both use the "SingleSetupTranx" rights of the
            ' user's group. Any exception reports the error and returns False.
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleSetupTranx", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
