' Stores payment entries, each keyed by company, fiscal year, period, asset item and payment type.
' Each entry has one main row in Trx_AR_FLPayment_Entry_Main and two detail rows of principle and
' interest amounts, one QUALIFYING and one NONQUALIFYING. gf_IntializeForm fills the summary grid
' and lookups, and gf_Validate checks the fields and rejects duplicates. gf_SaveRecord then writes
' an audit entry, the main row and both detail rows in one transaction; on update it first clears
' the old details through gf_DeleteRecord. gf_RetrieveRecord reloads a saved entry into the
' cascaded lookups and number boxes. The parameterized reads go through pf_ExecuteDataset.
Imports DrateTix
Imports System.Windows.Forms
Imports System.Data.SqlClient

Public Class clsTrxARFLPaymentEntry : Inherits clsData

#Region "variable"
    ''' <summary>
    ''' Used only while reloading a record, to refill the main and sub category lookup lists from
    ''' their parent selections.
    ''' </summary>
    Dim pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Used only while reloading a record, to refill the asset item lookup from the chosen sub
    ''' category and the filter option.
    ''' </summary>
    Dim pclsTrxARFLEntry As New clsTrxARFLEntry
#End Region

#Region "Inherited Function"
    ''' <summary>
    ''' These base-class overrides have no body, so each returns its type's default. The overloads
    ''' in the Function region take the controls they act on as arguments and do the work.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
#End Region

#Region "Function"
    ''' <summary>
    ''' Prepares the entry form. It binds the summary grid to the entries of the current company and
    ''' fiscal year, sets up the period controls, and configures the asset type and payment type
    ''' lookups. Any exception goes to the shared error handler and is not thrown.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                                     ByRef txtYear As FMerge_TextBox, _
                                     ByRef cboPeriod As FMerge_LookUp, _
                                     ByRef lblPeriod As Label, _
                                     ByRef cboAssetType As FMerge_LookUp, _
                                     ByRef cboTypeOfPayment As FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim ds As DataSet

        Try

            ' The join to M_SystemParameter turns the stored TypeofPayment ID into its
            ' description. Rows with month 99 are left out. Months are cast to integers so they
            ' sort numerically: period 10 comes after 9, not between 1 and 2 as text would.
            sSQL = "SELECT Fin_AR_FLPaymentEntry_Code, B.Code, B.Description, C.Description AS TypeOfPayment, FiscalMonth " & _
                   "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                   "     INNER JOIN M_SystemParameter C WITH (NOLOCK) ON A.TypeofPayment = ParameterID " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                   "      CAST(FiscalMonth AS INT) <> '99' AND ParameterType = 'PAYMENTTYPE' " & _
                   "ORDER BY CAST(FiscalMonth AS INT), B.Code, ParameterID DESC"

            ds = clsConnection.gf_ExecuteDataset(sSQL)

            ' The column names used below must match the aliases in the query above. A missing
            ' name gives no column object, and the exception goes to the catch block.
            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()
                ' The entry code stays in the grid, hidden, so each row still carries the key of
                ' its entry.
                .Columns("Fin_AR_FLPaymentEntry_Code").Visible = False
                .Columns("Code").HeaderText = "Asset Item Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Asset Item Desc"
                .Columns("Description").Width = 300
                .Columns("TypeOfPayment").HeaderText = "Type of Payment"
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 65
            End With

            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            ' Asset types are limited to the current company. Payment types come from the
            ' PAYMENTTYPE parameters, ordered by ID descending, the same order the grid uses
            ' within a period and item.
            With cboAssetType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description " & _
                             "FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            With cboTypeOfPayment
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK)"
                .WhereClause = "WHERE ParameterType = 'PAYMENTTYPE'"
                .OrderBy = "ORDER BY ParameterID DESC"
                .ReturnValue = "Description"
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, so only one control is
    ''' marked, or two for a duplicate when periods apply. The period is required only when
    ''' gTransactionYearType is not YEAR. Asset type and both categories are required only when
    ''' chkFilterOption is unchecked. Any exception is passed to the error handler and makes the
    ''' result False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef chkFilterOption As CheckBox, _
                                ByRef cboPeriod As FMerge_LookUp, _
                                ByRef cboType As FMerge_LookUp, _
                                ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, _
                                ByRef cboAssetItem As FMerge_LookUp, _
                                ByRef cboTypeOfPayment As FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim ds As DataSet

        Try

            gf_Validate = True
            ' Clearing first removes markers left by an earlier failed attempt.
            ErrorProvider.Clear()
            ds = New DataSet
            Dim sAssetItemCode As String = ""


            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Return False
                End If
            End If
            If chkFilterOption.Checked = False Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Return False
                End If
                If cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Return False
                End If
                If cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Return False
                End If
            End If

            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("InvalidAssetItemDesc"))
                gf_Validate = False
                Return False
            End If

            ' This runs only after an asset item is known to be chosen, and its error is shown on
            ' the asset item control.
            If gf_DetermineIsARProfileExists() = False Then
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("NoARProfile"))
                gf_Validate = False
                Return False
            End If

            If cboTypeOfPayment.Text.Trim = "" Then
                ErrorProvider.SetError(cboTypeOfPayment, resourcesError.GetString("InvalidTypeOfPaymentDesc"))
                gf_Validate = False
                Return False
            End If

            ' The lookup yields the item's key column here, not its displayed description, because
            ' the duplicate query compares keys.
            sAssetItemCode = cboAssetItem.Text("Fin_AR_Item_Code")

            ' The combination of company, year, period, asset item and payment type must be
            ' unique. When editing (sFinCode not empty), the entry's own row is excluded, so
            ' re-saving an unchanged record is not a duplicate. Example: editing entry 15 with no
            ' other match returns no rows, and validation passes.
            sSQL = "SELECT * FROM Trx_AR_FLPayment_Entry_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID " & _
                        "AND FiscalYear = @FiscalYear AND " & _
                        "      FiscalMonth = @FiscalMonth AND Fin_AR_Item_Code = @Fin_AR_Item_Code AND " & _
                        "      TypeofPayment = @TypeofPayment"
            If sFinCode <> "" Then
                sSQL = sSQL & " AND  Fin_AR_FLPaymentEntry_Code <> @Fin_AR_FLPaymentEntry_Code"
                ds = pf_ExecuteDataset(sSQL, _
                                       New SqlParameter("@CompanyID", gCompanyID), _
                                       New SqlParameter("@FiscalYear", gCurrentYear), _
                                       New SqlParameter("@FiscalMonth", cboPeriod.Text("FiscalMonth")), _
                                       New SqlParameter("@Fin_AR_Item_Code", sAssetItemCode), _
                                       New SqlParameter("@TypeofPayment", cboTypeOfPayment.Text("ParameterID")), _
                                       New SqlParameter("@Fin_AR_FLPaymentEntry_Code", sFinCode))
            Else
                ds = pf_ExecuteDataset(sSQL, _
                                       New SqlParameter("@CompanyID", gCompanyID), _
                                       New SqlParameter("@FiscalYear", gCurrentYear), _
                                       New SqlParameter("@FiscalMonth", cboPeriod.Text("FiscalMonth")), _
                                       New SqlParameter("@Fin_AR_Item_Code", sAssetItemCode), _
                                       New SqlParameter("@TypeofPayment", cboTypeOfPayment.Text("ParameterID")))
            End If
            ' Any row found is a duplicate. The period control is flagged too only when periods
            ' apply, matching the period check at the top.
            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        If gTransactionYearType <> "YEAR" Then
                            ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                        End If
                        ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("InvalidDuplicateRecords"))
                        gf_Validate = False
                        Return False
                    End If
                End With
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes an entry. With bAll False it removes only the detail rows and starts no transaction;
    ''' gf_SaveRecord uses this to clear old details inside its own transaction. With bAll True it
    ''' runs its own transaction: details, then an audit entry, then the main row, then commit. It
    ''' rolls back if the audit fails or anything throws. An empty code returns at once with the
    ''' default False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        Try

            Dim ParamName_Fin_AR_FLPaymentEntry_Code As SqlParameter
            Dim sSPName As String
            Dim sFiscalYear As String = ""
            Dim sFiscalMonth As String = ""
            Dim sCode As String = ""
            Dim sDescription As String = ""
            Dim sTypeofPayment As String = ""

            If sFinCode = "" Then
                Exit Function
            End If

            If bAll = True Then
                gf_BeginTrans()
            End If

            ' One parameter object serves both stored procedure calls. The string code is
            ' converted to Int when the command runs.
            ParamName_Fin_AR_FLPaymentEntry_Code = New SqlParameter("@Fin_AR_FLPaymentEntry_Code", SqlDbType.Int)
            ParamName_Fin_AR_FLPaymentEntry_Code.Value = sFinCode

            sSPName = "Finproc_Trx_AR_FLPayment_Entry_DetailDelete"
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                      ParamName_Fin_AR_FLPaymentEntry_Code)

            If bAll = True Then

                'Get Old Data
                gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription, sTypeofPayment)

                ' gf_RetrieveExistingCode must run before the main row is deleted below, because
                ' it reads the audit values from that row. With no matching row, the audit
                ' receives the empty strings set above.
                If gf_AuditTrialInsert(sFormName, sTypeofPayment, "", "", "", "", sCode, sDescription, _
                                       "", "", sFiscalYear, sFiscalMonth, "", "Delete", True) = False Then
                    gf_DeleteRecord = False
                    gf_RollbackTrans()
                    Exit Function
                End If

                ' The main row is removed last, after its detail rows and the audit entry.
                sSPName = "Finproc_Trx_AR_FLPayment_Entry_MainDelete"
                gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                          ParamName_Fin_AR_FLPaymentEntry_Code)

            End If

            If bAll = True Then
                gf_CommitTrans()
            End If
            gf_DeleteRecord = True

        Catch ex As Exception
            ' Only a transaction this call started is rolled back. With bAll False, the caller
            ' owns the transaction and rolls it back on the False result.
            If bAll = True Then
                gf_RollbackTrans()
            End If
            gclsError.gf_ErrorHandler(ex)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the two detail rows of an entry by calling the insert procedure twice. Both calls
    ''' reuse the same four parameter objects, with new values set between calls. Example: the
    ''' qualifying amounts, say 1000 and 50, are sent first, then the non-qualifying boxes. Any
    ''' exception is reported and returns False, which makes gf_SaveRecord roll back.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, _
                                   ByRef txtPrincipleQualifying As FMerge_NumberBox, _
                                   ByRef txtInterestQualifying As FMerge_NumberBox, _
                                   ByRef txtPrincipleNonQualifying As FMerge_NumberBox, _
                                   ByRef txtInterestNonQualifying As FMerge_NumberBox) As Boolean

        Dim sSPName As String

        Dim ParamName_Fin_AR_FLPaymentEntry_Code As SqlParameter
        Dim ParamName_DataType As SqlParameter
        Dim ParamName_Principle As SqlParameter
        Dim ParamName_Interest As SqlParameter

        Try

            pf_SaveDetail = True

            '---------------------------------------------------------------------------------------
            '   Insert Detail

            sSPName = "Finproc_Trx_AR_FLPayment_Entry_DetailInsert"

            ParamName_Fin_AR_FLPaymentEntry_Code = New SqlParameter("@Fin_AR_FLPaymentEntry_Code", SqlDbType.Int)
            ParamName_DataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            ParamName_Principle = New SqlParameter("@Principle", SqlDbType.Decimal)
            ParamName_Interest = New SqlParameter("@Interest", SqlDbType.Decimal)

            ' The code is either the main insert's output value or, on update, the existing entry
            ' code, as gf_SaveRecord passes it.
            ParamName_Fin_AR_FLPaymentEntry_Code.Value = sFinCode

            For X = 1 To 2
                Select Case X
                    Case 1
                        ParamName_DataType.Value = "QUALIFYING"
                        ' Each box's text passes through IsDBNumberNull before it is sent.
                        ParamName_Principle.Value = IsDBNumberNull(txtPrincipleQualifying.Text)
                        ParamName_Interest.Value = IsDBNumberNull(txtInterestQualifying.Text)
                    Case 2
                        ParamName_DataType.Value = "NONQUALIFYING"
                        ParamName_Principle.Value = IsDBNumberNull(txtPrincipleNonQualifying.Text)
                        ParamName_Interest.Value = IsDBNumberNull(txtInterestNonQualifying.Text)
                End Select

                gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                          ParamName_Fin_AR_FLPaymentEntry_Code, _
                                          ParamName_DataType, _
                                          ParamName_Principle, _
                                          ParamName_Interest)
            Next

        Catch ex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills the ByRef outputs from the main row for audit use. When no row is found, the
    ''' outputs keep the values passed in; an error is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                                                        ByRef sCode As String, ByRef sDescription As String, ByRef sTypeofPayment As String) As Boolean

        Dim sSQL As String
        Dim ds As DataSet

        Try

            ds = New DataSet
            ' The joins give the audit the item code, the item description and the payment type
            ' description, rather than IDs. Only the first row returned is used.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, B.Description, C.Description AS TypeofPayment " & _
                       "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                       "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                       "     INNER JOIN M_SystemParameter C WITH (NOLOCK) ON A.TypeofPayment = C.ParameterID " & _
                       "WHERE A.CompanyID = @CompanyID AND ParameterType = 'PAYMENTTYPE' AND " & _
                       "      Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code"
            ds = pf_ExecuteDataset(sSQL, _
                                   New SqlParameter("@CompanyID", gCompanyID), _
                                   New SqlParameter("@Fin_AR_FLPaymentEntry_Code", sFinCode))

            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        sFiscalYear = .Rows(0)("FiscalYear")
                        sFiscalMonth = .Rows(0)("FiscalMonth")
                        sCode = .Rows(0)("Code")
                        sDescription = .Rows(0)("Description")
                        sTypeofPayment = .Rows(0)("TypeofPayment")
                    End If
                End With
            End If


        Catch ex As Exception
            ' Inside gf_DeleteRecord, this lands in its catch block, which rolls the transaction
            ' back.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads one saved entry into the form: period, category chain, asset item and payment type
    ''' from the main row, then amounts from the detail rows. Returns True once both queries have
    ''' run, even if they found no rows; the controls then keep their current values.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                                      ByRef cboAssetType As FMerge_LookUp, _
                                      ByRef cboMainCat As FMerge_LookUp, _
                                      ByRef cboSubCat As FMerge_LookUp, _
                                      ByRef cboAssetItem As FMerge_LookUp, _
                                      ByRef cboTypeOfPayment As FMerge_LookUp, _
                                      ByRef chkFilterOption As CheckBox, _
                                      ByRef txtPrincipleQualifying As FMerge_NumberBox, _
                                      ByRef txtInterestQualifying As FMerge_NumberBox, _
                                      ByRef txtPrincipleNonQualifying As FMerge_NumberBox, _
                                      ByRef txtInterestNonQualifying As FMerge_NumberBox) As Boolean

        Dim sSQL As String
        Dim ds As DataSet

        Try

            ds = New DataSet
            ' Asset type and categories are not stored on the entry. They are reached through the
            ' asset item, its sub category, and that sub category's main category.
            sSQL = "SELECT FiscalYear, FiscalMonth, Fin_AR_AssetType_Code, D.Fin_AR_MainCategory_Code, C.Fin_AR_SubCategory_Code, " & _
                   "       A.Fin_AR_Item_Code, TypeofPayment " & _
                   "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                   "     INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = C.Fin_AR_SubCategory_Code " & _
                   "     INNER JOIN M_AR_MainCategory D WITH (NOLOCK) ON C.Fin_AR_MainCategory_Code = D.Fin_AR_MainCategory_Code " & _
                   "WHERE Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code"
            ds = pf_ExecuteDataset(sSQL, New SqlParameter("@Fin_AR_FLPaymentEntry_Code", sFinCode))

            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")

                        'Asset Type, Main Category, Sub Category
                        cboAssetType.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                        ' Order matters. Each lookup list is refilled from its parent's selection
                        ' before its own value is chosen, so the value is picked from a list built
                        ' for the right parent. Choosing the main category before gf_MainCat runs
                        ' would search the list of the previous asset type.
                        pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                        cboMainCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                        pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                        cboSubCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                        ' The asset item list also depends on chkFilterOption, which is passed as
                        ' it currently stands.
                        pclsTrxARFLEntry.gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
                        cboAssetItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Item_Code")), "Fin_AR_Item_Code")

                        ' The stored TypeofPayment is matched against the lookup's ParameterID
                        ' column, the same column gf_SaveRecord writes from.
                        cboTypeOfPayment.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("TypeofPayment")), "ParameterID")
                    End If
                End With
            End If

            sSQL = "SELECT DataType, Principle, Interest FROM Trx_AR_FLPayment_Entry_Detail WITH (NOLOCK) WHERE Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code"
            ' The first DataSet is disposed before the variable is reused for the detail query.
            ds.Dispose()

            ds = pf_ExecuteDataset(sSQL, New SqlParameter("@Fin_AR_FLPaymentEntry_Code", sFinCode))
            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        ' Rows are routed by DataType, and any other value is ignored. If one type
                        ' is missing, its two boxes keep whatever they showed before.
                        For i = 0 To .Rows.Count - 1
                            If .Rows(i)("DataType") = "NONQUALIFYING" Then
                                txtPrincipleNonQualifying.Text = FormatNumber(IsDBNumberNull(.Rows(i)("Principle")), False)
                                txtInterestNonQualifying.Text = FormatNumber(IsDBNumberNull(.Rows(i)("Interest")), False)
                            ElseIf .Rows(i)("DataType") = "QUALIFYING" Then
                                txtPrincipleQualifying.Text = FormatNumber(IsDBNumberNull(.Rows(i)("Principle")), False)
                                txtInterestQualifying.Text = FormatNumber(IsDBNumberNull(.Rows(i)("Interest")), False)
                            End If
                        Next
                    End If
                End With
            End If

            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_RetrieveRecord = False
        End Try

    End Function
    ''' <summary>
    ''' Finds the code of the entry for the current company and year that matches a period, asset
    ''' item and payment type, and writes it to sFinCode. sFinCode is cleared first, so an empty
    ''' result means no such entry exists. Returns False only on an exception.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboAssetItem As FMerge_LookUp, _
                                      ByRef cboTypeOfPayment As FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim ds As DataSet

        Try

            gf_RetrieveRecord = True
            ds = New DataSet
            '------------------------------ Main ------------------------------------------------

            sFinCode = ""

            ' The month is compared as an integer, so a stored '03' matches a passed '3'.
            sSQL = "SELECT Fin_AR_FLPaymentEntry_Code FROM Trx_AR_FLPayment_Entry_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID " & _
                       "AND FiscalYear = @FiscalYear AND " & _
                       "      CAST(FiscalMonth AS INT) = @FiscalMonth AND Fin_AR_Item_Code = @Fin_AR_Item_Code AND " & _
                       "      TypeofPayment = @TypeofPayment"
            ds = pf_ExecuteDataset(sSQL, _
                                   New SqlParameter("@CompanyID", gCompanyID), _
                                   New SqlParameter("@FiscalYear", gCurrentYear), _
                                   New SqlParameter("@FiscalMonth", sFiscalMonth), _
                                   New SqlParameter("@Fin_AR_Item_Code", cboAssetItem.Text("Fin_AR_Item_Code")), _
                                   New SqlParameter("@TypeofPayment", cboTypeOfPayment.Text("ParameterID")))
            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        sFinCode = .Rows(0)("Fin_AR_FLPaymentEntry_Code")
                    End If
                End With
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_RetrieveRecord = False
        End Try

    End Function
    ''' <summary>
    ''' Saves the main row and its two detail rows in one transaction. An empty sFinCode inserts a
    ''' new entry and takes its code from the output parameter. Otherwise the entry is updated,
    ''' after its old detail rows are deleted so that pf_SaveDetail can insert fresh ones. A failure
    ''' in the delete, audit, main procedure or detail step rolls everything back.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboAssetItem As FMerge_LookUp, _
                                  ByRef cboTypeOfPayment As FMerge_LookUp, _
                                  ByRef txtPrincipleQualifying As FMerge_NumberBox, _
                                  ByRef txtInterestQualifying As FMerge_NumberBox, _
                                  ByRef txtPrincipleNonQualifying As FMerge_NumberBox, _
                                  ByRef txtInterestNonQualifying As FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean

        Dim sSPName As String

        Dim ParamName_CompanyID As SqlParameter
        Dim ParamName_Fiscal_Year As SqlParameter
        Dim ParamName_Fiscal_Month As SqlParameter
        Dim ParamName_Fin_AR_Item_Code As SqlParameter
        Dim ParamName_TypeofPayment As SqlParameter
        Dim ParamName_Fin_AR_Trx_ReturnCode As SqlParameter
        Dim sAction As String

        Try

            sAction = ""
            ParamName_CompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            ParamName_Fiscal_Year = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParamName_Fiscal_Month = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParamName_Fin_AR_Item_Code = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            ParamName_TypeofPayment = New SqlParameter("@TypeofPayment", SqlDbType.NVarChar, 20)
            ParamName_Fin_AR_Trx_ReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)
            gf_BeginTrans()

            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_FLPayment_Entry_MainInsert"
                ' On insert, this parameter is an output that receives the new entry code from the
                ' procedure.
                ParamName_Fin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                ParamName_Fin_AR_Trx_ReturnCode.Value = ""
                ParamName_Fin_AR_Trx_ReturnCode.Value = 0

                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_FLPayment_Entry_MainUpdate"
                ' On update, the same variable is replaced with an input parameter carrying the
                ' existing code. Either way, pf_SaveDetail later reads the right code from .Value.
                ' Example: updating entry 15 passes 15, while an insert passes the code the
                ' procedure wrote back.
                ParamName_Fin_AR_Trx_ReturnCode = New SqlParameter("@Fin_AR_FLPaymentEntry_Code", SqlDbType.Int)
                ParamName_Fin_AR_Trx_ReturnCode.Value = sFinCode

                ' Called with bAll False, so only the detail rows are removed and no second
                ' transaction is started.
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    gf_SaveRecord = False
                    gf_RollbackTrans()
                    Exit Function
                End If

                sAction = "Update"
            End If

            ParamName_CompanyID.Value = gCompanyID
            ParamName_Fiscal_Year.Value = gCurrentYear
            ParamName_Fiscal_Month.Value = cboPeriod.Text("FiscalMonth")
            ParamName_Fin_AR_Item_Code.Value = cboAssetItem.Text("Fin_AR_Item_Code")
            ParamName_TypeofPayment.Value = cboTypeOfPayment.Text("ParameterID")

            ' The audit entry is written before the main row changes. It uses the displayed
            ' payment type and item text, the item's Code column, and the chosen period.
            If gf_AuditTrialInsert(sFormName, cboTypeOfPayment.Text, "", "", "", "", cboAssetItem.Text("Code"), cboAssetItem.Text, "", "", gCurrentYear, _
                                   ParamName_Fiscal_Month.Value, "", sAction, True) = False Then
                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If

            ' Insert and update receive the same six-parameter list; only the last parameter's
            ' name and direction differ between the two paths.
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                      ParamName_CompanyID, _
                                      ParamName_Fiscal_Year, _
                                      ParamName_Fiscal_Month, _
                                      ParamName_Fin_AR_Item_Code, _
                                      ParamName_TypeofPayment, _
                                      ParamName_Fin_AR_Trx_ReturnCode)

            If pf_SaveDetail(ParamName_Fin_AR_Trx_ReturnCode.Value, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying) = False Then
                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If

            gf_CommitTrans()
            gf_SaveRecord = True

        Catch ex As Exception
            ' The rollback undoes whatever the failing step left in the open transaction.
            gf_SaveRecord = False
            gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Runs one parameterized query on a new connection. The adapter opens and closes the
    ''' connection, the Using blocks dispose it, and the filled DataSet is returned. Exceptions are
    ''' not caught here, so each caller's catch block handles them.
    ''' </summary>
    Private Function pf_ExecuteDataset(ByVal sSQL As String, ByVal ParamArray arrParams() As SqlParameter) As DataSet
        Dim ds As New DataSet
        Using cn As New SqlConnection(clsConnection.strConnection)
            Using cmd As New SqlCommand(sSQL, cn)
                For Each p As SqlParameter In arrParams
                    ' ADO.NET does not send a parameter whose Value is Nothing, so the query would
                    ' fail for a missing parameter. An empty string is sent instead.
                    If p.Value Is Nothing Then p.Value = String.Empty
                    cmd.Parameters.Add(p)
                Next
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            End Using
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' Any exception is reported without rethrowing and denies the action by returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            'to determine if user have the right to save, delete and post a record
            'save --> going to check for AllowSave
            'delete & post --> going to check for AllowDelete
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTranx", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region

End Class
