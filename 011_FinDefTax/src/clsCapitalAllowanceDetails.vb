' Backs a capital allowance entry form. It fills the form's combo boxes and grids from SQL
' queries, loads a saved transaction's main, detail and sub-detail rows into the controls, checks
' the amounts, and saves or deletes the three-level record through stored procedures. Main rows
' are keyed by TrxID and detail rows by ItemNo, and each save writes one EXPENDITURE and one
' RESIDUAL sub-detail row for the chosen period. The form picks lookups by passing a string key to
' gf_RetrieveRecord. A "SubDetail" load sets the status that gf_SaveRecord later takes as
' RetStatus to choose between insert and update. Queries are built by concatenation, scoped by
' gCompanyID, and mostly by gCurrentYear, with quotes doubled through QuoteText.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class clsCapitalAllowanceDetails
    Inherits clsData

    ''' <summary>
    ''' Evaluated once when the instance is created, so getPrevYearTrxId keeps using this year for
    ''' the whole life of the instance, even if the current year changes later.
    ''' </summary>
    Dim PrevYear As String = retrievePreviousFinancialYear()

    ''' <summary>
    ''' Written by the sub-detail grid refresh from the detail row that matches the form's year, sub
    ''' category, description and header. All three become "" when no row matches, and the grid
    ''' query then filters on an empty ItemNo.
    ''' </summary>
    Public FItemNo As String
    Public FTrxID As String
    Public FsHead As String

    ''' <summary>
    ''' Empty override of the base member; the form-specific overload below does the work.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean
    End Function
    ''' <summary>
    ''' With bUpdateDesc False it loads every lookup list, selects the current year, handles the
    ''' period for yearly bookkeeping, then loads class rates, filters sub categories and zeroes the
    ''' amounts. With bUpdateDesc True it only reselects the summary tab and reloads the editable
    ''' header and description lists, so the other controls keep their contents.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Trx_CapitalAllowanceDetail, Optional ByRef bUpdateDesc As Boolean = False) As Boolean
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim sMsg As String = ""

            If bUpdateDesc = False Then

                ' The summary header filter lists each distinct header of this company. The combo
                ' is a DropDownList, so only existing headers can be chosen there.
                sSQL = "SELECT Distinct(Header) FROM Trx_CapitalAllowance_Main WITH (NOLOCK) " & _
                       "WHERE CompanyID = '" & gCompanyID & "'"
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cboHeader
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(0).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With

                ' Joining to sub categories means a category appears only if it has at least one
                ' sub category whose financing code is not 'FINTYPE3'. GROUP BY collapses the
                ' duplicates the join produces into one row per category, sorted by description.
                sSQL = "SELECT A.CategoryID, A.Description " & _
                            "FROM M_MainCategory A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON A.CategoryID=B.CategoryID " & _
                            "WHERE A.CompanyID='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                                   "      B.TypeOfFinancingCode<>'FINTYPE3'" & _
                            "GROUP BY A.CategoryID, A.Description ORDER BY A.Description"
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cboMCat
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(1).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With

                ' Filtered once, by whatever cboMCat holds right after binding, which is the first
                ' category in description order. This method does not refilter it when cboMCat
                ' changes later.
                sSQL = "SELECT SubCategoryID, Description FROM M_SubCategory WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & gCompanyID & "' AND CategoryID='" & QuoteText(inForm.cboMCat.SelectedValue) & "' AND " & _
                             "     TypeOfFinancingCode<>'FINTYPE3' " & _
                       "ORDER BY Description"

                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cboSCat
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(1).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With

                ' Fiscal years of the company, with gCurrentYear preselected. SelectedValue can
                ' only be assigned after ValueMember is set, which is why that line comes last in
                ' the block.
                sSQL = "SELECT FiscalYear FROM M_Year WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & gCompanyID & "'"

                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cmbYear
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(0).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString

                    .SelectedValue = gCurrentYear
                End With


                ' Periods come only from gCurrentYear. Casting FiscalMonth to int makes "10" sort
                ' after "9" rather than after "1".
                sSQL = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'" & _
                       "ORDER BY CAST(FiscalMonth AS int)"
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cmbPeriod
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(0).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With

                With inForm
                    ' For "YEAR" bookkeeping the period label and combo are hidden, and the combo
                    ' is set to the value from retrieveMaxPeriod(""), so saves and lookups still
                    ' carry a period.
                    If gTransactionYearType = "YEAR" Then
                        .cmbPeriod.Visible = False
                        .lblPeriod.Visible = False

                        .cmbPeriod.Text = retrieveMaxPeriod("")
                    Else
                        .cmbPeriod.Visible = True
                        .lblPeriod.Visible = True
                    End If

                End With

                ' Category list for the entry area, built like the summary category list above but
                ' bound to cmbMainCat.
                sSQL = "SELECT A.CategoryID, A.Description " & _
                           "FROM M_MainCategory A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON A.CategoryID=B.CategoryID " & _
                           "WHERE A.CompanyID='" & gCompanyID & " ' AND B.CompanyID='" & gCompanyID & "' AND " & _
                                  "      B.TypeOfFinancingCode<>'FINTYPE3' " & _
                           "GROUP BY A.CategoryID, A.Description ORDER BY A.Description"

                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cmbMainCat
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(1).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With


                ' Unlike cboSCat, this starts unfiltered across all categories. The "SubCategory"
                ' retrieve near the end of this method then narrows it to the category selected in
                ' cmbMainCat.
                sSQL = "SELECT SubCategoryID, Description FROM M_SubCategory WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & gCompanyID & "' AND " & _
                             "TypeOfFinancingCode<>'FINTYPE3' " & _
                       "ORDER BY Description"

                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cmbSubCat
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(1).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With

                With inForm
                    ' New entries start with the formula option ticked. The record loads in
                    ' retrieveFormRecord overwrite it from the stored UseFormula flag.
                    .chkUseFormula.Checked = True
                End With

            End If


            ' The 1 reaches SummarySelectTab as "1" through its String parameter, so the summary
            ' grid opens filtered by the header selected in cboHeader.
            inForm.chkHeader.Checked = True
            SummarySelectTab(inForm, 1)


            ' cmbHeader and cmbDescription use DropDown rather than DropDownList, so the user can
            ' type a new header or description while the lists offer existing ones. They sit
            ' outside the bUpdateDesc test, so every call reloads them.
            sSQL = "SELECT Distinct(Header) FROM Trx_CapitalAllowance_Main WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & gCompanyID & "'"
            objDS = gf_ExecuteDataset(sSQL)
            With inForm.cmbHeader
                .DropDownStyle = ComboBoxStyle.DropDown
                .DataSource = objDS.Tables(0)
                .DisplayMember = objDS.Tables(0).Columns(0).ToString
                .ValueMember = objDS.Tables(0).Columns(0).ToString
            End With
            sSQL = "SELECT Distinct(Description) FROM Trx_CapitalAllowance_Detail WITH (NOLOCK) " & _
                   "Where CompanyID = '" & gCompanyID & "' ORDER BY Description"
            objDS = gf_ExecuteDataset(sSQL)
            With inForm.cmbDescription
                .DropDownStyle = ComboBoxStyle.DropDown
                .DataSource = objDS.Tables(0)
                .DisplayMember = objDS.Tables(0).Columns(0).ToString
                .ValueMember = objDS.Tables(0).Columns(0).ToString
            End With

            If bUpdateDesc = False Then
                ' Class rates are read for gCurrentYear only. Before any class-specific lookup,
                ' the first row returned supplies the rates shown in txtIA and txtAA; with no rows
                ' both boxes keep their text.
                sSQL = "SELECT ClassID, Description, InitialAllowanceRate, AnnualAllowanceRate " & _
                       "FROM M_RateOfCapitalAllowance WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"

                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.cmbClassID
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = objDS.Tables(0)
                    .DisplayMember = objDS.Tables(0).Columns(1).ToString
                    .ValueMember = objDS.Tables(0).Columns(0).ToString
                End With
                If objDS.Tables(0).Rows.Count > 0 Then
                    inForm.txtIA.Text = objDS.Tables(0).Rows(0).Item("InitialAllowanceRate")
                    inForm.txtAA.Text = objDS.Tables(0).Rows(0).Item("AnnualAllowanceRate")
                End If

                ' When a class is selected, the "ClassId" branch of retrieveFormRecord reloads
                ' that class's two rates and refreshes the sub-detail grid.
                If Not inForm.cmbClassID.SelectedValue = Nothing Then
                    gf_RetrieveRecord(inForm, "FormData", , , inForm.cmbClassID.SelectedValue, "ClassId")
                End If

                ' Filters cmbSubCat to the selected main category, then sets the eight amount and
                ' balance boxes to zero for a fresh entry.
                gf_RetrieveRecord(inForm, "SubCategory")
                InitializeValue(inForm)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function
    ''' <summary>
    ''' Deletes one transaction for a period in a fixed order: read the sub category description for
    ''' the audit entry, write the audit row, then remove the sub-detail, detail and main rows by
    ''' TrxID. It returns False without deleting anything if the audit insert fails.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sTrxID As String, ByRef sFiscalMth As String, ByRef sFormName As String) As Boolean
        Try

            Dim sTransactionID As String = ""
            Dim sSQL As String = ""
            Dim paraTrxID As SqlParameter
            Dim paraFiscalMth As SqlParameter
            Dim strOldCol As String

            paraTrxID = New SqlParameter("@TrxID", SqlDbType.NVarChar, 20)
            paraFiscalMth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            paraTrxID.Value = sTrxID
            paraFiscalMth.Value = sFiscalMth

            ' Must run before the deletes, because it reaches the description through the
            ' sub-detail rows that are about to be removed. It yields "" when nothing matches and
            ' also when the read fails.
            strOldCol = gf_RetrieveRecord(sTrxID, sFiscalMth)

            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", strOldCol, "", "", gCurrentYear, sFiscalMth, "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' Removal runs from sub-detail to detail to main. If a later call throws, the rows
            ' already gone are the dependent ones, and the main row is kept. Only the sub-detail
            ' procedure gets the fiscal month; the detail and main procedures receive the TrxID
            ' alone.
            sSQL = "Finproc_Trx_CapitalAllowance_SubDetailDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, paraTrxID, paraFiscalMth)

            sSQL = "Finproc_Trx_CapitalAllowance_DetailDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, paraTrxID)

            sSQL = "Finproc_Trx_CapitalAllowance_MainDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, paraTrxID)
            ' Reached only when all three procedures return without throwing. Any exception goes
            ' to the handler and leaves the result at its default of False.
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function
    ''' <summary>
    ''' Saves the form as one main row, one detail row and two sub-detail rows. An empty sTrxID or
    ''' sItemNo means insert, and the new key comes back through an output parameter; a filled key
    ''' means update. For sub-detail rows, a known item is still inserted when RetStatus is "New",
    ''' the status retrieveFormRecord sets when the selected period has no rows yet.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sTrxID As String, _
                                          ByRef sItemNo As String, ByRef sPrevTrxID As String, _
                                          ByRef sPrevItemNo As String, Optional ByVal RetStatus As String = "") As Boolean
        Try
            Dim nRowCount As Integer
            Dim paraCompanyID As SqlParameter
            Dim paraSubCategoryID As SqlParameter
            Dim paraClassID As SqlParameter
            Dim paraYear As SqlParameter
            Dim paraMonth As SqlParameter
            Dim paraHeader As SqlParameter
            Dim paraTrxID As SqlParameter
            Dim paraItemNo As SqlParameter
            Dim paraDesc As SqlParameter
            Dim paraDateOfPurchase As SqlParameter
            Dim paraDataType As SqlParameter
            Dim paraHisAdju As SqlParameter
            Dim paraAdditions As SqlParameter
            Dim paraDisposal As SqlParameter
            Dim paraTrxIDRet As SqlParameter
            Dim paraItemNoRet As SqlParameter
            Dim paraUseFormula As SqlParameter
            Dim sSQL As String
            Dim strAction As String = ""
            Dim strOldCol As String = ""

            ' Each parameter object is created once and reused across the procedure calls.
            ' @CompanyID, @FiscalYear, @FiscalMonth and @SubCategoryID therefore carry identical
            ' values into the main, detail and sub-detail rows.
            paraTrxID = New SqlParameter("@TrxID", SqlDbType.NVarChar, 20)
            paraCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paraSubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            paraYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paraMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            paraHeader = New SqlParameter("@Header", SqlDbType.NVarChar, 100)
            paraClassID = New SqlParameter("@ClassID", SqlDbType.NVarChar, 20)
            paraItemNo = New SqlParameter("@ItemNo", SqlDbType.NVarChar, 20)
            paraDesc = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paraDateOfPurchase = New SqlParameter("@YearOfPurchase", SqlDbType.NVarChar, 4)
            paraDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            paraHisAdju = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            paraAdditions = New SqlParameter("@Additions", SqlDbType.Float)
            paraDisposal = New SqlParameter("@Disposal", SqlDbType.Float)
            paraTrxIDRet = New SqlParameter("@TrxIDRet", SqlDbType.NVarChar, 20)
            paraItemNoRet = New SqlParameter("@ItemNoRet", SqlDbType.VarChar, 20)
            paraUseFormula = New SqlParameter("@UseFormula", SqlDbType.Bit)


            ' Example: a new record with sTrxID "" calls MainInsert with @TrxID "" and @TrxIDRet
            ' as an output. An existing "T1" calls MainUpdate with @TrxID "T1", and the IIf below
            ' passes Nothing in place of the output parameter.
            If sTrxID = "" Then
                sSQL = "Finproc_Trx_CapitalAllowance_MainInsert"
                paraTrxIDRet.Direction = ParameterDirection.Output
                paraTrxID.Value = ""
            Else
                sSQL = "Finproc_Trx_CapitalAllowance_MainUpdate"
                paraTrxID.Value = sTrxID
            End If
            paraCompanyID.Value = gCompanyID
            ' The year always comes from gCurrentYear, not from cmbYear. The period and sub
            ' category come from the entry combos.
            paraYear.Value = gCurrentYear
            paraMonth.Value = inForm.cmbPeriod.SelectedValue
            paraSubCategoryID.Value = inForm.cmbSubCat.SelectedValue
            paraHeader.Value = inForm.cmbHeader.Text

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                      sSQL, paraCompanyID, paraYear, paraMonth, paraSubCategoryID, _
                                      paraHeader, paraTrxID, IIf(sTrxID = "", paraTrxIDRet, Nothing))

            'Sub Details
            paraClassID.Value = inForm.cmbClassID.SelectedValue

            ' On insert, the new TrxID read back from the output parameter replaces the "" in
            ' @TrxID. This ties the detail and sub-detail rows to the main row just created, so
            ' the main call must run first.
            If sTrxID = "" Then
                paraTrxID.Value = paraTrxIDRet.Value
            End If

            ' Same insert-or-update choice for the detail row, keyed by ItemNo, with a new ItemNo
            ' returned through @ItemNoRet.
            If sItemNo = "" Then
                sSQL = "Finproc_Trx_CapitalAllowance_DetailInsert"
                paraItemNoRet.Direction = ParameterDirection.Output
                paraItemNo.Value = ""
            Else
                sSQL = "Finproc_Trx_CapitalAllowance_DetailUpdate"
                paraItemNo.Value = sItemNo
            End If

            ' The detail row stores the class, the typed description, the purchase year text (at
            ' most 4 characters by the parameter size) and the formula flag.
            paraClassID.Value = inForm.cmbClassID.SelectedValue
            paraDesc.Value = inForm.cmbDescription.Text
            paraDateOfPurchase.Value = inForm.txtYearPurchase.Text
            paraUseFormula.Value = inForm.chkUseFormula.Checked

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                    sSQL, paraCompanyID, paraYear, paraMonth, paraSubCategoryID, _
                                    paraTrxID, paraClassID, paraDesc, paraDateOfPurchase, paraItemNo, IIf(sItemNo = "", paraItemNoRet, Nothing), paraUseFormula)

            ' Picks the sub-detail procedure and the audit action. A new item always inserts and
            ' takes its ItemNo from the detail call's output. A known item inserts only when
            ' RetStatus is "New" and updates otherwise.
            If sItemNo = "" Then
                sSQL = "Finproc_Trx_CapitalAllowance_SubDetailInsert"
                paraItemNo.Value = paraItemNoRet.Value
                strAction = "Insert"
            Else
                If RetStatus = "New" Then
                    sSQL = "Finproc_Trx_CapitalAllowance_SubDetailInsert"
                    strAction = "Insert"
                Else
                    sSQL = "Finproc_Trx_CapitalAllowance_SubDetailUpdate"
                    strAction = "Update"
                End If
                paraItemNo.Value = sItemNo
            End If

            ' The audit entry records the sub category text, year, period and chosen action. If it
            ' fails, the function returns False, but the main and detail calls above have already
            ' run.
            If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", _
                                        inForm.cmbSubCat.Text, "", "", _
                                        paraYear.Value, paraMonth.Value, strOldCol, strAction, False) Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' Two passes share one procedure name. Pass 1 writes the EXPENDITURE row from the
            ' txtQual* boxes and pass 2 writes the RESIDUAL row from the txtResi* boxes. The
            ' brought-forward balances are not sent.
            For nRowCount = 1 To 2
                Select Case nRowCount
                    Case 1

                        paraDataType.Value = "EXPENDITURE"
                        paraHisAdju.Value = IsDBNumberNull(inForm.txtQualiHistoricalAdj.Text)
                        paraAdditions.Value = IsDBNumberNull(inForm.txtQualAdditions.Text)
                        paraDisposal.Value = IsDBNumberNull(inForm.txtQualDisposal.Text)
                    Case 2
                        paraDataType.Value = "RESIDUAL"
                        paraHisAdju.Value = IsDBNumberNull(inForm.txtResiHistoricalAdj.Text)
                        paraAdditions.Value = IsDBNumberNull(inForm.txtResiAdditions.Text)
                        paraDisposal.Value = IsDBNumberNull(inForm.txtResiDisposal.Text)
                End Select

                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                            sSQL, paraCompanyID, paraYear, paraMonth, paraSubCategoryID, _
                                            paraTrxID, paraItemNo, paraDataType, paraHisAdju, paraAdditions, paraDisposal, Nothing)
            Next
            ' Reached only if every call above returned without throwing; otherwise the handler
            ' runs and the result stays False.
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Empty override returning Nothing; the overloads below serve this form.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function
    ''' <summary>
    ''' Dispatches on sRetrieveType: "FormData" loads a record by sType, "SubCategory" filters the
    ''' sub category list, "CAClass" reselects a class from an existing description, "NextPeriod"
    ''' advances the period, and "DataExits" and "PrevTrxID" look up keys. Those lookups write
    ''' through the ByRef sTrxID and sItemNo, so the caller's own variables receive the keys found.
    ''' Any other key does nothing.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sRetrieveType As String, _
                                                Optional ByRef sTrxID As String = "", Optional ByRef sItemNo As String = "", _
                                                Optional ByVal sClassID As String = "", Optional ByRef sType As String = "", _
                                                Optional ByRef DetPeriod As String = "", Optional ByRef sHeader As String = "", _
                                                Optional ByRef sRetStatus As String = "") As Boolean
        Try
            If sRetrieveType = "FormData" Then
                retrieveFormRecord(inForm, sTrxID, sItemNo, sClassID, sType, sHeader, DetPeriod, sRetStatus)
            ElseIf sRetrieveType = "SubCategory" Then
                ' Filtering is skipped when the main category combo has no selection, or when it
                ' still returns the bound row itself, whose ToString is the DataRowView type name,
                ' instead of a CategoryID.
                If inForm.cmbMainCat.SelectedValue Is Nothing Then Exit Function
                If inForm.cmbMainCat.SelectedValue.ToString.Equals("System.Data.DataRowView") = False Then
                    ' The filter receives the same 'FINTYPE3' code that the category queries in
                    ' gf_IntializeForm exclude.
                    Call FilterSubCategoryComboBox(inForm, inForm.cmbMainCat.SelectedValue, "FINTYPE3")
                End If
            ElseIf sRetrieveType = "CAClass" Then
                retrieveCAClass(inForm)
            ElseIf sRetrieveType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
            ElseIf sRetrieveType = "DataExits" Then
                checkDataExits(inForm, sTrxID, sItemNo)
            ElseIf sRetrieveType = "PrevTrxID" Then
                getPrevYearTrxId(inForm, sTrxID, sItemNo)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, flagging only that control on
    ''' the shared ErrorProvider. The provider is cleared first so markers from an earlier attempt
    ''' disappear.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Trx_CapitalAllowanceDetail) As Boolean
        Try
            gf_Validate = True

            mdiMain.ErrorProvider.Clear()

            If inForm.cmbHeader.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbHeader, clsError.resourcesError.GetString("BlankHeader"))
                gf_Validate = False
                Exit Function
            End If
            If inForm.cmbDescription.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbDescription, clsError.resourcesError.GetString("BlankDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' A disposal may not exceed what is available: brought forward plus historical
            ' adjustment plus additions. Example: BF 100, adjustment 0 and additions 30 give 130,
            ' so a disposal of 150 is rejected and 130 passes. The next check applies the same
            ' rule to the txtResi* boxes.
            If IsDBNumberNull(inForm.txtQualDisposal.Text) > IsDBNumberNull(inForm.txtQualiBalBF.Text) + _
               IsDBNumberNull(inForm.txtQualiHistoricalAdj.Text) + IsDBNumberNull(inForm.txtQualAdditions.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualDisposal, clsError.resourcesError.GetString("InvalidDisposal"))
                gf_Validate = False
                Exit Function
            End If
            If IsDBNumberNull(inForm.txtResiDisposal.Text) > IsDBNumberNull(inForm.txtResiBalBF.Text) + _
               IsDBNumberNull(inForm.txtResiHistoricalAdj.Text) + IsDBNumberNull(inForm.txtResiAdditions.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtResiDisposal, clsError.resourcesError.GetString("InvalidDisposal"))
                gf_Validate = False
                Exit Function
            End If
            ' The sign checks cover txtQualAdditions, txtQualDisposal and txtResiDisposal, in that
            ' order.
            If IsDBNumberNull(inForm.txtQualAdditions.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualAdditions, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If
            If IsDBNumberNull(inForm.txtQualDisposal.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualDisposal, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If
            If IsDBNumberNull(inForm.txtResiDisposal.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtResiDisposal, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Counts joined main, detail and sub-detail rows for the TrxID, and returns True only when the
    ''' count is exactly 2 and sPrevTrxID is not empty. The sub-detail join uses TrxID alone, so the
    ''' count is detail rows times sub-detail rows. One item with one EXPENDITURE and one RESIDUAL
    ''' row gives 2; adding a second period's pair gives 4 and returns False.
    ''' </summary>
    Public Function getCapitalAllowanceRecNo(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sTrxID As String, _
                                             ByRef sPrevTrxID As String) As Boolean
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim nRowCount As Integer

            sSQL = "SELECT Count(*) FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_Detail B WITH (NOLOCK) ON A.TrxID= B.TrxID " & _
                   "     INNER JOIN Trx_CapitalAllowance_SubDetail C WITH (NOLOCK) ON C.TrxID = B.TrxID WHERE A.TrxID='" & QuoteText(sTrxID) & "'"
            objDS = gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                If objDS.Tables(0).Rows.Count > 0 Then
                    nRowCount = .Rows(0).Item(0)
                End If
            End With
            If nRowCount = 2 And sPrevTrxID <> "" Then
                getCapitalAllowanceRecNo = True
            Else
                getCapitalAllowanceRecNo = False
            End If
        Catch ex As Exception
            ' Any failure, such as an unreadable count, reports through the handler and answers
            ' False.
            getCapitalAllowanceRecNo = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Using the typed description, finds the class already used for it in the same sub category
    ''' and year, and selects that class. When several classes exist, the first row returned wins;
    ''' when none exists, the selection is left as it was.
    ''' </summary>
    Private Sub retrieveCAClass(ByRef inform As Trx_CapitalAllowanceDetail)
        Try
            Dim sSQL As String
            Dim sDesc As String
            Dim objDS As DataSet

            sDesc = inform.cmbDescription.Text
            'sql injection fix
            sDesc = sDesc.Replace("'", "''")
            sSQL = "SELECT Distinct(ClassID) FROM Trx_CapitalAllowance_Detail WITH (NOLOCK) " & _
                   "WHERE SubCategoryID='" & QuoteText(inform.cmbSubCat.SelectedValue) & "' AND CompanyID='" & gCompanyID & "' AND " & _
                   "      FiscalYear='" & QuoteText(inform.cmbYear.SelectedValue) & "' AND Description='" & sDesc & "'"
            objDS = gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                If objDS.Tables(0).Rows.Count > 0 Then
                    inform.cmbClassID.SelectedValue = .Rows(0).Item("ClassID")
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a stored record into the form according to sType. "Detail" fills the header fields,
    ''' the item fields and the period grid. "SubDetail" does the same for one period, loads that
    ''' period's amounts, sets sRetStatus and asks the database for brought-forward balances.
    ''' "ClassId" only reloads the class rates and the grid. Any other sType does nothing.
    ''' </summary>
    Private Sub retrieveFormRecord(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sTrxID As String, ByRef sItemNo As String, _
                             ByRef sClassID As String, ByRef sType As String, ByRef sHeader As String, Optional ByRef sDetPeriod As String = "", _
                             Optional ByRef sRetStatus As String = "")
        Dim sSQL As String
        Dim objDS As DataSet
        Dim paraCompID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        Dim paraYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        Dim paraMonth As New SqlParameter("@sMonth", SqlDbType.NVarChar, 20)
        Dim paraItemNo As New SqlParameter("@sItemNo", SqlDbType.NVarChar, 20)
        ' The parameter named @sSubCategoryID is held in paraTrxID and is given the sub category
        ' value, not a TrxID.
        Dim paraTrxID As New SqlParameter("@sSubCategoryID", SqlDbType.NVarChar, 20)
        Dim paraHeader As New SqlParameter("@sHeader", SqlDbType.NVarChar, 100)
        Dim paraResBF As New SqlParameter("@sResBF", SqlDbType.Float)
        Dim paraQlyBF As New SqlParameter("@sQlyBF ", SqlDbType.Float)
        Dim paraTrxType As New SqlParameter("@sTransactionType", SqlDbType.NVarChar, 20)
        Dim sProc As String
        Dim strHead As String
        Dim strDesc As String

        strHead = sHeader
        'sql injection
        strHead = strHead.Replace("'", "''")
        strDesc = inForm.cmbDescription.Text
        strDesc = strDesc.Replace("'", "''")


        Try
            If sType = "Detail" Then
                ' The main row is joined to its sub category and main category, with the category
                ' join nested inside the sub category join. A row must match both the TrxID and
                ' the header passed in; when none matches, the combos keep their current values.
                sSQL = "SELECT B.CategoryID, A.SubCategoryID, A.FiscalMonth, A.FiscalYear, A.Header FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) " & _
                       "     INNER JOIN M_MainCategory C WITH (NOLOCK) ON " & _
                       "     B.CategoryID=C.CategoryID ON A.SubCategoryID = B.SubCategoryID WHERE A.TrxID ='" & QuoteText(sTrxID) & "' AND A.CompanyID ='" & gCompanyID & "' AND " & _
                       "      B.CompanyID='" & gCompanyID & "' AND C.CompanyID='" & gCompanyID & "' AND " & _
                       "      A.Header='" & strHead & "'"
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        inForm.cmbYear.SelectedValue = .Rows(0).Item("FiscalYear")
                        inForm.cmbMainCat.SelectedValue = .Rows(0).Item("CategoryID")
                        inForm.cmbSubCat.SelectedValue = .Rows(0).Item("SubCategoryID")
                        inForm.cmbHeader.SelectedValue = .Rows(0).Item("Header")
                        inForm.cmbPeriod.SelectedValue = .Rows(0).Item("FiscalMonth")
                    End If
                End With

                ' The detail row is joined to class rates on ClassID, with company filters. Only
                ' the first row returned supplies the class, purchase year, description, both
                ' rates and the formula flag.
                sSQL = "SELECT Distinct(A.ItemNo) AS ItemNo, A.Description, A.ClassID, A.YearOfPurchase, " & _
                       "       B.InitialAllowanceRate, B.AnnualAllowanceRate, A.UseFormula " & _
                       "FROM Trx_CapitalAllowance_Detail A WITH (NOLOCK) INNER JOIN M_RateOfCapitalAllowance B WITH (NOLOCK) ON B.ClassID=A.ClassID " & _
                       "WHERE A.TrxID ='" & QuoteText(sTrxID) & "' AND A.CompanyID ='" & gCompanyID & "' AND " & _
                       "      B.CompanyID='" & gCompanyID & "' "
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        inForm.cmbClassID.SelectedValue = .Rows(0).Item("ClassID")
                        inForm.txtYearPurchase.Text = .Rows(0).Item("YearOfPurchase")
                        inForm.cmbDescription.SelectedValue = .Rows(0).Item("Description")
                        inForm.txtIA.Text = .Rows(0).Item("InitialAllowanceRate")
                        inForm.txtAA.Text = .Rows(0).Item("AnnualAllowanceRate")
                        inForm.chkUseFormula.Checked = IsDBBitNull(.Rows(0).Item("UseFormula"))
                    End If
                End With

                ' The self-join pairs each period's EXPENDITURE row (A) with the RESIDUAL row (B)
                ' of the same TrxID and month, giving one grid line per period. Rows with month
                ' '99' are left out, and periods sort numerically. The year is taken from cmbYear,
                ' which was just set from the main row when one was found.
                sSQL = "SELECT A.ItemNo, A.FiscalYear,A.FiscalMonth,A.DataType, A.HistoricalAdjustment, " & _
                       "       A.Additions,A.Disposal,B.FiscalYear, B.FiscalMonth, B.DataType, B.HistoricalAdjustment, B.Additions, B.Disposal " & _
                       "FROM Trx_CapitalAllowance_SubDetail A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_SubDetail B WITH (NOLOCK) ON " & _
                       "     A.TrxID=B.TrxID AND A.FiscalMonth=B.FiscalMonth WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                       "      A.FiscalYear='" & QuoteText(inForm.cmbYear.SelectedValue) & "' AND A.DataType='EXPENDITURE' AND B.DataType='RESIDUAL' AND " & _
                       "      A.ItemNo='" & QuoteText(sItemNo) & "' AND A.FiscalMonth <> '99' " & _
                       "ORDER BY cast(A.FiscalMonth as int)"
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With inForm.dgCADetails
                    .DataSource = objDS.Tables(0)
                    .Refresh()

                    ' Filling a table from a query with repeated column names gives B's copies a
                    ' "1" suffix, such as FiscalYear1. These lookups by name depend on exactly the
                    ' columns and order of the SELECT above.
                    .Columns("ItemNo").Visible = False
                    .Columns("FiscalYear").Visible = False
                    .Columns("FiscalYear1").Visible = False
                    .Columns("FiscalMonth1").Visible = False
                    .Columns("DataType").Visible = False
                    .Columns("DataType1").Visible = False
                    .Columns("Additions1").Visible = False

                    .Columns("FiscalMonth").HeaderText = "Period"
                    .Columns("HistoricalAdjustment").HeaderText = "QE Historical Adjustment"
                    .Columns("HistoricalAdjustment1").HeaderText = "RE Historical Adjustment"
                    .Columns("Additions").HeaderText = "QE Additions"
                    .Columns("Disposal").HeaderText = "QE Disposal"
                    .Columns("Disposal1").HeaderText = "RE Disposal"

                End With

            ElseIf sType = "SubDetail" Then
                ' Same main-row lookup as the "Detail" branch, except the period combo is not set
                ' here; it is set further down from the sub-detail row.
                sSQL = "SELECT B.CategoryID, A.SubCategoryID, A.FiscalMonth, A.FiscalYear, A.Header FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) " & _
                       "     INNER JOIN M_MainCategory C WITH (NOLOCK) ON B.CategoryID=C.CategoryID ON A.SubCategoryID = B.SubCategoryID WHERE A.TrxID ='" & QuoteText(sTrxID) & "' AND A.CompanyID ='" & gCompanyID & "' AND " & _
                       "      B.CompanyID='" & gCompanyID & "' AND C.CompanyID='" & gCompanyID & "' AND " & _
                       "      A.Header='" & strHead & "'"
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        inForm.cmbYear.SelectedValue = .Rows(0).Item("FiscalYear")
                        inForm.cmbMainCat.SelectedValue = .Rows(0).Item("CategoryID")
                        inForm.cmbSubCat.SelectedValue = .Rows(0).Item("SubCategoryID")
                        inForm.cmbHeader.SelectedValue = .Rows(0).Item("Header")
                    End If
                End With
                ' The item is narrowed by description and header as well as TrxID, so the
                ' description typed in the form picks the item within the transaction.
                sSQL = "SELECT Distinct(A.ItemNo) AS ItemNo, A.Description, A.ClassID, A.YearOfPurchase, " & _
                       "       B.InitialAllowanceRate, B.AnnualAllowanceRate,A.UseFormula " & _
                       " FROM Trx_CapitalAllowance_Detail A WITH (NOLOCK) INNER JOIN M_RateOfCapitalAllowance B WITH (NOLOCK) ON " & _
                       "     B.ClassID=A.ClassID " & _
                       "     INNER JOIN Trx_CapitalAllowance_Main C WITH (NOLOCK) ON A.TrxID=C.TrxID WHERE A.TrxID ='" & QuoteText(sTrxID) & "' AND A.CompanyID ='" & gCompanyID & "' AND " & _
                       "      B.CompanyID='" & gCompanyID & "' AND A.Description='" & strDesc & "' AND " & _
                       "      C.Header='" & strHead & "' "
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        inForm.cmbClassID.SelectedValue = .Rows(0).Item("ClassID")
                        inForm.txtYearPurchase.Text = .Rows(0).Item("YearOfPurchase")
                        inForm.cmbDescription.SelectedValue = .Rows(0).Item("Description")
                        inForm.txtIA.Text = .Rows(0).Item("InitialAllowanceRate")
                        inForm.txtAA.Text = .Rows(0).Item("AnnualAllowanceRate")
                        inForm.chkUseFormula.Checked = IsDBBitNull(.Rows(0).Item("UseFormula"))
                    End If
                End With

                ' Zeroes every amount before loading, so a period with no saved rows shows zeros
                ' rather than values left from an earlier load.
                InitializeValue(inForm)

                sSQL = "SELECT * FROM Trx_CapitalAllowance_SubDetail WITH (NOLOCK) " & _
                       "WHERE TrxID ='" & QuoteText(sTrxID) & "' AND ItemNo='" & QuoteText(sItemNo) & "' AND CAST(FiscalMonth as int)='" & QuoteText(sDetPeriod) & "' AND " & _
                       "      FiscalYear='" & QuoteText(inForm.cmbYear.SelectedValue) & "' AND CompanyID='" & gCompanyID & "'"
                objDS.Dispose()
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        ' The period combo follows the stored row only when the period has rows;
                        ' otherwise it keeps its current selection.
                        inForm.cmbPeriod.SelectedValue = .Rows(0).Item("FiscalMonth")
                        Dim n As Integer

                        ' Each row is routed by DataType: EXPENDITURE fills the txtQual* boxes,
                        ' and any other type fills the txtResi* boxes. gf_SaveRecord writes one
                        ' row of each per period.
                        For n = 0 To .Rows.Count - 1
                            If .Rows(n).Item("DataType") = "EXPENDITURE" Then
                                inForm.txtQualiHistoricalAdj.Text = .Rows(n).Item("HistoricalAdjustment")
                                inForm.txtQualAdditions.Text = .Rows(n).Item("Additions")
                                inForm.txtQualDisposal.Text = .Rows(n).Item("Disposal")
                            Else
                                inForm.txtResiHistoricalAdj.Text = .Rows(n).Item("HistoricalAdjustment")
                                inForm.txtResiAdditions.Text = .Rows(n).Item("Additions")
                                inForm.txtResiDisposal.Text = .Rows(n).Item("Disposal")
                            End If
                        Next
                        ' "Update" makes gf_SaveRecord update this period's sub-detail rows. "New"
                        ' makes it insert them even though the item already exists.
                        sRetStatus = "Update"
                    Else
                        sRetStatus = "New"
                    End If
                End With

                ' The computation procedure takes the company, gCurrentYear (not cmbYear), the
                ' selected period, item, sub category, header and gTransactionYearType. It returns
                ' @sQlyBF and @sResBF as Float outputs, which fill txtQualiBalBF and txtResiBalBF,
                ' the figures gf_Validate uses in its disposal limits.
                sProc = "Finproc_Trx_CapitalAllowances_Details_Computation"
                paraCompID.Value = gCompanyID
                paraYear.Value = gCurrentYear
                paraMonth.Value = inForm.cmbPeriod.SelectedValue
                paraItemNo.Value = sItemNo
                paraTrxID.Value = inForm.cmbSubCat.SelectedValue
                paraHeader.Value = inForm.cmbHeader.Text
                paraResBF.Direction = ParameterDirection.Output
                paraQlyBF.Direction = ParameterDirection.Output
                paraTrxType.Value = gTransactionYearType
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                          sProc, paraCompID, paraYear, paraMonth, paraItemNo, paraTrxID, _
                                          paraHeader, paraResBF, paraQlyBF, paraTrxType)
                inForm.txtQualiBalBF.Text = paraQlyBF.Value
                inForm.txtResiBalBF.Text = paraResBF.Value

                ' Refreshes the period grid and the public FTrxID, FItemNo and FsHead fields for
                ' the description and header now on the form.
                NewSelectSubDatagrid_20_12_2006(inForm)

            ElseIf sType = "ClassId" Then
                ' Rates are looked up by class and company only. When several rate rows match, the
                ' first row returned is shown.
                sSQL = "select InitialAllowanceRate, AnnualAllowanceRate From M_RateOfCapitalAllowance  " & _
                       " WHERE ClassID ='" & QuoteText(sClassID) & "' AND CompanyID ='" & gCompanyID & "'"
                objDS = gf_ExecuteDataset(sSQL)
                With objDS.Tables(0)
                    If objDS.Tables(0).Rows.Count > 0 Then
                        inForm.txtIA.Text = .Rows(0).Item("InitialAllowanceRate")
                        inForm.txtAA.Text = .Rows(0).Item("AnnualAllowanceRate")
                    End If
                End With

                NewSelectSubDatagrid_20_12_2006(inForm)

            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turns any value into SQL string-literal text. Nothing becomes "" through Convert.ToString,
    ''' and each single quote is doubled, so it's becomes it''s. The callers add the surrounding
    ''' quotes.
    ''' </summary>
    Private Shared Function QuoteText(ByVal oValue As Object) As String
        Return Convert.ToString(oValue).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Resets all eight amount boxes to the text "0", including both brought-forward balances. This
    ''' gives the disposal checks and the save numeric text to read.
    ''' </summary>
    Private Sub InitializeValue(ByRef inform As Trx_CapitalAllowanceDetail)
        inform.txtQualiHistoricalAdj.Text = "0"
        inform.txtQualAdditions.Text = "0"
        inform.txtQualDisposal.Text = "0"
        inform.txtQualiBalBF.Text = "0"
        inform.txtResiHistoricalAdj.Text = "0"
        inform.txtResiAdditions.Text = "0"
        inform.txtResiDisposal.Text = "0"
        inform.txtResiBalBF.Text = "0"
    End Sub

    ''' <summary>
    ''' Finds the transaction and item already saved for the form's sub category, year, period and
    ''' description, and writes them into the ByRef keys. Both become "" when there is none, and
    ''' empty keys make gf_SaveRecord insert rather than update.
    ''' </summary>
    Private Sub checkDataExits(ByRef inform As Trx_CapitalAllowanceDetail, ByRef sTrxID As String, _
                               ByRef sItemNo As String)
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim strDesc As String

            strDesc = IsDBStrNull(inform.cmbDescription.Text)
            'sql injection
            strDesc = strDesc.Replace("'", "''")


            sSQL = "SELECT A.TrxID, B.ItemNo FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_Detail B WITH (NOLOCK) ON A.TrxID=B.TrxID " & _
                   "WHERE A.CompanyID= '" & gCompanyID & "' AND " & _
                   "      A.SubCategoryID='" & QuoteText(IsDBStrNull(inform.cmbSubCat.SelectedValue)) & "' AND " & _
                   "      A.FiscalYear='" & QuoteText(inform.cmbYear.SelectedValue) & "' AND " & _
                   "      CAST(A.FiscalMonth as int)='" & QuoteText(inform.cmbPeriod.SelectedValue) & "' AND B.Description ='" & strDesc & "'"
            objDS = gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                If .Rows.Count > 0 Then
                    sTrxID = .Rows(0).Item(0)
                    sItemNo = .Rows(0).Item(1)
                Else
                    sTrxID = ""
                    sItemNo = ""
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


    '***************************************************************************************************************************************
    ' Purpose: to retrieve last year's transaction id and item no
    '***************************************************************************************************************************************
    Private Sub getPrevYearTrxId(ByRef inform As Trx_CapitalAllowanceDetail, ByRef sTrxID As String, ByRef sItemNo As String)
        ' Same key lookup as checkDataExits, but searched in PrevYear and only among month '99'
        ' rows. The description is matched by the combo's selected list value rather than its
        ' typed text.
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim strDesc As String

            strDesc = IsDBStrNull(inform.cmbDescription.SelectedValue)
            'sql injection
            strDesc = strDesc.Replace("'", "''")


            sSQL = "SELECT A.TrxID,B.ItemNo FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_Detail B WITH (NOLOCK) ON A.TrxID=B.TrxID " & _
                   "WHERE A.CompanyID= '" & gCompanyID & "' AND " & _
                   "      A.SubCategoryID='" & QuoteText(IsDBStrNull(inform.cmbSubCat.SelectedValue)) & "' AND " & _
                   "A.FiscalYear='" & QuoteText(PrevYear) & "' AND " & _
                   "      CAST(A.FiscalMonth as int)='99' AND B.Description ='" & strDesc & "'"


            objDS = gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                If .Rows.Count > 0 Then
                    sTrxID = .Rows(0).Item(0)
                    sItemNo = .Rows(0).Item(1)
                Else
                    sTrxID = ""
                    sItemNo = ""
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the period combo to the month after the latest one saved for this description and sub
    ''' category in the current year, stopping at the maximum period.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Trx_CapitalAllowanceDetail)
        Try
            Dim sSQL As String
            Dim sDataSet As DataSet

            Dim sMaxMonth As String
            Dim nFiscalMonth As String
            Dim sDesc As String

            Dim sMaxPeriod As String

            sMaxPeriod = retrieveMaxPeriod("")

            sDesc = inform.cmbDescription.Text
            sDesc = sDesc.Replace("'", "''")

            ' MAX with no GROUP BY still returns one row, holding NULL when nothing matches. The
            ' IsDBNull test below therefore leaves the selection alone when there is no history.
            sSQL = "SELECT MAX(CAST(C.FiscalMonth AS int)) As MaxMonth FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) INNER JOIN (Trx_CapitalAllowance_Detail B WITH (NOLOCK) " & _
                        "     INNER JOIN Trx_CapitalAllowance_SubDetail C WITH (NOLOCK) ON C.TrxID=B.TrxID) ON A.TrxID=B.TrxID " & _
                        "WHERE A.CompanyID='" & gCompanyID & "' AND " & _
                        "B.CompanyID='" & gCompanyID & "' AND " & _
                        "      C.CompanyID='" & gCompanyID & "' AND " & _
                        "A.FiscalYear='" & gCurrentYear & "' AND " & _
                        "      B.Description='" & sDesc & "' AND " & _
                        "B.SubCategoryID='" & QuoteText(IsDBStrNull(inform.cmbSubCat.SelectedValue)) & "' AND " & _
                        "      CAST(B.FiscalMonth as int)<>'99'"

            sDataSet = gf_ExecuteDataset(sSQL)
            nFiscalMonth = inform.cmbPeriod.SelectedValue

            With sDataSet.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sMaxMonth = .Rows(0).Item("MaxMonth")
                        ' Example: with a latest month of "5" and a maximum period of "12",
                        ' CInt("5") + 1 selects 6; with a latest month of "12", the combo stays on
                        ' 12.
                        If Not sMaxMonth = sMaxPeriod Then
                            nFiscalMonth = CInt(sMaxMonth) + 1
                            inform.cmbPeriod.SelectedValue = nFiscalMonth
                        Else
                            inform.cmbPeriod.SelectedValue = sMaxMonth
                        End If


                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Counts sub-detail rows of any item for the given period, cmbYear and sub category, and
    ''' returns 0 when there are none or the query fails.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sFPeriod As String) As Integer
        'TSAdjustment for check any row on the subdetail to be first load the detail period.
        Try
            Dim sSQL As String
            Dim objDS As DataSet

            gf_CheckRow = 0
            sSQL = "SELECT * FROM Trx_CapitalAllowance_SubDetail WITH (NOLOCK) " & _
                "WHERE CAST(FiscalMonth as int)='" & QuoteText(sFPeriod) & "' AND FiscalYear='" & QuoteText(inForm.cmbYear.SelectedValue) & "' AND " & _
                "      CompanyID='" & gCompanyID & "' AND SubCategoryID='" & QuoteText(IsDBStrNull(inForm.cmbSubCat.SelectedValue)) & "'"

            objDS = gf_ExecuteDataset(sSQL)
            With objDS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        gf_CheckRow = .Rows.Count
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_CheckRow = 0
        End Try

    End Function

    'this is a new function, already develop and following the standard
    'but other form and function are using the old one
    'PREV FUNCITON NAME: SubDataGrid
    Public Sub NewSelectSubDatagrid_20_12_2006(ByRef inForm As Trx_CapitalAllowanceDetail)
        ' Works in two steps. First it finds the detail row for cmbYear, sub category, description
        ' and header and stores its keys in the public fields. Then it fills dgCADetails with that
        ' item's EXPENDITURE and RESIDUAL rows paired per period. The key lookup reads cmbYear,
        ' while the grid query reads gCurrentYear.
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim sDesc As String
            Dim sHeader As String
            Dim objDT As DataTable
            Dim objMyDS As FMergeControl.FMerge_DataGridView

            sDesc = inForm.cmbDescription.Text
            sDesc = sDesc.Replace("'", "''")
            sHeader = inForm.cmbHeader.Text
            sHeader = sHeader.Replace("'", "''")


            sSQL = "SELECT A.TrxID, A.ItemNo, B.Header FROM Trx_CapitalAllowance_Detail A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_Main B WITH (NOLOCK) ON " & _
                   "A.TrxID = B.TrxID WHERE A.FiscalYear = '" & QuoteText(inForm.cmbYear.SelectedValue) & "' AND " & _
                   "      A.CompanyID ='" & gCompanyID & "' AND " & _
                   "      A.SubCategoryID='" & QuoteText(IsDBStrNull(inForm.cmbSubCat.SelectedValue)) & "' AND " & _
                   "      A.Description='" & sDesc & "' AND B.Header='" & sHeader & "'"

            objDS = gf_ExecuteDataset(sSQL)
            objDT = objDS.Tables(0)
            ' Only the first matching detail row is used when several share the same year, sub
            ' category, description and header.
            If objDT.Rows.Count > 0 Then
                With objDT
                    FTrxID = .Rows(0).Item("TrxID")
                    FItemNo = .Rows(0).Item("ItemNo")
                    FsHead = .Rows(0).Item("Header")
                End With
            Else
                FTrxID = ""
                FItemNo = ""
                FsHead = ""
            End If

            ' Same pairing query as the "Detail" load in retrieveFormRecord. The suffixed column
            ' names hidden and labelled below must stay in step with its SELECT list.
            sSQL = "SELECT A.ItemNo, A.FiscalYear,A.FiscalMonth,A.DataType, A.HistoricalAdjustment, A.Additions,A.Disposal,B.FiscalYear, " & _
                       "       B.FiscalMonth, B.DataType, B.HistoricalAdjustment, B.Additions, B.Disposal " & _
                       "FROM Trx_CapitalAllowance_SubDetail A WITH (NOLOCK) INNER JOIN Trx_CapitalAllowance_SubDetail B WITH (NOLOCK) ON " & _
                       "     A.TrxID=B.TrxID AND A.FiscalMonth=B.FiscalMonth WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                       "      A.FiscalYear='" & gCurrentYear & "' AND A.DataType='EXPENDITURE' AND B.DataType='RESIDUAL' AND " & _
                       "      A.ItemNo='" & QuoteText(FItemNo) & "' AND CAST(A.FiscalMonth as int) <> '99' " & _
                       "ORDER BY cast(A.FiscalMonth as int)"


            objDS.Dispose()
            objDS = gf_ExecuteDataset(sSQL)
            objMyDS = inForm.dgCADetails
            With objMyDS
                .DataSource = objDS.Tables(0)
                .Columns("ItemNo").Visible = False
                .Columns("FiscalYear").Visible = False
                .Columns("FiscalYear1").Visible = False
                .Columns("FiscalMonth1").Visible = False
                .Columns("DataType").Visible = False
                .Columns("DataType1").Visible = False
                .Columns("Additions1").Visible = False

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("HistoricalAdjustment").HeaderText = "QE Historical Adjustment"
                .Columns("HistoricalAdjustment1").HeaderText = "RE Historical Adjustment"
                .Columns("Additions").HeaderText = "QE Additions"
                .Columns("Disposal").HeaderText = "QE Disposal"
                .Columns("Disposal1").HeaderText = "RE Disposal"
            End With
            objMyDS = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    'New code functions added on 9th Nov 2005

    Public Sub SummarySelectTab(ByRef inForm As Trx_CapitalAllowanceDetail, ByRef sType As String)
        ' Fills the summary grid with every main-and-detail pair of the current year outside month
        ' '99', with category names added. The rows are narrowed by sType: "1" header, "2" none,
        ' "3" main category and header, "4" main category, "5" sub category and header, "6" sub
        ' category. The header and categories come from the summary combos cboHeader, cboMCat and
        ' cboSCat.
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim sSubSQL As String
            Dim strHead As String

            sSubSQL = ""
            strHead = IsDBStrNull(inForm.cboHeader.SelectedValue)
            'sql injection
            strHead = strHead.Replace("'", "''")


            ' The column setup below finds TrxID, CompanyID, SubCategoryID, FiscalMonth and
            ' FiscalYear by name among the A.* columns, alongside the aliased category names.
            sSQL = "SELECT A.*, D.Description, D.ItemNo, C.Description AS MainCategory, B.Description AS SubCategory FROM Trx_CapitalAllowance_Main A WITH (NOLOCK) " & _
                   "INNER JOIN M_SubCategory B WITH (NOLOCK) ON A.SubcategoryID = B.SubCategoryID    " & _
                   "  INNER JOIN M_MainCategory C WITH (NOLOCK) ON B.CategoryID=C.CategoryID    " & _
                   "  INNER JOIN Trx_CapitalAllowance_Detail D WITH (NOLOCK) ON A.TrxID=D.TrxID WHERE A.CompanyID = '" & gCompanyID & "' AND " & _
                   "      D.CompanyID ='" & gCompanyID & "' AND " & _
                   "      B.CompanyID ='" & gCompanyID & "' AND " & _
                   "      C.CompanyID ='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear= '" & gCurrentYear & "' AND CAST(A.FiscalMonth as int)<> '99' "
            If sType = "1" Then
                sSubSQL = sSQL & "AND A.Header = '" & strHead & "' "
            ElseIf sType = "2" Then
                sSubSQL = sSQL
            ElseIf sType = "3" Then
                sSubSQL = sSQL & "AND C.CategoryID = '" & QuoteText(IsDBStrNull(inForm.cboMCat.SelectedValue)) & "' AND A.Header = '" & strHead & "' "
            ElseIf sType = "4" Then
                sSubSQL = sSQL & "AND C.CategoryID = '" & QuoteText(IsDBStrNull(inForm.cboMCat.SelectedValue)) & "' "
            ElseIf sType = "5" Then
                sSubSQL = sSQL & "AND A.SubCategoryID = '" & QuoteText(IsDBStrNull(inForm.cboSCat.SelectedValue)) & "' AND A.Header = '" & strHead & "' "
            ElseIf sType = "6" Then
                sSubSQL = sSQL & "AND A.SubCategoryID = '" & QuoteText(IsDBStrNull(inForm.cboSCat.SelectedValue)) & "' "
            End If
            sSQL = sSubSQL
            objDS = gf_ExecuteDataset(sSQL)
            With inForm.dgCapitalAllowance
                .DataSource = objDS.Tables(0)
                .Refresh()
                .Columns("FiscalYear").HeaderText = "Year"
                .Columns("MainCategory").HeaderText = "Main Category"
                .Columns("SubCategory").HeaderText = "Sub Category"

                .Columns("TrxID").Visible = False
                .Columns("CompanyID").Visible = False
                .Columns("SubCategoryID").Visible = False
                .Columns("ItemNo").Visible = False
                .Columns("FiscalMonth").Visible = False

                ' DisplayIndex is zero-based and only changes where the category columns are
                ' shown, not the order of columns in the table.
                .Columns("MainCategory").DisplayIndex = 5
                .Columns("SubCategory").DisplayIndex = 6
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    '***************************************************************************************************************************************
    ' Purpose: Retrieve the sub category description of a transaction from the database
    '
    ' Params/Args: sFinCode, sFiscalMonth
    ' Returns: String           Description, or "" when not found
    '***************************************************************************************************************************************
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        ' Returns the sub category description reached through the sub-detail rows with this
        ' TrxID, gCurrentYear and period, joined on sub category and company. An exception also
        ' yields "" without going through the error handler, so for gf_DeleteRecord a failed read
        ' looks the same as no match.
        Try
            Dim sSQL As String
            Dim objDS As DataSet
            Dim objDT As DataTable

            gf_RetrieveRecord = ""
            objDS = New DataSet

            sSQL = "SELECT DISTINCT Description FROM Trx_CapitalAllowance_SubDetail A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON " & _
                   "     A.SubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' AND TrxID = '" & QuoteText(sFinCode) & "' AND " & _
                   "      FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & QuoteText(sFiscalMonth) & "'"
            objDS = gf_ExecuteDataset(sSQL)

            With objDS
                ' Only the first description row is returned when more than one exists.
                If .Tables.Count > 0 Then
                    objDT = .Tables(0)
                    If objDT.Rows.Count > 0 Then
                        gf_RetrieveRecord = objDT.Rows(0).Item("Description")
                    End If
                End If
            End With
        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try
    End Function

    ''' <summary>
    ''' One permission entry, "SingleSetupTranx", decides both cases for UserGroupId: blnIsSave True
    ''' asks whether the group may save, and False asks whether it may delete. An exception is
    ''' reported and answers False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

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
