' Maintains finance lease creditor amounts per company, year, period, sub-category and item
' description, split by QUALIFYING/NONQUALIFYING and PRINCIPAL/INTERESTSUSPEND, and produces the
' matching report. Forms are passed late-bound as Object, so every method reaches named controls
' directly and needs them to exist on the form it gets. The entry-form gf_IntializeForm fills the
' grid and combos, and the public gf_RetrieveRecord dispatches to loading a record, filtering
' sub-categories or reloading item descriptions. gf_SaveRecord picks insert or update and makes
' four stored procedure calls; gf_DeleteRecord refuses when a previous-year period 99 row exists
' and audits after a successful delete. Company, year, period mode and user group come from shared
' globals such as gCompanyID, gCurrentYear and gTransactionYearType.
Imports System.Data
Imports System.Data.SqlClient
Imports FMergeControl

Public Class clsFinanceLeaseCreditor
    Inherits clsData


    ''' <summary>
    ''' The base-class overrides have empty bodies and so return False; the overloads below with
    ''' form and key arguments hold the working logic.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
    ''' <summary>
    ''' Entry-form initialiser. With bUpdateDesc False it fills the grid and all combos; with True
    ''' it refreshes only the grid and the item description list, leaving the year, period and
    ''' category selections as they are.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object, Optional ByRef bUpdateDesc As Boolean = False) As Boolean
        Try
            Dim dsGridview As DataSet
            Dim strselectCommand As String
            ' Save makes one call per DataType/CodeType pair, so the GROUP BY folds those rows
            ' into one grid row per item, sub-category, year and period. Period 99 rows are left
            ' out, and rows sort numerically by period, so 10 comes after 9 rather than after 1.
            strselectCommand = "SELECT A.ItemDescription," & _
                          " A.SubCategoryID," & _
                          " A.FiscalYear," & _
                          " A.FiscalMonth," & _
                          " C.Description AS MainCategory," & _
                          "        B.Description AS SubCategory" & _
                          " FROM M_FinanceLeaseCreditor A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON A.SubCategoryID=B.SubCategoryID " & _
                          "      INNER JOIN M_MainCategory C WITH (NOLOCK) ON B.CategoryID=C.CategoryID" & _
                          " WHERE A.CompanyID = '" & gCompanyID & "' " & _
                          " AND C.CompanyID='" & gCompanyID & "' AND       B.CompanyID='" & gCompanyID & "' AND A.FiscalYear= '" & gCurrentYear & "' AND       CAST(A.FiscalMonth as int) <> '99'" & _
                          " GROUP BY A.ItemDescription,A.SubCategoryID, A.FiscalYear, A.FiscalMonth,C.Description,B.Description" & _
                          " ORDER BY CAST(A.FiscalMonth as int)"

            ' The grid shows only the current year in gCurrentYear; the other years are not loaded
            ' here.
            dsGridview = clsConnection.gf_ExecuteDataset(strselectCommand)
            inForm.dgFinanceLeaseCreditor.DataSource = dsGridview.Tables(0)
            inForm.dgFinanceLeaseCreditor.Refresh()
            inForm.dgFinanceLeaseCreditor.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgFinanceLeaseCreditor.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgFinanceLeaseCreditor.Columns("ItemDescription").HeaderText = "Description"
            inForm.dgFinanceLeaseCreditor.Columns("MainCategory").HeaderText = "Main Category"
            inForm.dgFinanceLeaseCreditor.Columns("SubCategory").HeaderText = "Sub Category"
            inForm.dgFinanceLeaseCreditor.Columns("FiscalYear").DisplayIndex = 0
            inForm.dgFinanceLeaseCreditor.Columns("FiscalMonth").DisplayIndex = 1
            inForm.dgFinanceLeaseCreditor.Columns("ItemDescription").DisplayIndex = 2
            ' SubCategoryID stays bound to the grid but is hidden, so a selected row can still
            ' supply the key for retrieve and delete calls.
            inForm.dgFinanceLeaseCreditor.Columns("SubCategoryID").Visible = False

            ' The same DataSet variable is disposed and reassigned before each query, so each
            ' combo keeps its own table once bound.
            If bUpdateDesc = False Then
                dsGridview.Dispose()
                ' The year combo lists every year of the company and preselects gCurrentYear;
                ' loaded records disable it later, so edits stay in the current year.
                dsGridview = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
                inForm.cmbFinancialYear.DropDownStyle = ComboBoxStyle.DropDownList
                inForm.cmbFinancialYear.DataSource = dsGridview.Tables(0)
                inForm.cmbFinancialYear.DisplayMember = dsGridview.Tables(0).Columns(0).ToString()
                inForm.cmbFinancialYear.ValueMember = dsGridview.Tables(0).Columns(0).ToString()
                inForm.cmbFinancialYear.SelectedValue = gCurrentYear

                dsGridview.Dispose()
                ' Periods come from M_Period for the current year only, sorted as integers so the
                ' list reads 1, 2 … 10 rather than 1, 10, 2.
                dsGridview = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' order by CAST(FiscalMonth AS Integer) ")
                inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
                inForm.cmbPeriod.DataSource = dsGridview.Tables(0)
                inForm.cmbPeriod.DisplayMember = dsGridview.Tables(0).Columns(0).ToString()
                inForm.cmbPeriod.ValueMember = dsGridview.Tables(0).Columns(0).ToString()
                ' In YEAR mode the period choice is hidden and Text is set to the max period,
                ' which selects that list item, so saves and loads then work on that single
                ' period.
                If gTransactionYearType = "YEAR" Then
                    inForm.cmbPeriod.Visible = False
                    inForm.lblPeriod.Visible = False
                    ' In YEAR mode the save code still reads cmbPeriod.SelectedValue, so this Text
                    ' must match one of the listed periods or nothing is selected.
                    inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
                Else
                    inForm.cmbPeriod.Visible = True
                    inForm.lblPeriod.Visible = True
                End If
                dsGridview.Dispose()
                ' Only main categories having at least one FINTYPE3 sub-category are listed; GROUP
                ' BY removes duplicates when a main category has several such sub-categories.
                dsGridview = gf_ExecuteDataset("Select M_MainCategory.CategoryID, M_MainCategory.Description From M_MainCategory INNER JOIN M_SubCategory ON M_MainCategory.CategoryID=M_SubCategory.CategoryID Where M_MainCategory.CompanyID='" & gCompanyID & " ' AND M_SubCategory.CompanyID='" & _
                gCompanyID & "' AND M_SubCategory.TypeOfFinancingCode='FINTYPE3'GROUP BY M_MainCategory.CategoryID, M_MainCategory.Description ORDER BY M_MainCategory.Description")
                inForm.cmbMainCat.DropDownStyle = ComboBoxStyle.DropDownList
                inForm.cmbMainCat.DataSource = dsGridview.Tables(0)
                inForm.cmbMainCat.DisplayMember = dsGridview.Tables(0).Columns(1).ToString()
                inForm.cmbMainCat.ValueMember = dsGridview.Tables(0).Columns(0).ToString()
                inForm.cmbMainCat.Enabled = True
                dsGridview.Dispose()
                ' The sub-category list starts unfiltered; choosing a main category later narrows
                ' it through the SubCategory branch of gf_RetrieveRecord.
                dsGridview = gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & gCompanyID & "' AND TypeOfFinancingCode='FINTYPE3' ORDER BY Description")
                inForm.cmbSubCat.DropDownStyle = ComboBoxStyle.DropDownList
                inForm.cmbSubCat.DataSource = dsGridview.Tables(0)
                inForm.cmbSubCat.DisplayMember = dsGridview.Tables(0).Columns(1).ToString()
                inForm.cmbSubCat.ValueMember = dsGridview.Tables(0).Columns(0).ToString()
                inForm.cmbSubCat.Enabled = True
                inForm.cmbItemDesc.Enabled = True
            End If
            ' This runs in both modes, so after a save with bUpdateDesc True, newly typed item
            ' descriptions appear in the list.
            dsGridview.Dispose()
            dsGridview = gf_ExecuteDataset("Select Distinct(ItemDescription) FROM M_FinanceLeaseCreditor Where CompanyID = '" & gCompanyID & "' " & _
                        " ORDER BY ItemDescription")

            ' DropDown (not DropDownList) lets the user type a new description; gf_SaveRecord
            ' reads cmbItemDesc.Text, so a typed value is what gets stored.
            inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
            inForm.cmbItemDesc.DataSource = dsGridview.Tables(0)
            inForm.cmbItemDesc.DisplayMember = dsGridview.Tables(0).Columns(0).ToString()
            inForm.cmbItemDesc.ValueMember = dsGridview.Tables(0).Columns(0).ToString()
            ' Rebinds the item list to descriptions of the selected sub-category only, replacing
            ' the company-wide list bound just above while keeping its DisplayMember, since both
            ' tables use the column name ItemDescription.
            retrieveItemDescription(inForm, inForm.cmbSubCat.SelectedValue)


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function
    ''' <summary>
    ''' Report-form initialiser: fills the From/To main and sub-category combos and the period combo
    ''' used by gf_LoadReport.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Try
            clsCloseButtonRemove.Disable(inForm)
            Dim dsCombobox As DataSet
            ' Same main-category query as the entry form, but ordered by CategoryID instead of
            ' Description.
            dsCombobox = gf_ExecuteDataset("Select M_MainCategory.CategoryID, M_MainCategory.Description From M_MainCategory INNER JOIN M_SubCategory ON M_MainCategory.CategoryID=M_SubCategory.CategoryID Where M_MainCategory.CompanyID='" & gCompanyID & " ' AND M_SubCategory.CompanyID='" & _
                  gCompanyID & "' AND M_SubCategory.TypeOfFinancingCode='FINTYPE3'GROUP BY M_MainCategory.CategoryID, M_MainCategory.Description ORDER BY M_MainCategory.CategoryID")
      
            inForm.cmbFromMainCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromMainCat.DataSource = dsCombobox.Tables(0)
            inForm.cmbFromMainCat.DisplayMember = dsCombobox.Tables(0).Columns(1).ToString()
            inForm.cmbFromMainCat.ValueMember = dsCombobox.Tables(0).Columns(0).ToString()

            ' A separate BindingContext keeps the To combo's position independent of the From
            ' combo; both are bound to one table, and sharing a context would make them move
            ' together.
            inForm.cmbToMainCat.BindingContext = New BindingContext
            inForm.cmbToMainCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToMainCat.DataSource = dsCombobox.Tables(0)
            inForm.cmbToMainCat.DisplayMember = dsCombobox.Tables(0).Columns(1).ToString()
            inForm.cmbToMainCat.ValueMember = dsCombobox.Tables(0).Columns(0).ToString()

            dsCombobox.Dispose()

            dsCombobox = gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & gCompanyID & "' AND TypeOfFinancingCode='FINTYPE3' ORDER BY Description")
            inForm.cmbFromSubCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromSubCat.DataSource = dsCombobox.Tables(0)
            inForm.cmbFromSubCat.DisplayMember = dsCombobox.Tables(0).Columns(1).ToString()
            inForm.cmbFromSubCat.ValueMember = dsCombobox.Tables(0).Columns(0).ToString()

            ' Same reason as for cmbToMainCat: without its own BindingContext, changing the From
            ' sub-category would also change the To one.
            inForm.cmbToSubCat.BindingContext = New BindingContext
            inForm.cmbToSubCat.DataSource = dsCombobox.Tables(0)
            inForm.cmbToSubCat.DisplayMember = dsCombobox.Tables(0).Columns(1).ToString()
            inForm.cmbToSubCat.ValueMember = dsCombobox.Tables(0).Columns(0).ToString()
            inForm.cmbToSubCat.DropDownStyle = ComboBoxStyle.DropDownList
            dsCombobox.Dispose()

            ' The report's period list is for gCurrentYear, ordered numerically; gf_LoadReport
            ' sends the selected value as @sPeriod.
            dsCombobox = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' ORDER BY CAST(FiscalMonth as int)")
            inForm.cmbFromPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromPeriod.DataSource = dsCombobox.Tables(0)
            inForm.cmbFromPeriod.DisplayMember = dsCombobox.Tables(0).Columns(0).ToString()
            inForm.cmbFromPeriod.ValueMember = dsCombobox.Tables(0).Columns(0).ToString()

            ' In YEAR mode the period combo and its label are hidden and the max period is
            ' selected through Text, so the report always runs for that period.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbFromPeriod.Visible = False
                inForm.cmbFromPeriod.Text = clsExtended.retrieveMaxPeriod("")
                inForm.Label1.Visible = False
            Else
                inForm.cmbFromPeriod.Visible = True
                inForm.Label1.Visible = True
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one item's row for a period of the current year through
    ''' Finproc_M_FinanceLeaseCreditorDelete. Returns True only when the previous-year check passes,
    ''' the procedure reports success and the audit insert succeeds; any exception returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sItemDesc As String, ByRef sFiscalPeriod As String, ByRef sSubCategory As String, ByRef sFormName As String) As Boolean
        Try
            Dim sp_Parameter_CompanyID As SqlParameter
            Dim sp_Parameter_FiscalYear As SqlParameter
            Dim sp_Parameter_FiscalPeriod As SqlParameter
            Dim sp_Parameter_SubCategoryID As SqlParameter
            Dim sp_Parameter_ItemDescription As SqlParameter
            Dim sp_Parameter_ReturnResult As SqlParameter
            Dim sProcedure_Name As String
            Dim sNewRecords As String = ""
            Dim sOldRecord As String = ""
            ' Starts as True so that reaching the end without an early exit means success.
            gf_DeleteRecord = True
            ' A period 99 row for the same item and sub-category in the previous year blocks the
            ' delete and shows the DeleteFinanceLeaseRepayment message.
            If CheckPreviousYear(sSubCategory, sItemDesc) = True Then
                gclsError.gf_ErrorHandler("DeleteFinanceLeaseRepayment", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The sub-category description is read before the delete, because the rows it joins on
            ' are gone afterwards; it becomes the old-record text in the audit entry.
            sOldRecord = gf_RetrieveRecord(sSubCategory, sItemDesc, sFiscalPeriod)

            ' Parameter sizes here (year 4, month 2 characters) are narrower than those used by
            ' gf_SaveRecord (20 each); values longer than that are cut to the declared size.
            sProcedure_Name = "Finproc_M_FinanceLeaseCreditorDelete"
            sp_Parameter_CompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sp_Parameter_FiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 4)
            sp_Parameter_FiscalPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            sp_Parameter_SubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            sp_Parameter_ItemDescription = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            sp_Parameter_ReturnResult = New SqlParameter("@bReturnResult", SqlDbType.Bit)
            sp_Parameter_CompanyID.Value = gCompanyID
            sp_Parameter_FiscalYear.Value = gCurrentYear
            sp_Parameter_FiscalPeriod.Value = sFiscalPeriod
            sp_Parameter_SubCategoryID.Value = sSubCategory
            sp_Parameter_ItemDescription.Value = sItemDesc
            sp_Parameter_ReturnResult.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcedure_Name, sp_Parameter_CompanyID, sp_Parameter_FiscalYear, sp_Parameter_FiscalPeriod, sp_Parameter_SubCategoryID, sp_Parameter_ItemDescription, sp_Parameter_ReturnResult)
            ' A True output bit marks failure. The function then returns False without writing
            ' the audit entry below.
            If sp_Parameter_ReturnResult.Value = True Then
                gclsError.gf_ErrorHandler("FinanceLeaseDeteleFailed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                gf_DeleteRecord = False
                Exit Function
            End If
            ' The audit entry is written only after the delete succeeded; a failed audit insert
            ' makes the method return False although the row is already deleted.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sOldRecord, "", sItemDesc, gCurrentYear, sFiscalPeriod, sNewRecords, "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Saves the four amount sets shown on the form for one item, sub-category and period. The
    ''' existence check uses the arguments, while the values sent come from the form's controls, so
    ''' callers must pass the same selection the form shows.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sItemDesc As String, ByRef sSubCategory As String, ByRef sFiscalMonth As String) As Boolean
        Try
            Dim dsSave As DataSet
            Dim sp_Parameter_ItemDescription As SqlParameter
            Dim sp_Parameter_DataType As SqlParameter
            Dim sp_Parameter_CodeType As SqlParameter
            Dim sp_Parameter_CompanyID As SqlParameter
            Dim sp_Parameter_FiscalYear As SqlParameter
            Dim sp_Parameter_FiscalMonth As SqlParameter
            Dim sp_Parameter_SubCategoryID As SqlParameter
            Dim sp_Parameter_HistoricalAdjustment As SqlParameter
            Dim sp_Parameter_Addition As SqlParameter
            Dim sp_Parameter_Repayment As SqlParameter
            Dim sp_Parameter_Settlement As SqlParameter
            Dim sProcedure_Name As String
            Dim sRecordType As String = ""
            Dim sNewRecords As String = ""
            Dim sOldRecord As String
            sOldRecord = ""
            sp_Parameter_CompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sp_Parameter_FiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sp_Parameter_FiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sp_Parameter_ItemDescription = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            sp_Parameter_SubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            sp_Parameter_DataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            sp_Parameter_CodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            sp_Parameter_HistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 100)
            sp_Parameter_Addition = New SqlParameter("@Addition", SqlDbType.NVarChar, 100)
            sp_Parameter_Repayment = New SqlParameter("@Repayment", SqlDbType.NVarChar, 100)
            sp_Parameter_Settlement = New SqlParameter("@Settlement", SqlDbType.NVarChar, 100)

            ' Quotes in the description are doubled so a value like O'Brien stays inside the SQL
            ' string literal.
            Dim sItem = sItemDesc
            sItem = sItem.Replace("'", "''")
            dsSave = gf_ExecuteDataset("Select * From M_FinanceLeaseCreditor Where CompanyID ='" & gCompanyID & "' AND ItemDescription = '" & sItem & "' AND SubCategoryID ='" & EscapeQuotes(sSubCategory) & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth as int) ='" & EscapeQuotes(sFiscalMonth) & "'")

            ' Any existing row for this key selects the Update procedure; otherwise Insert. The
            ' same choice is used for all four calls below.
            If dsSave.Tables(0).Rows.Count > 0 Then
                sProcedure_Name = "Finproc_M_FinanceLeaseCreditorUpdate"
                sRecordType = "Update"
            Else
                sProcedure_Name = "Finproc_M_FinanceLeaseCreditorInsert"
                sRecordType = "Insert"
            End If

            ' Year always comes from gCurrentYear, not from cmbFinancialYear, so a save goes into
            ' the current year whatever the year combo shows.
            sp_Parameter_CompanyID.Value = gCompanyID
            sp_Parameter_FiscalYear.Value = gCurrentYear
            sp_Parameter_FiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            sp_Parameter_ItemDescription.Value = inForm.cmbItemDesc.Text
            sp_Parameter_SubCategoryID.Value = inForm.cmbSubCat.SelectedValue

            ' The audit entry is written before any amount is saved; if it fails, the method
            ' returns False and nothing is written.
            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", inForm.cmbSubCat.Text, "", inForm.cmbItemDesc.Text, sp_Parameter_FiscalYear.Value, sp_Parameter_FiscalMonth.Value, sNewRecords, sRecordType, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' One stored procedure call per combination: 1 QUALIFYING/INTERESTSUSPEND, 2
            ' NONQUALIFYING/INTERESTSUSPEND, 3 QUALIFYING/PRINCIPAL, 4 NONQUALIFYING/PRINCIPAL.
            ' The parameter objects are reused, so only DataType, CodeType and the four amounts
            ' change between calls.
            For i = 1 To 4
                Select Case i
                    Case 1
                        sp_Parameter_DataType.Value = "QUALIFYING"
                        sp_Parameter_CodeType.Value = "INTERESTSUSPEND"
                        ' Each amount box goes through clsExtended.IsDBNumberNull before being
                        ' sent, and the same function is used by gf_Validate for its checks.
                        sp_Parameter_HistoricalAdjustment.Value = clsExtended.IsDBNumberNull(inForm.txtQualiISHistoricalAdj.Text)
                        sp_Parameter_Addition.Value = clsExtended.IsDBNumberNull(inForm.txtQualiISAdditions.Text)
                        sp_Parameter_Repayment.Value = clsExtended.IsDBNumberNull(inForm.txtQualiISRepayment.Text)
                        sp_Parameter_Settlement.Value = clsExtended.IsDBNumberNull(inForm.txtQualiISSettlement.Text)
                    Case 2
                        sp_Parameter_DataType.Value = "NONQUALIFYING"
                        sp_Parameter_CodeType.Value = "INTERESTSUSPEND"
                        sp_Parameter_HistoricalAdjustment.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiISHistoricalAdj.Text)
                        sp_Parameter_Addition.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiISAdditions.Text)
                        sp_Parameter_Repayment.Value = clsExtended.IsDBNumberNull(inForm.txtNonISRepayment.Text)
                        sp_Parameter_Settlement.Value = clsExtended.IsDBNumberNull(inForm.txtNonISSettlement.Text)
                    Case 3
                        sp_Parameter_DataType.Value = "QUALIFYING"
                        sp_Parameter_CodeType.Value = "PRINCIPAL"
                        sp_Parameter_HistoricalAdjustment.Value = clsExtended.IsDBNumberNull(inForm.txtQualiPPHistoricalAdj.Text)
                        sp_Parameter_Addition.Value = clsExtended.IsDBNumberNull(inForm.txtQualiPPAdditions.Text)
                        sp_Parameter_Repayment.Value = clsExtended.IsDBNumberNull(inForm.txtQualiPPRepayment.Text)
                        sp_Parameter_Settlement.Value = clsExtended.IsDBNumberNull(inForm.txtQualiPPSettlement.Text)
                    Case 4
                        sp_Parameter_DataType.Value = "NONQUALIFYING"
                        sp_Parameter_CodeType.Value = "PRINCIPAL"
                        sp_Parameter_HistoricalAdjustment.Value = clsExtended.IsDBNumberNull(inForm.txtNonPPHistoricalAdj.Text)
                        sp_Parameter_Addition.Value = clsExtended.IsDBNumberNull(inForm.txtNonPPAdditions.Text)
                        sp_Parameter_Repayment.Value = clsExtended.IsDBNumberNull(inForm.txtNonPPRepayment.Text)
                        sp_Parameter_Settlement.Value = clsExtended.IsDBNumberNull(inForm.txtNonPPSettlement.Text)
                End Select
                ' The calls are not grouped in a transaction here, so an exception on a later pass
                ' leaves the earlier passes saved.
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcedure_Name, sp_Parameter_CompanyID, sp_Parameter_FiscalYear, sp_Parameter_FiscalMonth, sp_Parameter_ItemDescription _
                                          , sp_Parameter_SubCategoryID, sp_Parameter_DataType, sp_Parameter_CodeType, sp_Parameter_HistoricalAdjustment, sp_Parameter_Addition, sp_Parameter_Repayment _
                                          , sp_Parameter_Settlement)
            Next
            ' Set only after all four calls, so an exception returns the default False.
            gf_SaveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Dispatches on sRetrieveType: "FormData" loads a record into the form, "SubCategory" filters
    ''' the sub-category combo by the chosen main category, "ItemDescription" reloads the item list.
    ''' Other values do nothing. sNextPeriod goes on to retrieveFormRecord, where "NextPeriod"
    ''' advances the period first.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sItemDesc As String, ByRef sSubCategory As String, ByRef sFiscalMonth As String, ByRef sRetrieveType As String, Optional ByVal sNextPeriod As String = "") As Boolean
        Try
            If sRetrieveType = "FormData" Then
                retrieveFormRecord(inForm, sItemDesc, sSubCategory, sFiscalMonth, sNextPeriod)
            ElseIf sRetrieveType = "SubCategory" Then
                ' While a combo is being bound, SelectedValue can still be the row object rather
                ' than the ID, which prints as System.Data.DataRowView; filtering is skipped in
                ' that state.
                If Not inForm.cmbMainCat.SelectedValue.ToString.Equals("System.Data.DataRowView") Then
                    clsExtended.FilterFinanceTypeSubCatComboBox(inForm, CType(inForm.cmbMainCat.SelectedValue, String))
                End If

            ElseIf sRetrieveType = "ItemDescription" Then
                retrieveItemDescription(inForm, sSubCategory)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads one item's period into the form: brought-forward balances, the stored amounts and the
    ''' carried-forward balance for each of the four DataType/CodeType sets.
    ''' </summary>
    Private Sub retrieveFormRecord(ByRef inForm As Object, ByRef sItemDesc As String, ByRef sSubCategory As String, ByRef sFiscalMonth As String, ByRef sRetType As String)
        Try
            Dim dsForm As DataSet
            Dim dTableForm As DataTable
            Dim sSElect As String
            Dim sPreviousYear As String
            Dim dbQualiAmount As Double
            Dim dbNonQualiAmount As Double
            Dim dbCSQualiAmt As Double
            Dim dbNonCSQualiAmt As Double
            Dim iRowCount As Integer
            Dim iColumnCount As Integer
            Dim iRepeatFor As Integer
            ' When asked for the next period, the period combo is moved first and sFiscalMonth is
            ' overwritten from it; because sFiscalMonth is ByRef, the caller's variable changes
            ' too.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFiscalMonth = inForm.cmbPeriod.SelectedValue
            End If
            ' Brought-forward starts from the previous year's period 99 rows; each BalBF is
            ' Addition + HistoricalAdjustment − Repayment − Settlement summed per DataType and
            ' CodeType.
            sPreviousYear = clsExtended.retrievePreviousFinancialYear()
            Dim sItem = sItemDesc
            sItem = sItem.Replace("'", "''")
            sSElect = "SELECT SUM(Addition+HistoricalAdjustment-Repayment-Settlement) As BalBF, DataType, CodeType" & _
            " FROM Select_FinanceLeaseCreditor WITH (NOLOCK)" & _
            " WHERE CompanyID ='" & gCompanyID & "'" & _
            " AND FiscalYear ='" & sPreviousYear & "'" & _
            " AND       SubCategoryID ='" & EscapeQuotes(sSubCategory) & "'" & _
             " AND CAST(FiscalMonth AS int) ='99'" & _
            " AND       ItemDescription ='" & sItem & "'" & _
            " GROUP BY CodeType, DataType"

            dsForm = gf_ExecuteDataset(sSElect)
            dTableForm = dsForm.Tables(0)

            ' Any CodeType other than INTERESTSUSPEND is treated as PRINCIPAL. The variable names
            ' do not match their boxes: dbCSQualiAmt feeds txtQualiISBalBF, dbQualiAmount
            ' txtNonQualiISBalBF, dbNonCSQualiAmt txtQualiPPBalBF and dbNonQualiAmount
            ' txtNonPPBalBF.
            If dTableForm.Rows.Count > 0 Then
                For iRowCount = 0 To dTableForm.Rows.Count - 1
                    If dTableForm.Rows(iRowCount).Item("CodeType") = "INTERESTSUSPEND" Then
                        If dTableForm.Rows(iRowCount).Item("DataType") = "QUALIFYING" Then
                            dbCSQualiAmt = dTableForm.Rows(iRowCount).Item("BalBF")
                        Else
                            dbQualiAmount = dTableForm.Rows(iRowCount).Item("BalBF")

                        End If
                    Else
                        If dTableForm.Rows(iRowCount).Item("DataType") = "QUALIFYING" Then
                            dbNonCSQualiAmt = dTableForm.Rows(iRowCount).Item("BalBF")
                        Else
                            dbNonQualiAmount = dTableForm.Rows(iRowCount).Item("BalBF")
                        End If
                    End If
                Next
            End If

            dTableForm = Nothing
            ' Adds the current-year movement of every period before the selected one. The quoted
            ' month is compared as an integer, so for period 3 the periods 1 and 2 are included
            ' and 3 is not.
            sSElect = "SELECT SUM(Addition+HistoricalAdjustment-Repayment-Settlement) As BalBF, DataType, CodeType" & _
            " FROM Select_FinanceLeaseCreditor WITH (NOLOCK)" & _
             " WHERE CompanyID ='" & gCompanyID & "'" & _
             " AND FiscalYear ='" & gCurrentYear & "'" & _
             " AND       SubCategoryID ='" & EscapeQuotes(sSubCategory) & "'" & _
             " AND CAST(FiscalMonth AS int) <'" & EscapeQuotes(sFiscalMonth) & "'" & _
             " AND       ItemDescription ='" & sItem & "'" & _
             " GROUP BY CodeType, DataType"

            dsForm = gf_ExecuteDataset(sSElect)
            dTableForm = dsForm.Tables(0)

            ' Here += adds to the previous-year base. Example: previous-year period 99 balance
            ' 1000 plus periods 1–2 giving 200 yields BalBF 1200 for period 3; a set with no rows
            ' in either query stays 0.
            If dTableForm.Rows.Count > 0 Then
                For iRepeatFor = 0 To dTableForm.Rows.Count - 1
                    If dTableForm.Rows(iRepeatFor).Item("CodeType") = "INTERESTSUSPEND" Then
                        If dTableForm.Rows(iRepeatFor).Item("DataType") = "QUALIFYING" Then
                            dbCSQualiAmt += dTableForm.Rows(iRepeatFor).Item("BalBF")
                        Else
                            dbQualiAmount += dTableForm.Rows(iRepeatFor).Item("BalBF")
                        End If
                    Else
                        If dTableForm.Rows(iRepeatFor).Item("DataType") = "QUALIFYING" Then
                            dbNonCSQualiAmt += dTableForm.Rows(iRepeatFor).Item("BalBF")
                        Else
                            dbNonQualiAmount += dTableForm.Rows(iRepeatFor).Item("BalBF")
                        End If
                    End If
                Next
            End If
            dTableForm = Nothing
            inForm.txtQualiPPBalBF.Text = dbNonCSQualiAmt
            inForm.txtNonPPBalBF.Text = dbNonQualiAmount
            inForm.txtQualiISBalBF.Text = dbCSQualiAmt
            inForm.txtNonQualiISBalBF.Text = dbQualiAmount

            ' Reads the stored rows for the selected period itself, one per DataType/CodeType
            ' pair, to fill the editable amounts.
            sSElect = "SELECT * FROM Select_FinanceLeaseCreditor WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND       SubCategoryID ='" & EscapeQuotes(sSubCategory) & "' AND CAST(FiscalMonth as int)='" & EscapeQuotes(sFiscalMonth) & "' AND       ItemDescription ='" & sItem & "'"
            dsForm.Dispose()
            dsForm = gf_ExecuteDataset(sSElect)

            dTableForm = dsForm.Tables(0)

            ' When rows exist, the combos are moved to the record's values and the year combo is
            ' locked, since saving always uses gCurrentYear.
            If dTableForm.Rows.Count > 0 Then
                inForm.cmbMainCat.SelectedValue = dTableForm.Rows(0).Item("CategoryID")
                inForm.cmbSubCat.SelectedValue = dTableForm.Rows(0).Item("SubCategoryID")
                inForm.cmbPeriod.SelectedValue = dTableForm.Rows(0).Item("FiscalMonth")
                inForm.cmbItemDesc.SelectedValue = dTableForm.Rows(0).Item("ItemDescription")
                inForm.cmbFinancialYear.Enabled = False

                For iColumnCount = 0 To dTableForm.Rows.Count - 1
                    If dTableForm.Rows(iColumnCount).Item("CodeType") = "PRINCIPAL" Then
                        If dTableForm.Rows(iColumnCount).Item("DataType") = "QUALIFYING" Then
                            inForm.txtQualiPPHistoricalAdj.Text = dTableForm.Rows(iColumnCount).Item("HistoricalAdjustment")
                            inForm.txtQualiPPAdditions.Text = dTableForm.Rows(iColumnCount).Item("Addition")
                            inForm.txtQualiPPRepayment.Text = dTableForm.Rows(iColumnCount).Item("Repayment")
                            inForm.txtQualiPPSettlement.Text = dTableForm.Rows(iColumnCount).Item("Settlement")
                            ' Carried forward = BalBF + HistoricalAdj + Additions − Repayment −
                            ' Settlement. Example: 1200 + 0 + 300 − 100 − 50 = 1350. The text
                            ' boxes are parsed back to Double, so a non-numeric box raises an
                            ' error handled below.
                            inForm.txtQualiPPBalCF.Text = CType(inForm.txtQualiPPBalBF.Text, Double) + CType(inForm.txtQualiPPHistoricalAdj.Text, Double) + CType(inForm.txtQualiPPAdditions.Text, Double) - CType(inForm.txtQualiPPRepayment.Text, Double) - CType(inForm.txtQualiPPSettlement.Text, Double)
                        Else
                            inForm.txtNonPPHistoricalAdj.Text = dTableForm.Rows(iColumnCount).Item("HistoricalAdjustment")
                            inForm.txtNonPPAdditions.Text = dTableForm.Rows(iColumnCount).Item("Addition")
                            inForm.txtNonPPRepayment.Text = dTableForm.Rows(iColumnCount).Item("Repayment")
                            inForm.txtNonPPSettlement.Text = dTableForm.Rows(iColumnCount).Item("Settlement")
                            inForm.txtNonPPBalCF.Text = CType(inForm.txtNonPPBalBF.Text, Double) + CType(inForm.txtNonPPHistoricalAdj.Text, Double) + CType(inForm.txtNonPPAdditions.Text, Double) - CType(inForm.txtNonPPRepayment.Text, Double) - CType(inForm.txtNonPPSettlement.Text, Double)
                        End If
                    Else
                        If dTableForm.Rows(iColumnCount).Item("DataType") = "QUALIFYING" Then
                            inForm.txtQualiISHistoricalAdj.Text = dTableForm.Rows(iColumnCount).Item("HistoricalAdjustment")
                            inForm.txtQualiISAdditions.Text = dTableForm.Rows(iColumnCount).Item("Addition")
                            inForm.txtQualiISRepayment.Text = dTableForm.Rows(iColumnCount).Item("Repayment")
                            inForm.txtQualiISSettlement.Text = dTableForm.Rows(iColumnCount).Item("Settlement")
                            inForm.txtQualiISBalCF.Text = CType(inForm.txtQualiISBalBF.Text, Double) + CType(inForm.txtQualiISHistoricalAdj.Text, Double) + CType(inForm.txtQualiISAdditions.Text, Double) - CType(inForm.txtQualiISRepayment.Text, Double) - CType(inForm.txtQualiISSettlement.Text, Double)
                        Else
                            inForm.txtNonQualiISHistoricalAdj.Text = dTableForm.Rows(iColumnCount).Item("HistoricalAdjustment")
                            inForm.txtNonQualiISAdditions.Text = dTableForm.Rows(iColumnCount).Item("Addition")
                            inForm.txtNonISRepayment.Text = dTableForm.Rows(iColumnCount).Item("Repayment")
                            inForm.txtNonISSettlement.Text = dTableForm.Rows(iColumnCount).Item("Settlement")
                            inForm.txtNonQualiISBalCF.Text = CType(inForm.txtNonQualiISBalBF.Text, Double) + CType(inForm.txtNonQualiISHistoricalAdj.Text, Double) + CType(inForm.txtNonQualiISAdditions.Text, Double) - CType(inForm.txtNonISRepayment.Text, Double) - CType(inForm.txtNonISSettlement.Text, Double)
                        End If
                    End If
                Next

            Else
                ' With no stored row for the period, every amount box is reset to 0 so values from
                ' a previously loaded item do not carry over.
                inForm.txtQualiPPHistoricalAdj.Text = 0
                inForm.txtQualiPPAdditions.Text = 0
                inForm.txtNonPPHistoricalAdj.Text = 0
                inForm.txtNonPPAdditions.Text = 0
                inForm.txtQualiISHistoricalAdj.Text = 0
                inForm.txtQualiISAdditions.Text = 0
                inForm.txtNonQualiISHistoricalAdj.Text = 0
                inForm.txtNonQualiISAdditions.Text = 0
                inForm.txtQualiPPRepayment.Text = 0
                inForm.txtQualiPPSettlement.Text = 0
                inForm.txtNonPPRepayment.Text = 0
                inForm.txtNonPPSettlement.Text = 0
                inForm.txtQualiISSettlement.Text = 0
                inForm.txtQualiISRepayment.Text = 0
                inForm.txtNonISRepayment.Text = 0
                inForm.txtNonISSettlement.Text = 0
                ' With all amounts 0, each carried-forward value equals its brought-forward value;
                ' e.g. BalBF 1200 gives BalCF 1200.
                inForm.txtQualiPPBalCF.Text = CType(inForm.txtQualiPPBalBF.Text, Double) + CType(inForm.txtQualiPPHistoricalAdj.Text, Double) + CType(inForm.txtQualiPPAdditions.Text, Double)
                inForm.txtNonPPBalCF.Text = CType(inForm.txtNonPPBalBF.Text, Double) + CType(inForm.txtNonPPHistoricalAdj.Text, Double) + CType(inForm.txtNonPPAdditions.Text, Double)
                inForm.txtQualiISBalCF.Text = CType(inForm.txtQualiISBalBF.Text, Double) + CType(inForm.txtQualiISHistoricalAdj.Text, Double) + CType(inForm.txtQualiISAdditions.Text, Double)
                inForm.txtNonQualiISBalCF.Text = CType(inForm.txtNonQualiISBalBF.Text, Double) + CType(inForm.txtNonQualiISHistoricalAdj.Text, Double) + CType(inForm.txtNonQualiISAdditions.Text, Double)
            End If
            dTableForm = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, marking only that control: a blank item
    ''' description first, then negative Additions in the four sets. Other amount fields are not
    ''' checked here.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
            ' Clears marks from an earlier validation so only the current failure stays flagged.
            mdiMain.ErrorProvider.Clear()

            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            ElseIf clsExtended.IsDBNumberNull(inForm.txtQualiPPAdditions.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiPPAdditions, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            ElseIf clsExtended.IsDBNumberNull(inForm.txtNonPPAdditions.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonPPAdditions, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            ElseIf clsExtended.IsDBNumberNull(inForm.txtQualiISAdditions.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiISAdditions, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            ElseIf clsExtended.IsDBNumberNull(inForm.txtNonQualiISAdditions.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonQualiISAdditions, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            ' An exception returns False only if it happens before gf_Validate is set to True;
            ' after that the function still returns True.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Runs Finproc_Rpt_FinanceLeaseCreditor for the current year and the selected period,
    ''' optionally narrows rows to a sub-category range, and opens the rdlc report in the main MDI
    ''' window.
    ''' </summary>
    Public Function gf_LoadReport(ByRef inForm As Object) As Boolean
        Try
            Dim arrCurrentSubCat As ArrayList
            Dim dsMain As DataSet
            Dim sp_Parameter_Year As SqlParameter
            Dim sp_Parameter_Period As SqlParameter
            Dim sp_Parameter_CompanyID As SqlParameter
            Dim sp_Parameter_FromSubCat As SqlParameter
            Dim sp_Parameter_ToSubCat As SqlParameter
            Dim sp_Parameter_ReturnResult As SqlParameter
            Dim sName As String
            Dim sFilename As String
            Dim sTableName As String
            arrCurrentSubCat = New ArrayList
            sp_Parameter_Year = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sp_Parameter_Period = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sp_Parameter_CompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sp_Parameter_FromSubCat = New SqlParameter("@sFromSubCat", SqlDbType.NVarChar, 20)
            sp_Parameter_ToSubCat = New SqlParameter("@sToSubCat", SqlDbType.NVarChar, 20)

            sp_Parameter_ReturnResult = New SqlParameter("@bReturnResult", SqlDbType.Bit)
            sName = "Finance Lease Creditor"
            sFilename = "Rpt_FinanceLeaseCreditor.rdlc"
            sTableName = "DS_Temp_Rpt_QuanliyingSummary"
            sp_Parameter_Year.Value = gCurrentYear
            sp_Parameter_Period.Value = inForm.cmbFromPeriod.SelectedValue
            sp_Parameter_CompanyID.Value = gCompanyID
            ' "All" and "range" both send the widest bounds, "1" to the run of z's; the range is
            ' applied afterwards on the returned rows. If no option is checked, both bounds are
            ' left without a value.
            If inForm.rdnAll.Checked Or inForm.rdnrange.Checked Then
                sp_Parameter_FromSubCat.Value = "1"
                sp_Parameter_ToSubCat.Value = "zzzzzzzzzzzzzzzzzzzzzzzzzzzzz"
            ElseIf inForm.rdnspecific.Checked Then
                sp_Parameter_FromSubCat.Value = inForm.cmbFromSubCat.SelectedValue
                sp_Parameter_ToSubCat.Value = inForm.cmbFromSubCat.SelectedValue
            End If
            ' The return-result parameter keeps the default Input direction here, so 1 is sent in
            ' and nothing is read back.
            sp_Parameter_ReturnResult.Value = 1

            dsMain = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_FinanceLeaseCreditor", sp_Parameter_Year, sp_Parameter_Period, sp_Parameter_CompanyID, sp_Parameter_FromSubCat, sp_Parameter_ToSubCat, sp_Parameter_ReturnResult)
            ' Range filtering uses the From and To sub-category display texts to build the kept
            ' list and removes the other rows from dsMain before the report is built.
            If inForm.rdnrange.Checked = True Then
                arrCurrentSubCat = clsExtended.FilterSubCategory(inForm.cmbFromSubCat.Text, inForm.cmbToSubCat.Text)
                clsExtended.RemoveDatasetRow(dsMain, arrCurrentSubCat)
            End If
            ShowForm(gclsReport.gf_ExecuteReport(dsMain, sName, sTableName, sFilename, gCompanyName), mdiMain)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Moves the period combo to the period after the latest one saved for the selected item and
    ''' sub-category in the current year, stopping at the max period from
    ''' clsExtended.retrieveMaxPeriod.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Try
            Dim dsSelect As DataSet
            Dim sCurrentperiod As String
            Dim strSelectCommand As Object
            Dim sMaxMonth As String
            Dim sFiscalMonth As String
            ' The two periods are compared as strings, so the result depends on retrieveMaxPeriod
            ' returning the same digit form as the integer MAX below.
            sCurrentperiod = clsExtended.retrieveMaxPeriod("")

            Dim sItemDesc = clsExtended.IsDBStrNull(inform.cmbItemDesc.SelectedValue)
            sItemDesc = sItemDesc.Replace("'", "''")

            ' MAX over the integer-cast month, so periods 9 and 10 give 10, not 9 as a text MAX
            ' would.
            strSelectCommand = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM M_FinanceLeaseCreditor WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND SubCategoryID='" & EscapeQuotes(inform.cmbSubCat.SelectedValue) & "' AND ItemDescription='" & sItemDesc & "'"
            dsSelect = clsConnection.gf_ExecuteDataset(strSelectCommand)
            sFiscalMonth = inform.cmbPeriod.SelectedValue
            With dsSelect.Tables(0)
                If .Rows.Count > 0 Then
                    ' With no saved period, MAX returns NULL and the combo keeps its current
                    ' selection.
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sMaxMonth = .Rows(0).Item("MaxMonth")
                        ' Example: latest saved 5 and max period 12 selects 6; latest saved 12
                        ' stays on 12. A next period missing from the combo's list leaves no
                        ' selection.
                        If sMaxMonth <> sCurrentperiod Then
                            sFiscalMonth = CStr(CInt(sMaxMonth) + 1)
                            inform.cmbPeriod.SelectedValue = sFiscalMonth
                        Else
                            inform.cmbPeriod.SelectedValue = sMaxMonth
                        End If
                    End If
                End If
            End With
        Catch ex As Exception

            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows exist for the item, sub-category and period in the current year, or 0
    ''' when none exist or the query fails, so the caller can test for an existing record.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sItemDesc As String, ByRef sSubCategory As String, ByRef sFiscalMonth As String) As Integer
        Try
            Dim dsTable As DataSet
            Dim sSelect As String
            Dim sItem As String
            gf_CheckRow = 0
            sItem = sItemDesc
            sItem = sItem.Replace("'", "''")
            sSelect = "SELECT * FROM Select_FinanceLeaseCreditor WITH (NOLOCK)" & _
                        " WHERE CompanyID ='" & gCompanyID & "'" & _
                        " AND FiscalYear ='" & gCurrentYear & "'" & _
                        " AND       SubCategoryID ='" & EscapeQuotes(sSubCategory) & "'" & _
                        " AND CAST(FiscalMonth as int)='" & EscapeQuotes(sFiscalMonth) & "'" & _
                        " AND       ItemDescription ='" & sItem & "'"
            dsTable = gf_ExecuteDataset(sSelect)
            gf_CheckRow = dsTable.Tables(0).Rows.Count
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_CheckRow = 0
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Rebinds the item description combo to the descriptions used under one sub-category across
    ''' all years of the company, one row per description.
    ''' </summary>
    Private Sub retrieveItemDescription(ByRef inForm As Object, ByVal sSubCategory As String)
        Try
            Dim dsSubCategory As DataSet
            Dim strSelectedCommand As String
            strSelectedCommand = "Select ItemDescription " & _
                             " From M_FinanceLeaseCreditor " & _
                             " WHERE CompanyID ='" & gCompanyID & "'" & _
                             " AND SubCategoryID ='" & EscapeQuotes(sSubCategory) & "' " & _
                             " Group By ItemDescription "
            dsSubCategory = gf_ExecuteDataset(strSelectedCommand)
            With dsSubCategory.Tables(0)
                ' With no matches, the selection is cleared before binding the empty table so no
                ' description from the previous sub-category stays selected.
                If .Rows.Count > 0 Then
                    inForm.cmbItemDesc.DataSource = dsSubCategory.Tables(0)
                Else
                    inForm.cmbItemDesc.SelectedValue = ""
                    inForm.cmbItemDesc.DataSource = dsSubCategory.Tables(0)
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the previous year (gCurrentYear minus 1) holds a period 99 row for this
    ''' item and sub-category. gf_DeleteRecord uses this to refuse the delete; on an error it
    ''' returns the default False.
    ''' </summary>
    Private Function CheckPreviousYear(ByRef sSubCategory As String, ByRef sItemDescription As String) As Boolean
        Try
            Dim dsSelect As DataSet
            Dim strSelectedCommand As Object
            Dim sItem As String
            sItem = sItemDescription
            sItem = sItem.Replace("'", "''")
            ' The year is converted through CDbl, so a non-numeric gCurrentYear throws and lands
            ' in the error handler.
            strSelectedCommand = "Select * FROM M_FinanceLeaseCreditor " & _
                              " WHERE CompanyID ='" & gCompanyID & "'" & _
                              " AND FiscalYear ='" & CStr(CDbl(gCurrentYear) - 1) & "' " & _
                              " AND SubCategoryID ='" & EscapeQuotes(sSubCategory) & "' " & _
                              " AND CAST(FiscalMonth as int)='99' " & _
                              " AND ItemDescription = '" & sItem & "'"

            dsSelect = clsConnection.gf_ExecuteDataset(strSelectedCommand)
            With dsSelect.Tables(0)
                If .Rows.Count > 0 Then
                    CheckPreviousYear = True
                    Exit Function
                Else
                    CheckPreviousYear = False
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the sub-category Description for an item in a period of the current year, for use as
    ''' audit text; returns "" when no row matches or any error occurs, and shows no error message.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sItemDescription As String, ByRef sFiscalMonth As String) As String
        Try
            Dim sSqlCmd As String
            Dim dsTmp As DataSet
            Dim sItem As String
            gf_RetrieveRecord = ""
            dsTmp = New DataSet
            sItem = sItemDescription
            sItem = sItem.Replace("'", "''")

            ' The join also matches on CompanyID so a sub-category ID reused by another company
            ' cannot supply the description.
            sSqlCmd = "SELECT DISTINCT Description, ItemDescription" & _
            " FROM M_FinanceLeaseCreditor A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON      A.SubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID" & _
            " WHERE A.CompanyID = '" & gCompanyID & "' AND A.SubCategoryID = '" & EscapeQuotes(sFinCode) & "' AND       ItemDescription = '" & sItem & "' AND FiscalYear = '" & gCurrentYear & "' AND       CAST(FiscalMonth AS INT) = '" & EscapeQuotes(sFiscalMonth) & "'"

            dsTmp = gf_ExecuteDataset(sSqlCmd)
            With dsTmp
                ' Only the first row is read; DISTINCT on Description and ItemDescription with a
                ' fixed sub-category normally leaves one row.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveRecord = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try
    End Function

    ''' <summary>
    ''' Checks save or delete permission on the "SingleSetupTranx" form key for the current
    ''' UserGroupId; blnIsSave True checks save, False checks delete. Any error returns False.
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

    ''' <summary>
    ''' Doubles single quotes so a value stays inside a SQL string literal; Convert.ToString turns
    ''' Nothing into "", so an empty combo value becomes an empty string.
    ''' </summary>
    Private Function EscapeQuotes(ByVal oValue As Object) As String
        Return Convert.ToString(oValue).Replace("'", "''")
    End Function
End Class
