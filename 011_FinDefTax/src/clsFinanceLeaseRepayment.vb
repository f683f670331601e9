' Reads and writes finance lease repayment entries for one company and fiscal year, driving a
' data-entry form that the form-taking methods receive as a late-bound Object (Option Strict Off
' lets its controls be reached by name). Initialization fills the grid and the year, period,
' category, payment-type and item pickers. From then on, the pickers' selected values act as the
' record key that the lookup, save, delete and movement steps all read. A save finds any existing
' transaction for that key, makes sure creditor master rows exist for the month, writes the main
' row, replaces its two detail rows and then runs the movement procedure. A delete writes an audit
' row, removes the details and then the main row, and runs the same movement procedure, with every
' query scoped by the shared gCompanyID and gCurrentYear values.
Option Strict Off
Option Explicit On

Imports FinDefTax.clsConnection
Imports FinDefTax.clsExtended
Imports FinDefTax.clsError
Imports System.Data.SqlClient

''' <summary>
''' Extends clsData. The parameterless overrides have empty bodies and so return their type's
''' default (False or Nothing), while the Overloads versions that take the form do the actual work.
''' </summary>
Public Class clsFinanceLeaseRepayment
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
    ''' <summary>
    ''' Binds every list on the form in a fixed order; the sub category query reads
    ''' cmbMainCat.SelectedValue, so the main category list must be bound before it. The whole body
    ''' shares one Try, so a failure goes to gclsError.gf_ErrorHandler and every list after the
    ''' failing step stays unbound.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim dsList As DataSet
        Dim strSQL As String

        Try
            ' Gives one grid row per transaction and month. Each transaction stores a QUALIFYING
            ' and a NONQUALIFYING detail row, and because DataType, Principal and Interest are
            ' left out of the GROUP BY, those two rows collapse into one. Rows whose month casts
            ' to 99 are left out. Ordering by the integer cast puts month 10 after month 9, where
            ' a text sort would put it after 1.
            strSQL = "SELECT A.TrxID, B.FiscalYear, B.FiscalMonth, A.SubCategoryID, A.ItemDescription, A.TypeOfPayment," & _
                         "        E.Description, D.Description AS MainCategory, C.Description AS SubCategory" & _
                     " FROM Trx_FinanceLeaseRepayment_Main A WITH (NOLOCK)" & _
                     " INNER JOIN Trx_FinanceLeaseRepayment_Details B WITH (NOLOCK)" & _
                     " ON      A.TrxID = B.TrxID" & _
                     "      INNER JOIN M_SubCategory C ON B.SubCategoryID=C.SubcategoryID" & _
                     "      INNER JOIN M_MainCategory D ON D.CategoryID=C.CategoryID" & _
                     "      INNER JOIN M_SystemParameter E ON A.TypeOfPayment = E.ParameterID" & _
                     " WHERE A.CompanyID = '" & gCompanyID & "'" & _
                     " AND B.CompanyID='" & gCompanyID & "' AND" & _
                     "       C.CompanyID='" & gCompanyID & "' AND D.CompanyID='" & gCompanyID & "' AND" & _
                     "       CAST(B.FiscalMonth as int) <> '99'" & _
                     " AND B.FiscalYear = '" & gCurrentYear & "'" & _
                     " GROUP BY A.TrxID, B.FiscalYear, B.FiscalMonth, A.SubCategoryID, A.ItemDescription, A.TypeOfPayment," & _
                     "          E.Description, D.Description, C.Description" & _
                     " ORDER BY CAST(B.FiscalMonth AS INT)"

            dsList = gf_ExecuteDataset(strSQL)
            ' Columns are addressed by the names the query returns, so renaming a column in the
            ' SELECT breaks these lines at run time; the three ID columns stay in the bound table
            ' but are hidden from view.
            inForm.dgFinanceLeaseRepayment.DataSource = dsList.Tables(0)
            inForm.dgFinanceLeaseRepayment.Refresh()
            inForm.dgFinanceLeaseRepayment.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgFinanceLeaseRepayment.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgFinanceLeaseRepayment.Columns("ItemDescription").HeaderText = "Item Description"
            inForm.dgFinanceLeaseRepayment.Columns("MainCategory").HeaderText = "Main Category"
            inForm.dgFinanceLeaseRepayment.Columns("SubCategory").HeaderText = "Sub Category"
            inForm.dgFinanceLeaseRepayment.Columns("Description").HeaderText = "Type Of Payment"
            inForm.dgFinanceLeaseRepayment.Columns("TrxID").Visible = False
            inForm.dgFinanceLeaseRepayment.Columns("SubCategoryID").Visible = False
            inForm.dgFinanceLeaseRepayment.Columns("TypeOfPayment").Visible = False

            ' The grid keeps a reference to Tables(0). Disposing the DataSet does not clear its
            ' tables, so the rows stay displayed while the variable is reused for the next query.
            dsList.Dispose()

            ' DropDownList stops free typing, so only years held in M_Year for the company can be
            ' chosen; the current year is preselected when it is in the list.
            dsList = gf_ExecuteDataset("Select FiscalYear From M_Year" & _
                                       " Where CompanyID ='" & gCompanyID & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsList.Tables(0)
            inForm.cmbYear.DisplayMember = dsList.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsList.Tables(0).Columns(0).ToString
            inForm.cmbYear.SelectedValue = gCurrentYear


            dsList.Dispose()

            ' Lists the periods of the current year only, ordered numerically so that 10 follows
            ' 9; no period is preselected here, so the first one in that order is the initial
            ' selection.
            dsList = gf_ExecuteDataset("Select FiscalMonth From M_Period" & _
                            " Where CompanyID ='" & gCompanyID & "'" & _
                            " AND FiscalYear ='" & gCurrentYear & "'" & _
                            "Order by CAST(FiscalMonth AS int)")
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsList.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsList.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = dsList.Tables(0).Columns(0).ToString

            'Continuous Period
            If gTransactionYearType = "YEAR" Then
                ' In YEAR mode the period picker is hidden and set to the text returned by
                ' retrieveMaxPeriod. Every save, lookup and movement call reads cmbPeriod, so they
                ' all work against that one period; in the other mode the user picks the period.
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = retrieveMaxPeriod("")
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If

            dsList.Dispose()

            'Category Main
            dsList = gf_ExecuteDataset("Select M_MainCategory.CategoryID, M_MainCategory.Description " & _
                    "From M_MainCategory INNER JOIN M_SubCategory" & _
                    " ON M_MainCategory.CategoryID=M_SubCategory.CategoryID" & _
                    " Where M_MainCategory.CompanyID='" & gCompanyID & " '" & _
                    " AND M_SubCategory.CompanyID='" & gCompanyID & "'" & _
                    " AND M_SubCategory.TypeOfFinancingCode='FINTYPE3'" & _
                    "GROUP BY M_MainCategory.CategoryID, M_MainCategory.Description" & _
                    " ORDER BY M_MainCategory.Description")

            ' Main categories are listed only when they own at least one sub category with
            ' TypeOfFinancingCode FINTYPE3. The join yields one row per such sub category, and the
            ' GROUP BY collapses them to one row per main category. The list shows the description
            ' (column 1) and yields the CategoryID (column 0) as SelectedValue, which the sub
            ' category query below consumes.
            inForm.cmbMainCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbMainCat.DataSource = dsList.Tables(0)
            inForm.cmbMainCat.DisplayMember = dsList.Tables(0).Columns(1).ToString
            inForm.cmbMainCat.ValueMember = dsList.Tables(0).Columns(0).ToString

            dsList.Dispose()

            'Category Sub
            dsList = gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory" & _
                                    " Where CompanyID ='" & gCompanyID & _
                                    "' And CategoryID='" & QuoteSqlText(inForm.cmbMainCat.SelectedValue) & _
                                    "' AND TypeOfFinancingCode='FINTYPE3' ORDER BY Description")
            ' The sub category list is filtered by whichever main category binding just selected,
            ' the first by description; later main category changes are handled by the SubCategory
            ' branch of gf_RetrieveRecord.
            inForm.cmbSubCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbSubCat.DataSource = dsList.Tables(0)
            inForm.cmbSubCat.DisplayMember = dsList.Tables(0).Columns(1).ToString
            inForm.cmbSubCat.ValueMember = dsList.Tables(0).Columns(0).ToString

            dsList.Dispose()


            dsList = gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter" & _
                        " Where ParameterType ='PAYMENTTYPE'")
            inForm.cmbTypes.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbTypes.DataSource = dsList.Tables(0)
            inForm.cmbTypes.DisplayMember = dsList.Tables(0).Columns(1).ToString
            inForm.cmbTypes.ValueMember = dsList.Tables(0).Columns(0).ToString
            ' LEASERENTAL is selected by default. The payment type is part of the key used by
            ' gf_checkTransID and by the record lookups, so a different default changes which
            ' existing entry a save matches.
            inForm.cmbTypes.SelectedValue = "LEASERENTAL"

            dsList.Dispose()


            ' Distinct is needed because the creditor master holds several rows per item, four per
            ' month as written by InsertFinanceLeaseCreditor. Display and value are the same
            ' column, so Text and SelectedValue of cmbItemDesc both give the item description.
            dsList = gf_ExecuteDataset("select Distinct ItemDescription from M_FinanceLeaseCreditor" & _
                            " Where CompanyID ='" & gCompanyID & "'" & _
                            " AND FiscalYear='" & gCurrentYear & "'")
            inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbItemDesc.DataSource = dsList.Tables(0)
            inForm.cmbItemDesc.DisplayMember = dsList.Tables(0).Columns(0).ToString
            inForm.cmbItemDesc.ValueMember = dsList.Tables(0).Columns(0).ToString
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one transaction. It looks up the sub category description for the audit entry and
    ''' writes the audit row, stopping if that fails. It then removes the detail rows before the
    ''' main row and finally runs the movement procedure. The movement step reads the form's pickers
    ''' rather than these arguments, so the form must still show the deleted entry's sub category,
    ''' period, item and payment type when this is called. sTrxID is passed through unchanged.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef Inform As Object, ByRef sTrxID As String, ByRef sSubCategory As String, _
                                     ByRef sItemDescription As String, ByRef sFiscalPeriod As String, ByRef sFormName As String) As Boolean


        ' Starts with one slot for the details delete; the ReDim below discards these contents and
        ' resizes the array to four slots for the main delete.
        Dim sqlParams(0) As SqlClient.SqlParameter
        Dim sqlTrxID As SqlParameter
        Dim sqlCompanyID As SqlParameter
        Dim sqlItemDesc As SqlParameter
        Dim sqlSubCat As SqlParameter
        Dim sSQL As String
        Dim strAfterImage As String
        Dim strFinCodeDesc As String

        Try


            strAfterImage = ""
            strFinCodeDesc = ""

            sqlTrxID = New SqlParameter("@TrxID", SqlDbType.NVarChar, 20)
            sqlCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlItemDesc = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            sqlSubCat = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)

            sqlTrxID.Value = sTrxID
            sqlCompanyID.Value = gCompanyID
            sqlSubCat.Value = sSubCategory
            sqlItemDesc.Value = sItemDescription

            ' Returns the sub category description, or an empty string when nothing matches or the
            ' lookup fails, so the audit row is still written in that case.
            strFinCodeDesc = gf_RetrieveRecord(sSubCategory, sItemDescription, sFiscalPeriod)


            ' The audit row goes in before anything is removed; if it cannot be written, the
            ' method returns False and the stored data is untouched.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", _
                                   strFinCodeDesc, "", sItemDescription, gCurrentYear, _
                                   sFiscalPeriod, strAfterImage, "Delete", False) = False Then

                gf_DeleteRecord = False
                Exit Function

            End If

            ' Details are removed by TrxID alone, which takes every detail row of the transaction,
            ' before the main row is removed with its company, id, sub category and item key.
            sSQL = "Finproc_Trx_FinanceLeaseRepayment_DetailsDelete"
            sqlParams(0) = sqlTrxID

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, sqlParams)

            sSQL = "Finproc_Trx_FinanceLeaseRepayment_MainDelete"
            ReDim sqlParams(3)
            sqlParams(0) = sqlCompanyID
            sqlParams(1) = sqlTrxID
            sqlParams(2) = sqlSubCat
            sqlParams(3) = sqlItemDesc

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, sqlParams)

            ' Runs the movement procedure for the form's current selections once both deletes are
            ' done; True is set only when no exception has reached this method.
            UpdateFinanceLeaseCreditor(Inform)
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try


    End Function
    ''' <summary>
    ''' Saves the form's entry. gf_checkTransID decides between insert and update, and the creditor
    ''' master must already have a row for this item up to the selected month. A missing row for the
    ''' exact month is created with zero amounts, then the main row is written, the detail rows are
    ''' replaced and the movement procedure runs. sTrxID receives the looked-up id, which stays "0"
    ''' for a new entry even after the insert assigns one.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sTrxID As String) As Boolean
        Dim sqlCompanyID, sqlTrxID, sqlSubCatID, sqlItemDesc, sqlTypeOfPayment, sqlTrxIDRtn, _
            sqlFiscalYear, sqlFiscalMonth, sqlDataType, sqlPrincipal, sqlInterest As SqlParameter
        Dim sStoredProc As String
        Dim sFormName, sMode, strAfterImage As String
        Dim dsList As DataSet
        Dim iDataType As Integer
        Dim strQuoteItemDesc As String
        Dim srSqlParameter() As SqlClient.SqlParameter

        Try


            ' The Integer result is converted to text under Option Strict Off, so the absence of
            ' an existing transaction shows up as the string "0" tested below.
            sTrxID = gf_checkTransID(inForm)

            sMode = ""
            sFormName = ""
            strAfterImage = ""

            sqlTrxID = New SqlParameter("@TrxID", SqlDbType.NVarChar, 20)
            sqlCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlSubCatID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            sqlItemDesc = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            sqlTypeOfPayment = New SqlParameter("@TypeOfPayment", SqlDbType.NVarChar, 20)
            sqlTrxIDRtn = New SqlParameter("@TrxIDRtn", SqlDbType.NVarChar, 20)
            sqlFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sqlFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            sqlDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            sqlPrincipal = New SqlParameter("@Principal", SqlDbType.NVarChar, 20)
            sqlInterest = New SqlParameter("@Interest", SqlDbType.NVarChar, 20)


            strQuoteItemDesc = IsDBStrNull(inForm.cmbItemDesc.SelectedValue)
            strQuoteItemDesc = strQuoteItemDesc.Replace("'", "''")


            ' Precondition: the creditor master must hold at least one row for this item, sub
            ' category and year in a month at or before the selected period. SQL Server converts
            ' the quoted period to int for the comparison, so with period 5 a row for month 3
            ' passes, while rows only for month 7 do not.
            dsList = gf_ExecuteDataset("Select * From M_FinanceLeaseCreditor" & _
                          " Where CompanyID ='" & gCompanyID & "'" & _
                          " AND ItemDescription = '" & strQuoteItemDesc & "'" & _
                          " AND SubCategoryID ='" & QuoteSqlText(inForm.cmbSubCat.SelectedValue) & "'" & _
                          " AND FiscalYear ='" & gCurrentYear & "'" & _
                          " AND CAST(FiscalMonth as int) <='" & QuoteSqlText(inForm.cmbPeriod.SelectedValue) & "'")

            ' Without such a row, an information message is shown and the method leaves before any
            ' write, returning False.
            If dsList.Tables(0).Rows.Count <= 0 Then
                gclsError.gf_ErrorHandler("FinCreditorOpenNotFound", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                Exit Function
            End If

            'If the finance lease doesn't existed insert, else update
            If ValidateFinanceLeaseCreditor(gCompanyID, inForm.cmbItemDesc.SelectedValue, gCurrentYear, inForm.cmbPeriod.SelectedValue, inForm.cmbSubCat.SelectedValue) = False Then
                ' Ensures creditor rows exist for the exact month. With rows only for month 3 and
                ' period 5 selected, the check above passes but this one finds nothing, so four
                ' zero-amount rows are created for month 5.
                InsertFinanceLeaseCreditor(inForm.cmbSubCat.SelectedValue, inForm.cmbItemDesc.SelectedValue, inForm.cmbPeriod.SelectedValue)
            End If

            ' A new transaction is written by the insert procedure, which hands back the generated
            ' id through @TrxIDRtn; an existing one is updated by its id.
            If sTrxID = "0" Then
                sStoredProc = "Finproc_Trx_FinanceLeaseRepayment_MainInsert"
                sqlTrxIDRtn.Direction = ParameterDirection.Output
                sqlTrxID.Value = ""
                sMode = "Insert"
            Else
                sStoredProc = "Finproc_Trx_FinanceLeaseRepayment_MainUpdate"
                sqlTrxID.Value = sTrxID
                sMode = "Update"
            End If


            ' The audit row records the displayed sub category and item text together with the
            ' mode; if it cannot be written, the method returns False before the main row is
            ' touched.
            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", _
                                        inForm.cmbSubCat.Text, _
                                        "", _
                                        inForm.cmbItemDesc.Text, _
                                        gCurrentYear, inForm.cmbPeriod.SelectedValue, sFormName, sMode, _
                                        False) = False Then
                gf_SaveRecord = False
                Exit Function

            End If

            sqlCompanyID.Value = gCompanyID
            sqlSubCatID.Value = inForm.cmbSubCat.SelectedValue
            sqlItemDesc.Value = inForm.cmbItemDesc.SelectedValue
            sqlTypeOfPayment.Value = inForm.cmbTypes.SelectedValue
            ' The output parameter is passed only for an insert, and for an update the last
            ' argument is Nothing. IIf evaluates both branches, and both are plain references
            ' here.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, _
                                             sqlTrxID, sqlCompanyID, sqlSubCatID, sqlItemDesc, sqlTypeOfPayment, _
                                             IIf(sTrxID = "0", sqlTrxIDRtn, Nothing))

            If sTrxID = "0" Then
                ' From here on sqlTrxID carries the new id, so the detail calls below attach to
                ' the row just inserted.
                sqlTrxID.Value = CStr(sqlTrxIDRtn.Value)
            End If


            'Insertion of Finance Lease Repayment Details

            sStoredProc = "Finproc_Trx_FinanceLeaseRepayment_DetailsDelete"
            ' Details are replaced rather than updated: every detail row of the transaction is
            ' deleted and the two current rows are inserted, so saving the same entry twice leaves
            ' two rows, not four.
            ReDim srSqlParameter(0)

            srSqlParameter(0) = sqlTrxID
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, _
                                             srSqlParameter)

            sStoredProc = "Finproc_Trx_FinanceLeaseRepayment_DetailsInsert"
            sqlFiscalYear.Value = gCurrentYear
            sqlFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

            ' Writes the QUALIFYING row on the first pass and the NONQUALIFYING row on the second,
            ' reusing the same parameter objects with new values. The amounts go through
            ' IsDBNumberNull and are sent as NVarChar(20) text.
            For iDataType = 1 To 2
                Select Case iDataType

                    Case 1
                        'Qualify
                        sqlDataType.Value = "QUALIFYING"
                        sqlPrincipal.Value = IsDBNumberNull(inForm.txtPrincipalQuali.Text)
                        sqlInterest.Value = IsDBNumberNull(inForm.txtInterestQuali.Text)

                    Case 2
                        ' NonQualify
                        sqlDataType.Value = "NONQUALIFYING"
                        sqlPrincipal.Value = IsDBNumberNull(inForm.txtPrincipalNonQuali.Text)
                        sqlInterest.Value = IsDBNumberNull(inForm.txtInterestNonQuali.Text)
                End Select

                'trx Principal Interest (Details)
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, _
                                    sqlTrxID, sqlCompanyID, sqlFiscalYear, sqlFiscalMonth, sqlSubCatID, sqlDataType, sqlItemDesc, sqlPrincipal, sqlInterest, Nothing)

            Next iDataType

            ' Movement runs last, after the details hold the new amounts, and it uses the form's
            ' selections.
            UpdateFinanceLeaseCreditor(inForm)
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function
    ''' <summary>
    ''' Routes on sRetrieveType. FormData loads an entry, SubCategory refilters the sub category
    ''' list, and ItemDescription reloads the item list. PeriodChange loads the entry for a period,
    ''' moving to the next period first when NextPeriod is "NextPeriod". Any other value does
    ''' nothing.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sTrxID As String, ByRef sSubCategory As String, _
                                     ByRef sFiscalMonth As String, ByRef sType As String, ByRef sRetrieveType As String, _
                                     Optional ByRef NextPeriod As String = "") As Boolean

        ' retrieve formdata
        If sRetrieveType = "FormData" Then
            retrieveFormRecord(inForm, sTrxID, sSubCategory, sFiscalMonth, sType)

            ' retrieve filter combobox according to sub category
        ElseIf sRetrieveType = "SubCategory" Then
            ' While a combo's data source is being bound, SelectedValue can briefly be the
            ' DataRowView itself. Comparing its ToString skips filtering in that state, so only a
            ' real CategoryID reaches clsExtended.FilterFinanceTypeSubCatComboBox.
            If Not inForm.cmbMainCat.SelectedValue.ToString.Equals("System.Data.DataRowView") Then
                clsExtended.FilterFinanceTypeSubCatComboBox(inForm, inForm.cmbMainCat.SelectedValue)
            End If

        ElseIf sRetrieveType = "PeriodChange" Then
            RetrieveFormRecordPeriodChange(inForm, sSubCategory, sFiscalMonth, NextPeriod, sType)

        ElseIf sRetrieveType = "ItemDescription" Then
            RetrieveItemDescription(inForm, sSubCategory, sFiscalMonth)
        End If

    End Function
    ''' <summary>
    ''' Marks from a previous call are cleared first, and checking stops at the first failure, so
    ''' only one control is flagged at a time. The order is: blank item description, qualifying
    ''' interest, non-qualifying interest, non-qualifying principal, qualifying principal. For
    ''' example, an interest of -5 in txtInterestQuali flags that box and returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try

            gf_Validate = True
            mdiMain.ErrorProvider.Clear()

            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            End If


            If IsDBNumberNull(inForm.txtInterestQuali.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtInterestQuali, resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

            If IsDBNumberNull(inForm.txtInterestNonQuali.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtInterestNonQuali, resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

            If IsDBNumberNull(inForm.txtPrincipalNonQuali.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtPrincipalNonQuali, resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

            If IsDBNumberNull(inForm.txtPrincipalQuali.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtPrincipalQuali, resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

        End Try
    End Function
    ''' <summary>
    ''' Loads one stored transaction for the given id, sub category, month and payment type. The
    ''' pickers take the first row's keys, then each detail row fills either the qualifying or the
    ''' non-qualifying boxes and their total. Any DataType other than QUALIFYING goes to the
    ''' non-qualifying boxes. With no matching rows, the form is left as it was.
    ''' </summary>
    Private Sub retrieveFormRecord(ByRef inForm As Object, ByRef sTrxID As String, ByRef sSubCategory As String, _
                                     ByRef sFiscalMonth As String, ByRef sType As String)

        Dim dsList As DataSet
        Dim dtMS As DataTable
        Dim sSQL As String
        Dim i As Integer


        Try
            ' Months are compared after casting to int, so a stored "05" matches a selected "5";
            ' the inner join to M_SubCategory supplies the CategoryID used to reselect the main
            ' category.
            sSQL = "SELECT A.TrxID, A.SubCategoryID, A.ItemDescription, A.TypeOfPayment, B.FiscalYear, B.FiscalMonth," & _
                     "        B.Principal, B.Interest, B.DataType, C.CategoryID" & _
                     " FROM Trx_FinanceLeaseRepayment_Main A WITH (NOLOCK)" & _
                     " INNER JOIN Trx_FinanceLeaseRepayment_Details B WITH (NOLOCK)" & _
                     "      INNER JOIN M_SubCategory C WITH (NOLOCK) ON B.SubCategoryID = C.SubCategoryID" & _
                     " ON A.TrxID=B.TrxID" & _
                     " WHERE A.TrxID='" & QuoteSqlText(sTrxID) & "' AND A.CompanyID ='" & gCompanyID & _
                     "' AND       B.CompanyID='" & gCompanyID & _
                     "' AND C.CompanyID='" & gCompanyID & "' AND       B.FiscalYear ='" & gCurrentYear & _
                     "' AND A.SubCategoryID ='" & QuoteSqlText(sSubCategory) & "' AND       CAST(B.FiscalMonth as int)='" & QuoteSqlText(sFiscalMonth) & _
                     "' AND A.TypeOfPayment='" & QuoteSqlText(sType) & "'"


            ' Get FinanceLease details record for given serial no.
            dsList = gf_ExecuteDataset(sSQL)

            dtMS = dsList.Tables(0)
            If dtMS.Rows.Count > 0 Then
                inForm.cmbYear.SelectedValue = dtMS.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = dtMS.Rows(0).Item("FiscalMonth")
                inForm.cmbMainCat.SelectedValue = dtMS.Rows(0).Item("CategoryID")
                inForm.cmbSubCat.SelectedValue = dtMS.Rows(0).Item("SubCategoryID")
                inForm.cmbTypes.SelectedValue = dtMS.Rows(0).Item("TypeOfPayment")
                inForm.cmbItemDesc.SelectedValue = dtMS.Rows(0).Item("ItemDescription")

                For i = 0 To (dtMS.Rows.Count - 1)
                    If dtMS.Rows(i).Item("DataType") = "QUALIFYING" Then
                        inForm.txtInterestQuali.Text = dtMS.Rows(i).Item("Interest")
                        inForm.txtPrincipalQuali.Text = dtMS.Rows(i).Item("Principal")
                        ' The total is interest plus principal as Double, written back as text:
                        ' interest 100 and principal 250 give 350. A value CDbl cannot convert
                        ' throws into the handler below.
                        inForm.txtTotalQuali.Text = CDbl(inForm.txtInterestQuali.Text) + CDbl(inForm.txtPrincipalQuali.Text)
                    Else
                        inForm.txtInterestNonQuali.Text = dtMS.Rows(i).Item("Interest")
                        inForm.txtPrincipalNonQuali.Text = dtMS.Rows(i).Item("Principal")
                        inForm.txtTotalNonQuali.Text = CDbl(inForm.txtInterestNonQuali.Text) + CDbl(inForm.txtPrincipalNonQuali.Text)
                    End If
                Next
            End If
            dtMS = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the entry for a period, also matching the selected item text. When sRetType is
    ''' "NextPeriod", the period picker is advanced first, and sFiscalMonth, passed by reference, is
    ''' overwritten with the new selection, so the caller's variable changes too. A match fills the
    ''' pickers and amounts and locks the year picker; no match resets all six amount boxes to 0.
    ''' </summary>
    Private Sub RetrieveFormRecordPeriodChange(ByRef inForm As Object, ByRef sSubCategory As String, _
                                             ByRef sFiscalMonth As String, ByRef sRetType As String, ByRef sType As String)
        Dim sSQL As String
        Dim dsList As DataSet
        Dim dtMS As DataTable
        Dim iCount As Integer
        Dim strItemDesc As String


        Try
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFiscalMonth = inForm.cmbPeriod.SelectedValue
            End If


            ' Text and SelectedValue of the item list come from the same column, so the displayed
            ' text is the stored description; its quotes are doubled for the SQL literal.
            strItemDesc = inForm.cmbItemDesc.Text
            strItemDesc = strItemDesc.Replace("'", "''")

            sSQL = "SELECT A.TrxID, A.SubCategoryID, A.ItemDescription, A.TypeOfPayment, " & _
                     " B.FiscalYear, B.FiscalMonth," & _
                     "        B.Principal, B.Interest, B.DataType, C.CategoryID" & _
                     " FROM Trx_FinanceLeaseRepayment_Main A WITH (NOLOCK)" & _
                     " INNER JOIN Trx_FinanceLeaseRepayment_Details B WITH (NOLOCK)" & _
                     "      INNER JOIN M_SubCategory C WITH (NOLOCK) ON B.SubCategoryID = C.SubCategoryID" & _
                     " ON A.TrxID=B.TrxID" & _
                     " WHERE A.CompanyID ='" & gCompanyID & "'" & _
                     " AND B.CompanyID='" & gCompanyID & "' AND" & _
                     "       C.CompanyID='" & gCompanyID & "' AND B.FiscalYear ='" & gCurrentYear & "' AND" & _
                     "       A.SubCategoryID ='" & QuoteSqlText(sSubCategory) & "' AND CAST(B.FiscalMonth as int)='" & QuoteSqlText(sFiscalMonth) & "' AND" & _
                     "       A.TypeOfPayment='" & QuoteSqlText(sType) & "' AND A.ItemDescription='" & strItemDesc & "'"

            dsList = gf_ExecuteDataset(sSQL)

            dtMS = dsList.Tables(0)
            If dtMS.Rows.Count > 0 Then


                inForm.cmbYear.SelectedValue = dtMS.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = dtMS.Rows(0).Item("FiscalMonth")
                inForm.cmbMainCat.SelectedValue = dtMS.Rows(0).Item("CategoryID")
                inForm.cmbSubCat.SelectedValue = dtMS.Rows(0).Item("SubCategoryID")
                inForm.cmbTypes.SelectedValue = dtMS.Rows(0).Item("TypeOfPayment")
                inForm.cmbItemDesc.SelectedValue = dtMS.Rows(0).Item("ItemDescription")
                ' The year is locked once an existing entry is shown; this method does not
                ' re-enable it when no entry is found.
                inForm.cmbYear.Enabled = False


                For iCount = 0 To (dtMS.Rows.Count - 1)
                    If dtMS.Rows(iCount).Item("DataType") = "QUALIFYING" Then
                        inForm.txtInterestQuali.Text = dtMS.Rows(iCount).Item("Interest")
                        inForm.txtPrincipalQuali.Text = dtMS.Rows(iCount).Item("Principal")
                        inForm.txtTotalQuali.Text = CDbl(inForm.txtInterestQuali.Text) + CDbl(inForm.txtPrincipalQuali.Text)
                    Else
                        inForm.txtInterestNonQuali.Text = dtMS.Rows(iCount).Item("Interest")
                        inForm.txtPrincipalNonQuali.Text = dtMS.Rows(iCount).Item("Principal")
                        inForm.txtTotalNonQuali.Text = CDbl(inForm.txtInterestNonQuali.Text) + CDbl(inForm.txtPrincipalNonQuali.Text)
                    End If
                Next


            Else
                'Reset value to zero when no values
                inForm.txtInterestQuali.Text = 0
                inForm.txtPrincipalQuali.Text = 0
                inForm.txtTotalQuali.Text = 0

                inForm.txtInterestNonQuali.Text = 0
                inForm.txtPrincipalNonQuali.Text = 0
                inForm.txtTotalNonQuali.Text = 0
            End If

            dtMS = Nothing


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Sub

    ''' <summary>
    ''' Moves the period picker to the month after the latest one recorded for the selected sub
    ''' category and payment type in the current year, regardless of item. It stays on the last
    ''' period when that period is already reached, and it is left alone when nothing is recorded.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)

        Dim sSQL As String
        Dim dsList As DataSet
        Dim dtMS As DataTable
        Dim MaxMonth As String
        Dim FiscalMonth As String
        Dim MaxPeriod As String

        Try
            MaxPeriod = retrieveMaxPeriod("")

            ' MAX without GROUP BY always returns exactly one row, so an empty history shows up as
            ' a NULL MaxMonth rather than as zero rows; the DBNull check below is what detects it.
            sSQL = "SELECT MAX(CAST(B.FiscalMonth AS int)) As MaxMonth" & _
                   " FROM Trx_FinanceLeaseRepayment_Main A WITH (NOLOCK)" & _
                   " INNER JOIN Trx_FinanceLeaseRepayment_Details B WITH (NOLOCK)" & _
                   "      INNER JOIN M_SubCategory C WITH (NOLOCK) ON B.SubCategoryID = C.SubCategoryID" & _
                   " ON A.TrxID=B.TrxID" & _
                   " WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      C.CompanyID='" & gCompanyID & "' AND B.FiscalYear ='" & gCurrentYear & "' AND " & _
                   "      A.SubCategoryID ='" & QuoteSqlText(inform.cmbSubCat.SelectedValue) & "' AND A.TypeOfPayment='" & QuoteSqlText(inform.cmbTypes.SelectedValue) & "'"

            ' Get FinanceLease details record for given serial no.
            dsList = gf_ExecuteDataset(sSQL)

            FiscalMonth = inform.cmbPeriod.SelectedValue
            dtMS = dsList.Tables(0)
            If dtMS.Rows.Count > 0 Then
                If Not IsDBNull(dtMS.Rows(0).Item("MaxMonth")) Then
                    MaxMonth = dtMS.Rows(0).Item("MaxMonth")
                    ' The comparison is between strings. MaxMonth 4 with a last period of 12 gives
                    ' 4 + 1 = 5 and selects 5, while MaxMonth 12 with a last period of 12 keeps 12
                    ' selected.
                    If MaxMonth <> MaxPeriod Then
                        FiscalMonth = CType(MaxMonth, Integer) + 1
                        inform.cmbPeriod.SelectedValue = FiscalMonth
                    Else
                        inform.cmbPeriod.SelectedValue = MaxMonth
                    End If
                End If
            End If
            dtMS = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs Movement_Trx_FinanceLeaseRepayment with the company, the year and the form's sub
    ''' category, period, item and payment type. It is called after a save and after a delete, so
    ''' both depend on the pickers still showing the affected entry.
    ''' </summary>
    Private Sub UpdateFinanceLeaseCreditor(ByVal inform As Object)

        Dim srSqlSubCatID As New SqlClient.SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
        Dim srSqlCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim srSqlFiscalYear As New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim srSqlFiscalMonth As New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim srSqlItemDesc As New SqlClient.SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
        Dim srSqlTypePay As New SqlClient.SqlParameter("@TypeOfPayment", SqlDbType.NVarChar, 20)
        Dim sStoredProc As String


        Try
            sStoredProc = "Movement_Trx_FinanceLeaseRepayment"

            srSqlCompanyID.Value = gCompanyID
            srSqlSubCatID.Value = inform.cmbSubCat.SelectedValue
            srSqlFiscalYear.Value = gCurrentYear
            srSqlFiscalMonth.Value = inform.cmbPeriod.SelectedValue
            srSqlItemDesc.Value = inform.cmbItemDesc.SelectedValue
            srSqlTypePay.Value = inform.cmbTypes.SelectedValue

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, _
                                       srSqlCompanyID, srSqlSubCatID, _
                                       srSqlFiscalYear, srSqlFiscalMonth, _
                                       srSqlItemDesc, srSqlTypePay)
        Catch ex As Exception

            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the TrxID stored for the form's sub category, period, payment type and item text in
    ''' the current year, or 0 when there is none or the lookup fails. The join returns one row per
    ''' detail row, normally two with the same TrxID, so the first row is taken. The value is
    ''' converted to Integer under Option Strict Off.
    ''' </summary>
    Public Function gf_checkTransID(ByRef inForm As Object) As Integer
        Dim dsList As DataSet
        Dim sSQL As Object

        Try

            Dim strQuoteItemDesc As String

            gf_checkTransID = 0

            strQuoteItemDesc = inForm.cmbItemDesc.Text
            strQuoteItemDesc = strQuoteItemDesc.Replace("'", "''")

            sSQL = "Select Trx_FinanceLeaseRepayment_Main.TrxID" &
                    " FROM Trx_FinanceLeaseRepayment_Main INNER JOIN" &
                    " (Trx_FinanceLeaseRepayment_Details INNER JOIN" &
                    " M_SubCategory ON" &
                    " Trx_FinanceLeaseRepayment_Details.SubCategoryID = M_SubCategory.SubCategoryID)" &
                    " ON Trx_FinanceLeaseRepayment_Main.TrxID=Trx_FinanceLeaseRepayment_Details.TrxID WHERE Trx_FinanceLeaseRepayment_Main.CompanyID ='" & gCompanyID & "'" &
                    " AND Trx_FinanceLeaseRepayment_Details.CompanyID='" & gCompanyID & "'" &
                    " AND M_SubCategory.CompanyID='" & gCompanyID & "' " &
                    " AND Trx_FinanceLeaseRepayment_Details.FiscalYear ='" & gCurrentYear & "'" &
                    " AND Trx_FinanceLeaseRepayment_Main.SubCategoryID ='" & QuoteSqlText(inForm.cmbSubCat.SelectedValue) & "'" &
                    " AND CAST(Trx_FinanceLeaseRepayment_Details.FiscalMonth as int)='" & QuoteSqlText(inForm.cmbPeriod.SelectedValue) & "'" &
                     " AND Trx_FinanceLeaseRepayment_Main.TypeOfPayment='" & QuoteSqlText(inForm.cmbTypes.SelectedValue) & "'" &
                     " AND Trx_FinanceLeaseRepayment_Main.ItemDescription = '" & strQuoteItemDesc & "'"

            dsList = gf_ExecuteDataset(sSQL)


            With dsList.Tables(0)
                If .Rows.Count > 0 Then
                    gf_checkTransID = .Rows(0).Item(0)
                Else
                    gf_checkTransID = 0
                End If
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_checkTransID = 0
        End Try
    End Function


    ''' <summary>
    ''' Reloads the item list for a sub category from the creditor master across all years, unlike
    ''' the year-filtered list bound at initialization; GROUP BY leaves one row per description. The
    ''' display and value members set at initialization stay in force because the column name is
    ''' unchanged.
    ''' </summary>
    Private Sub RetrieveItemDescription(ByRef inForm As Object, ByRef sSubCategory As String, ByRef sFiscalMonth As String)
        Dim sSQL As String
        Dim dsList As DataSet
        Dim dtMS As DataTable


        Try

            sSQL = "Select ItemDescription " & _
                   " From M_FinanceLeaseCreditor " & _
                   " WHERE CompanyID ='" & gCompanyID & "'" & _
                   " AND SubCategoryID ='" & QuoteSqlText(sSubCategory) & "' " & _
                   " Group By ItemDescription "

            dsList = gf_ExecuteDataset(sSQL)


            dtMS = dsList.Tables(0)
            If dtMS.Rows.Count > 0 Then

                inForm.cmbItemDesc.DataSource = dsList.Tables(0)
            Else
                ' With no items, the selection is cleared before the empty table is bound.
                inForm.cmbItemDesc.SelectedValue = ""
                inForm.cmbItemDesc.DataSource = dsList.Tables(0)
            End If
            dtMS = Nothing


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the creditor master already has a row for this item, sub category, year
    ''' and exact month, with the month compared as an int; gf_SaveRecord calls
    ''' InsertFinanceLeaseCreditor only when this is False.
    ''' </summary>
    Private Function ValidateFinanceLeaseCreditor(ByVal sCompanyId As String, ByVal sItemDescription As String, _
                                                  ByVal sFiscalYear As String, ByVal sFiscalMonth As String, _
                                                   ByVal sSubcat As String) As Boolean
        Dim dsList As DataSet
        Dim sSQL As String
        Dim strQuoteItemDesc As String

        strQuoteItemDesc = sItemDescription
        strQuoteItemDesc = strQuoteItemDesc.Replace("'", "''")

        sSQL = "Select * From M_FinanceLeaseCreditor" & _
                      " Where CompanyID ='" & gCompanyID & "'" & _
                      " AND ItemDescription = '" & strQuoteItemDesc & "'" & _
                      " AND SubCategoryID ='" & QuoteSqlText(sSubcat) & "'" & _
                      " AND FiscalYear ='" & QuoteSqlText(sFiscalYear) & "'" & _
                      " AND CAST(FiscalMonth as int) ='" & QuoteSqlText(sFiscalMonth) & "'"

        dsList = gf_ExecuteDataset(sSQL)

        If dsList.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function InsertFinanceLeaseCreditor(ByVal sSubCategory As String, ByVal sItemDescription As String, _
                                                ByVal sFiscalMonth As String) As Boolean
        Dim dsList As DataSet
        Dim iCount As Integer
        Dim sStoredProc As String
        Dim sqlCompanyID, sqlFiscalYear, sqlFiscalMonth, sqlItemDesc, sqlSubCategory As SqlClient.SqlParameter
        Dim sqlDataType, sqlCodeType As SqlClient.SqlParameter
        Dim sqlInsert, sqlQuid, sqlMovement, sqlRepayment As SqlClient.SqlParameter

        Try

            sqlCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sqlFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sqlItemDesc = New SqlClient.SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            sqlSubCategory = New SqlClient.SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            sqlDataType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            sqlCodeType = New SqlClient.SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            sqlInsert = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 100)
            sqlQuid = New SqlClient.SqlParameter("@Addition", SqlDbType.NVarChar, 100)
            sqlMovement = New SqlClient.SqlParameter("@Repayment", SqlDbType.NVarChar, 100)
            sqlRepayment = New SqlClient.SqlParameter("@Settlement", SqlDbType.NVarChar, 100)

            dsList = gf_ExecuteDataset("Select * From M_FinanceLeaseCreditor" & _
                           " Where CompanyID ='" & gCompanyID & "'" & _
                           " AND ItemDescription = '" & Replace(sItemDescription, "'", "''") & "'" & _
                           " AND SubCategoryID ='" & QuoteSqlText(sSubCategory) & "'" & _
                           " AND FiscalYear ='" & gCurrentYear & "'" & _
                           " AND CAST(FiscalMonth as int) ='" & QuoteSqlText(sFiscalMonth) & "'")

            If dsList.Tables(0).Rows.Count > 0 Then
                sStoredProc = "Finproc_M_FinanceLeaseCreditorUpdate"
            Else
                sStoredProc = "Finproc_M_FinanceLeaseCreditorInsert"
            End If

            sqlCompanyID.Value = gCompanyID
            sqlFiscalYear.Value = gCurrentYear
            sqlFiscalMonth.Value = sFiscalMonth
            sqlItemDesc.Value = sItemDescription
            sqlSubCategory.Value = sSubCategory

            ' Makes one call per combination of data type and code type: QUALIFYING and
            ' NONQUALIFYING for INTERESTSUSPEND, then the same pair for PRINCIPAL, with all four
            ' amounts zero.
            For iCount = 1 To 4
                Select Case iCount
                    Case 1
                        sqlDataType.Value = "QUALIFYING"
                        sqlCodeType.Value = "INTERESTSUSPEND"
                        sqlInsert.Value = 0
                        sqlQuid.Value = 0
                        sqlMovement.Value = 0
                        sqlRepayment.Value = 0

                    Case 2
                        sqlDataType.Value = "NONQUALIFYING"
                        sqlCodeType.Value = "INTERESTSUSPEND"
                        sqlInsert.Value = 0
                        sqlQuid.Value = 0
                        sqlMovement.Value = 0
                        sqlRepayment.Value = 0

                    Case 3
                        sqlDataType.Value = "QUALIFYING"
                        sqlCodeType.Value = "PRINCIPAL"
                        sqlInsert.Value = 0
                        sqlQuid.Value = 0
                        sqlMovement.Value = 0
                        sqlRepayment.Value = 0

                    Case 4
                        sqlDataType.Value = "NONQUALIFYING"
                        sqlCodeType.Value = "PRINCIPAL"
                        sqlInsert.Value = 0
                        sqlQuid.Value = 0
                        sqlMovement.Value = 0
                        sqlRepayment.Value = 0
                End Select

                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, _
                                       sqlCompanyID, sqlFiscalYear, _
                                       sqlFiscalMonth, sqlItemDesc, sqlSubCategory, sqlDataType, sqlCodeType, _
                                       sqlInsert, sqlQuid, sqlMovement, sqlRepayment)
            Next
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' Returns the sub category description for a detail entry matched by sub category, item, year
    ''' and month; gf_DeleteRecord uses it for its audit row. DISTINCT collapses the two detail rows
    ''' of one entry. No match gives an empty string, and any exception is swallowed and also yields
    ''' an empty string.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sItemDescription As String, _
                                   ByRef sFiscalMonth As String) As String
        Dim sSQL As String
        Dim dsFinLeaseRepayment As DataSet
        Dim dtFinLeaseRepayment As DataTable

        Try

            gf_RetrieveRecord = ""

            dsFinLeaseRepayment = New DataSet
            Dim strQuoteItemDesc As String

            strQuoteItemDesc = sItemDescription
            strQuoteItemDesc = strQuoteItemDesc.Replace("'", "''")

            sSQL = "SELECT DISTINCT Description, ItemDescription FROM Trx_FinanceLeaseRepayment_Details A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON" & _
                         "      A.SubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID WHERE A.CompanyID = '" & gCompanyID & _
                         "' AND A.SubCategoryID = '" & QuoteSqlText(sFinCode) & "' AND" & _
                         "       ItemDescription = '" & strQuoteItemDesc & "' AND FiscalYear = '" & gCurrentYear & "' AND" & _
                         "       CAST(FiscalMonth AS INT) = '" & QuoteSqlText(sFiscalMonth) & "'"

            dsFinLeaseRepayment = gf_ExecuteDataset(sSQL)

            'CHECK IF RECORD EXISTS
            With dsFinLeaseRepayment
                If .Tables.Count > 0 Then
                    dtFinLeaseRepayment = .Tables(0)

                    If dtFinLeaseRepayment.Rows.Count > 0 Then
                        gf_RetrieveRecord = dtFinLeaseRepayment.Rows(0).Item("Description")
                    End If

                    dtFinLeaseRepayment = Nothing
                End If
            End With

        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try

    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string, and every single quote is
    ''' doubled so the value stays inside its SQL literal: Lessor's car becomes Lessor''s car.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Asks for save permission when blnIsSave is True and for delete permission otherwise, both
    ''' against SingleSetupTranx and UserGroupId; an exception is reported and yields False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            ' validate save form authority
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId)
                ' validate delete form authority
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleSetupTranx", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
