Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class clsImport
    Inherits clsData

    ''' <summary>
    ''' Holds the backup's asset-type rows. pf_ARAssetType fills it, and each row keeps its new code
    ''' in Fin_New_AR_AssetType_Code. pf_ARMainCat reads it to translate each main category's asset
    ''' type, so it has data only after M_AR_AssetsType has run earlier in the same import.
    ''' </summary>
    Dim dtMARAssetType As DataTable
    ''' <summary>
    ''' Holds the backup's main-category rows in the same way. pf_ARMainCat sets it and pf_ARSubCat
    ''' reads it. If it is Nothing or has no rows, pf_ARNewCode returns 0 for every sub category's
    ''' main category.
    ''' </summary>
    Dim dtMARMainCategory As DataTable
    ''' <summary>
    ''' Key map for a new company. The outer key is an identity column name, the inner key is the
    ''' backup's value as text, and the value is the new identity. For example,
    ''' dKeys("SubCategoryID")("15") = 42 turns SubCategoryID 15 in a later row into 42. ImportData
    ''' clears it at the start so keys from an earlier import do not carry over.
    ''' </summary>
    Dim dKeys As New Dictionary(Of String, Dictionary(Of String, Object))

#Region "Data Import"
    ''' <summary>
    ''' Walks M_TableSequence in order and restores each named table, either through its dedicated
    ''' handler or through the generic insert path. It returns True only if no step set it to False.
    ''' The column types in ldataset come from the backup's inline schema, and the quoting rules
    ''' below depend on them.
    ''' </summary>
    Private Function ImportData(ByRef inForm As T_Import, ByVal ldataset As DataSet, ByRef bCreateCo As Boolean) As Boolean
        Dim lstrSql As String, lstrSqlValues As String
        Dim lrsGs As DataSet, li_maxTable As Integer
        Dim dtCurInfo As DateTimeFormatInfo
        Dim sDatePattern As String
        Dim lRowCount As Integer

        ' The culture's short date pattern decides whether the literal INSERTs start with SET
        ' DATEFORMAT DMY. With "dd/MM/yyyy" the pattern starts with "d", so DMY is set; with
        ' "M/d/yyyy" no DATEFORMAT is sent.
        dtCurInfo = (New CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString())).DateTimeFormat
        sDatePattern = dtCurInfo.ShortDatePattern

        ' Every failure below sets the result to False and leaves with Exit For rather than Exit
        ' Function, so the gs_UpdateM_SystemSetting(False) call after the loop still runs.
        ImportData = True
        ' Identities kept by an earlier import must not translate this one's rows.
        dKeys.Clear()

        ' Paired with the False call after the loop and the one in the Catch, so the False call
        ' runs on both the normal path and the exception path.
        gs_UpdateM_SystemSetting(True)
        Try
            ' The CAST makes "10" sort after "9" instead of before it. The order matters:
            ' pf_CompanyProfile sets gCompanyID, which every later insert uses; asset types must
            ' come before main categories and main categories before sub categories; and identity
            ' tables must come before the rows that take their keys from dKeys.
            lstrSql = "SELECT Fin_TableName,Fin_Identity FROM M_TableSequence ORDER BY CAST(Fin_UpdateSeq AS int)"
            lrsGs = clsConnection.gf_ExecuteDataset(lstrSql)

            ' One progress step per sequence row. Each branch increments once only after it
            ' succeeds, so a full run ends exactly at Maximum and a failed table stops short.
            inForm.ProgressBar.Maximum = lrsGs.Tables(0).Rows.Count
            For li_maxTable = 0 To lrsGs.Tables(0).Rows.Count - 1
                ' Item returns an Object, which Option Strict Off compares as text with the Case
                ' labels. A name matching no label goes to Case Else, which writes nothing if the
                ' backup lacks that table.
                Select Case lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName")
                    Case "M_CompanyProfile"

                        ' For a new company, the profile row becomes a new company through
                        ' pf_CompanyProfile. Otherwise the row is written back with literal SQL
                        ' under the current gCompanyID.
                        If bCreateCo = True Then
                            Application.DoEvents()
                            If pf_CompanyProfile(ldataset) = False Then
                                ImportData = False
                                Exit For
                            End If
                        Else
                            Dim lTableCounter As Integer
                            Dim lColumnCounter As Integer
                            ' Finds the backup table with the sequence's name. If there is none,
                            ' nothing is inserted, but the branch still counts as done.
                            For lTableCounter = 0 To ldataset.Tables.Count - 1
                                If ldataset.Tables(lTableCounter).TableName = lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName") Then
                                    For lRowCount = 0 To ldataset.Tables(lTableCounter).Rows.Count - 1

                                        lstrSql = ""

                                        ' The DMY prefix makes quoted dates written in a day-first
                                        ' culture parse day-first on the server.
                                        If sDatePattern.StartsWith("d", StringComparison.OrdinalIgnoreCase) Then
                                            ' IDENTITY_INSERT ON lets the INSERT supply explicit
                                            ' values for the table's identity column, so the
                                            ' backup row keeps its keys.
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON SET DATEFORMAT DMY INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        Else
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        End If
                                        lstrSqlValues = "Values ("
                                        ' Builds the bracketed column list and the values list in
                                        ' step. Closing brackets in a name are doubled. The last
                                        ' column closes both lists with ")", giving for example
                                        ' INSERT INTO T([CompanyID],[Code],[Amt]) Values
                                        ' ('7','A''1',12.5).
                                        For lColumnCounter = 0 To ldataset.Tables(lTableCounter).Columns.Count - 1
                                            If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                lstrSql = lstrSql & "[" & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName.Replace("]", "]]") & "],"
                                            Else
                                                lstrSql = lstrSql & "[" & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName.Replace("]", "]]") & "]) "
                                            End If
                                            ' String, Date and Boolean values are written quoted,
                                            ' using the value's ToString: a Date in the current
                                            ' culture's format (hence DATEFORMAT DMY), a Boolean
                                            ' as 'True' or 'False', which SQL Server converts to a
                                            ' bit. Every other type goes unquoted.
                                            If ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(String)) Or ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(Date)) Or ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(Boolean)) Then
                                                ' A CompanyID column always takes gCompanyID instead
                                                ' of the backup's value, in both the quoted and the
                                                ' unquoted branch.
                                                If ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName = "CompanyID" Then
                                                    If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                        lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "',"
                                                    Else
                                                        lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "')"
                                                    End If

                                                Else
                                                    Try
                                                        If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                            ' validSQLStr doubles single quotes, so a value like
                                                            ' O'Neil stays one literal.
                                                            lstrSqlValues = lstrSqlValues & "'" & validSQLStr(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString()) & "',"
                                                        Else
                                                            lstrSqlValues = lstrSqlValues & "'" & validSQLStr(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString()) & "')"
                                                        End If
                                                    Catch ex As Exception
                                                        gclsError.gf_ErrorHandler(ex, True)
                                                    End Try
                                                End If
                                            Else
                                                If ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName = "CompanyID" Then
                                                    If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                        lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "',"
                                                    Else
                                                        lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "')"
                                                    End If
                                                ElseIf lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then

                                                    ' DBNull.ToString gives "", so a null or empty
                                                    ' number is written as 0 rather than NULL.
                                                    If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                        lstrSqlValues = lstrSqlValues & "0,"
                                                    Else
                                                        Try
                                                            ' Invariant culture writes 1234.5 as "1234.5" even
                                                            ' where the current culture writes "1234,5", which
                                                            ' would split into two values in the list.
                                                            lstrSqlValues = lstrSqlValues & Convert.ToString(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter), CultureInfo.InvariantCulture) & ","
                                                        Catch ex As Exception
                                                            gclsError.gf_ErrorHandler(ex, True)
                                                        End Try
                                                    End If

                                                Else
                                                    If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                        lstrSqlValues = lstrSqlValues & "0)"
                                                    Else
                                                        lstrSqlValues = lstrSqlValues & Convert.ToString(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter), CultureInfo.InvariantCulture) & ")"
                                                    End If
                                                End If
                                            End If
                                        Next
                                        Try
                                            ' Each row is its own batch, so rows already inserted
                                            ' stay if a later row fails.
                                            SqlHelper.ExecuteNonQuery(clsConnection.strConnection, CommandType.Text, lstrSql & lstrSqlValues)
                                        Catch ex As Exception
                                            gclsError.gf_ErrorHandler(ex, True)
                                            ImportData = False
                                            ' This Exit For leaves only the row loop. The Exit For
                                            ' after the loop then leaves the table search, and the
                                            ' check below leaves the sequence loop.
                                            Exit For
                                        End Try
                                    Next
                                    Exit For
                                End If
                            Next
                            ' Stops the whole sequence when a row of the profile table failed.
                            If ImportData = False Then Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    ' Each dedicated handler returns False on failure, which ends the sequence
                    ' before the progress step. The cases below follow the same pattern.
                    Case "M_QualifyingAndNon_Main"
                        Application.DoEvents()
                        If QualifyingAndNonMain(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "M_QualifyingAndNon_Details"
                        Application.DoEvents()
                        If QualifyingAndNonDetails(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    ' The AR master handlers fill dtMARAssetType and dtMARMainCategory, which
                    ' later handlers read, so their sequence order decides whether codes
                    ' translate.
                    Case "M_AR_AssetsType"
                        Application.DoEvents()
                        If pf_ARAssetType(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "M_AR_MainCategory"
                        Application.DoEvents()
                        If pf_ARMainCat(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "M_AR_SubCategory"
                        Application.DoEvents()
                        If pf_ARSubCat(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_BizSource"
                        Application.DoEvents()
                        If pf_ARBizSource(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_Location"
                        Application.DoEvents()
                        If pf_ARLocation(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_Department"
                        Application.DoEvents()
                        If pf_ARDepartment(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_Profile"
                        Application.DoEvents()
                        If pf_ARProfile(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_RateOfCapitalAllowance"
                        Application.DoEvents()
                        If pf_ARCAClass(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_AssetItem"
                        Application.DoEvents()
                        If pf_ARItem(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_CAItem"
                        Application.DoEvents()
                        If pf_ARCAItem(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_Entry_Main"
                        Application.DoEvents()
                        If gf_TrxAREntry(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_CAEntry_Main"
                        Application.DoEvents()
                        If gf_TrxARCAEntry(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_Transfer_Main"
                        Application.DoEvents()
                        If gf_TrxARTrf(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_Disposal_Main"
                        Application.DoEvents()
                        If gf_TrxARDisp(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_HPEntry_Main"
                        Application.DoEvents()
                        If gf_TrxARHPEntry(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "M_AR_AccCode"
                        Application.DoEvents()
                        If pf_MARAccCode(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                        'TaxModule

                    Case "Trx_AR_PLBeforeTax"
                        Application.DoEvents()
                        If gf_TrxARPLBeforeTax(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_NonDeductableExpensesPD"
                        Application.DoEvents()
                        If gf_TrxARNonDeductableExpensesPD(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_NonDeductableExpensesTD"
                        Application.DoEvents()
                        If gf_TrxARNonDeductableExpensesTD(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_DeferredIncomeTD"
                        Application.DoEvents()
                        If gf_TrxARDeferredIncomeTD(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_DoubleDeductNonTaxPD"
                        Application.DoEvents()
                        If gf_TrxARDoubleDeductNonTaxPD(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_ExpenditureUnrealizedGain"
                        Application.DoEvents()
                        If gf_TrxARExpenditureUnrealizedGain(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_NonBusinessIncome"
                        Application.DoEvents()
                        If gf_TrxARNonBusinessIncome(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_UtilisationCA"
                        Application.DoEvents()
                        If gf_TrxARUtilisationCA(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_BusinessLoss"
                        Application.DoEvents()
                        If gf_TrxARBusinessLoss(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_COAMapping"
                        Application.DoEvents()
                        If gf_TrxARCOAMapping(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_TBImport"
                        Application.DoEvents()
                        If gf_TrxARTBImport(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_DefferedTaxAssetsNotRecog"
                        Application.DoEvents()
                        If gf_TrxARDefferedTaxAssetsNotRecog(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_GroupRelief"
                        Application.DoEvents()
                        If gf_TrxARGroupRelief(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)


                    Case "Trx_AR_IndustrialAdjustmentAllowance"
                        Application.DoEvents()
                        If gf_TrxARIndustrialAdjustmentAllowance(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_InvestmentTaxAllowance"
                        Application.DoEvents()
                        If gf_TrxARInvestmentTaxAllowance(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_ReinvestmentAllowance"
                        Application.DoEvents()
                        If gf_TrxARReinvestmentAllowance(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    Case "Trx_AR_IndustrialAdjAllowance_Deduct"
                        Application.DoEvents()
                        If gf_TrxARIndustrialAdjAllowanceDeduct(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_InvestmentTaxAllowance_Deduct"
                        Application.DoEvents()
                        If gf_TrxARInvestmentTaxAllowance_Deduct(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_ReinvestmentAllowance_Deduct"
                        Application.DoEvents()
                        If gf_TrxARReinvestmentAllowanceDeduct(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_UnderOverProvDeferTax"
                        Application.DoEvents()
                        If gf_TrxARUnderOverProvDeferTax(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_UnderOverProvCurrentTax"
                        Application.DoEvents()
                        If gf_TrxARUnderOverProvCurrentTax(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_PaymentCurrentTax"
                        Application.DoEvents()
                        If gf_TrxARPaymentCurrentTax(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_CurrentTax_LiabilitiesAsset_Open"
                        Application.DoEvents()
                        If gf_TrxARCurrentTaxLiabilitiesAssetOpen(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_EquityComponents_Main"
                        Application.DoEvents()
                        If gf_TrxAREquityComponents(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_FLEntry_Main"
                        Application.DoEvents()
                        If gf_TrxARFLEntry(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_FLPayment_Entry_Main"
                        Application.DoEvents()
                        If gf_TrxARFLPayment(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_PioneerLoss"
                        Application.DoEvents()
                        If gf_TrxARPioneerLoss(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_ExemptedPioneerIncome"
                        Application.DoEvents()
                        If gf_TrxARExemptedPioneerIncome(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_TransferCA"
                        Application.DoEvents()
                        If gf_TrxARTransferCA(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_RateOfCapitalAllowance"
                        Application.DoEvents()
                        If pf_TrxARRateOfCapitalAllowance(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)

                    Case "Trx_AR_FormatExcel_Batch"
                        Application.DoEvents()
                        If gf_TrxARFormatExcelBatch(ldataset) = False Then
                            ImportData = False
                            Exit For
                        End If
                        inForm.ProgressBar.Increment(1)
                    ' These tables write no rows in this method; only the progress advances.
                    Case "Trx_AR_Entry_Detail", "Trx_AR_CAEntry_Detail", "Trx_AR_Transfer_Detail", "Trx_AR_Disposal_Detail", "Trx_AR_HPEntry_Detail", "Trx_AR_EquityComponents_Details", "Trx_AR_FLEntry_Detail", "Trx_AR_FLPayment_Entry_Detail"
                        inForm.ProgressBar.Increment(1)
                    ' The generic path for every other sequenced table: a new company goes through
                    ' pf_InsertRows, and an existing company gets literal SQL built like the
                    ' profile branch.
                    Case Else
                        Dim lTableCounter As Integer
                        Dim lColumnCounter As Integer
                        For lTableCounter = 0 To ldataset.Tables.Count - 1
                            If ldataset.Tables(lTableCounter).TableName = lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName") Then
                                If bCreateCo Then
                                    ' A new company: the identity tables' rows (their key the first column) take new keys, which the later rows follow.
                                    pf_InsertRows(ldataset.Tables(lTableCounter), IIf(lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_Identity"), ldataset.Tables(lTableCounter).Columns(0).ColumnName, ""), lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_Identity"))
                                    ' Leaves the table search once pf_InsertRows is done; the
                                    ' progress step at the end of the case still runs. An
                                    ' exception from pf_InsertRows is caught by the outer Catch
                                    ' and fails the whole import.
                                    Exit For
                                End If
                                For lRowCount = 0 To ldataset.Tables(lTableCounter).Rows.Count - 1

                                    lstrSql = ""

                                    If sDatePattern.StartsWith("d", StringComparison.OrdinalIgnoreCase) Then
                                        ' Fin_Identity decides whether IDENTITY_INSERT is turned
                                        ' on. SQL Server rejects SET IDENTITY_INSERT on a table
                                        ' with no identity column, so the flag must match the
                                        ' table.
                                        If lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_Identity") Then
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON SET DATEFORMAT DMY INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        Else
                                            lstrSql = "SET DATEFORMAT DMY INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        End If
                                    Else
                                        If lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_Identity") Then
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        Else
                                            lstrSql = "INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        End If
                                    End If
                                    lstrSqlValues = "Values ("
                                    ' Same column and value rules as the profile branch: CompanyID
                                    ' becomes gCompanyID, text-like types are quoted with quotes
                                    ' doubled, and numbers are written in invariant form with an
                                    ' empty value as 0.
                                    For lColumnCounter = 0 To ldataset.Tables(lTableCounter).Columns.Count - 1
                                        If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                            lstrSql = lstrSql & "[" & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName.Replace("]", "]]") & "],"
                                        Else
                                            lstrSql = lstrSql & "[" & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName.Replace("]", "]]") & "]) "
                                        End If
                                        If ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(String)) Or ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(Date)) Or ldataset.Tables(lTableCounter).Columns(lColumnCounter).DataType.Equals(GetType(Boolean)) Then
                                            If ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName = "CompanyID" Then
                                                If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                    lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "',"
                                                Else
                                                    lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "')"
                                                End If

                                            Else
                                                Try
                                                    If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                        lstrSqlValues = lstrSqlValues & "'" & validSQLStr(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString()) & "',"
                                                    Else
                                                        lstrSqlValues = lstrSqlValues & "'" & validSQLStr(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString()) & "')"
                                                    End If
                                                Catch ex As Exception
                                                    gclsError.gf_ErrorHandler(ex, True)
                                                End Try
                                            End If
                                        Else
                                            If ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName = "CompanyID" Then
                                                If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                    lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "',"
                                                Else
                                                    lstrSqlValues = lstrSqlValues & "'" & gCompanyID & "')"
                                                End If
                                            ElseIf lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then

                                                If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                    lstrSqlValues = lstrSqlValues & "0,"
                                                Else
                                                    Try
                                                        lstrSqlValues = lstrSqlValues & Convert.ToString(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter), CultureInfo.InvariantCulture) & ","
                                                    Catch ex As Exception
                                                        gclsError.gf_ErrorHandler(ex, True)
                                                    End Try
                                                End If

                                            Else
                                                If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                    lstrSqlValues = lstrSqlValues & "0)"
                                                Else
                                                    lstrSqlValues = lstrSqlValues & Convert.ToString(ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter), CultureInfo.InvariantCulture) & ")"
                                                End If
                                            End If
                                        End If
                                    Next
                                    Try
                                        ' One batch per row; an error stops this table and,
                                        ' through the checks below, the whole sequence.
                                        SqlHelper.ExecuteNonQuery(clsConnection.strConnection, CommandType.Text, lstrSql & lstrSqlValues)
                                    Catch ex As Exception
                                        gclsError.gf_ErrorHandler(ex, True)
                                        ImportData = False
                                        ' Leaves only the row loop. The Exit For after the loop
                                        ' ends the table search, and the next check ends the
                                        ' sequence.
                                        Exit For
                                    End Try
                                Next
                                Exit For
                            End If
                        Next
                        ' Skips the progress step for a failed table, so the bar stops where the
                        ' failure happened.
                        If ImportData = False Then Exit For
                        inForm.ProgressBar.Increment(1)

                End Select
            Next

            ' Reached after the loop ends, whether it ended normally or by Exit For.
            gs_UpdateM_SystemSetting(False)

Exit_output:
            Exit Function

        Catch ex As Exception
            ' The exception path also makes the False call and reports the error.
            gs_UpdateM_SystemSetting(False)
            ImportData = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Restore"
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
    ''' Restores a backup written by T_Export: reads the file (decrypted with the password when
    ''' T_Export encrypted it) into a DataSet, then ImportData. A new company gets the backup's
    ''' rows under its own CompanyID; otherwise the current company's data is cleared first and
    ''' replaced.
    ''' </summary>
    Public Function gf_ImportData(ByRef inForm As T_Import, ByVal sLocation As String, ByVal sPassword As String, ByVal bCreateCo As Boolean) As Boolean
        Dim lDataSet As New DataSet
        Dim xmlDoc As New System.Xml.XmlDocument

        Try
            gf_ImportData = False

            ' An empty path or a missing file fails before anything is read or cleared.
            If sLocation = "" OrElse Not System.IO.File.Exists(sLocation) Then
                gclsError.gf_ErrorHandler("ImportFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                Exit Function
            End If

            ' With no resolver, loading the file fetches nothing the document refers to outside
            ' itself.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(sLocation)

            ' An EncryptedData element means the backup was written encrypted. Without a password
            ' the import stops before any data is touched.
            If xmlDoc.GetElementsByTagName("EncryptedData").Count > 0 Then
                If sPassword = "" Then
                    gclsError.gf_ErrorHandler("ImportPasswordReq", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    Exit Function
                End If
                ' Decrypt replaces the encrypted element in xmlDoc itself, so the ReadXml below
                ' reads the plain data.
                If Decrypt(xmlDoc, sPassword) = False Then
                    gclsError.gf_ErrorHandler("ImportPasswordWrong", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    Exit Function
                End If
            End If

            ' ReadSchema takes the column types from the backup's inline schema. ImportData relies
            ' on those types to decide which values are quoted.
            lDataSet.ReadXml(New System.Xml.XmlNodeReader(xmlDoc), XmlReadMode.ReadSchema)

            ' A backup without M_CompanyProfile is refused before the current company is cleared.
            If lDataSet.Tables.IndexOf("M_CompanyProfile") < 0 Then
                gclsError.gf_ErrorHandler("ImportFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                Exit Function
            End If

            ' For an existing company, its data is cleared before any insert. A later False from
            ' ImportData does not undo the clearing.
            If bCreateCo = False Then
                If pf_clearData(gCompanyID) = False Then
                    gclsError.gf_ErrorHandler("ImportFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    Exit Function
                End If
            End If

            ' The audit row is written only after a successful import. If the audit insert fails,
            ' the function returns False without the success message, even though the data is
            ' already restored.
            If ImportData(inForm, lDataSet, bCreateCo) Then
                If clsExtended.gf_AuditTrialInsert(inForm.Name, sLocation, "", "", "", "", "", "", "", "", "", "", "", "Process", False) = False Then
                    Exit Function
                End If
                ' Resets the bar, which a full run leaves at its Maximum.
                inForm.ProgressBar.Value = 0
                gclsError.gf_ErrorHandler("ImportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                gf_ImportData = True
            Else
                gclsError.gf_ErrorHandler("ImportFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
            End If

        Catch ex As Exception
            gf_ImportData = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the EncryptedData element written by clsExport.Encrypt with the data it holds:
    ''' TripleDES, keyed by the password padded or cut to 23 characters as clsExport does. False
    ''' when the password does not open it.
    ''' </summary>
    Private Function Decrypt(ByRef xmlDoc As System.Xml.XmlDocument, ByVal sPassword As String) As Boolean
        ' EncryptedXml works on xmlDoc itself, so ReplaceData changes the caller's document
        ' through the ByRef parameter.
        Dim exml As New System.Security.Cryptography.Xml.EncryptedXml(xmlDoc)
        Dim key As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim ed As New System.Security.Cryptography.Xml.EncryptedData
        Dim UE As New System.Text.UTF8Encoding
        Dim encElem As System.Xml.XmlElement

        Try
            ' The key is built from the password as CheckPassword returns it, not as typed.
            sPassword = clsExport.CheckPassword(sPassword)
            ' A VB array bound of Length gives Length + 1 bytes. For a 23-character password that
            ' is 24 bytes, a 192-bit TripleDES key whose last byte stays 0.
            Dim bytes(sPassword.Length) As Byte
            ' A character that UTF-8 encodes in more than one byte overruns the array. The
            ' exception is caught and returned as False, the same as a wrong password.
            UE.GetBytes(sPassword, 0, sPassword.Length, bytes, 0)
            key.Key = bytes

            ' Only the first EncryptedData element is decrypted.
            encElem = xmlDoc.GetElementsByTagName("EncryptedData")(0)
            ed.LoadXml(encElem)
            ' A wrong key usually throws during decryption and lands in the Catch as False. On
            ' success, the element is replaced by the decrypted XML nodes.
            exml.ReplaceData(encElem, exml.DecryptData(ed, key))

            ' A DataSet written with its default name has NewDataSet as its root, so decrypted
            ' content without that root counts as a failed password.
            Return xmlDoc.SelectSingleNode("/NewDataSet") IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Doubles the single quotes of a value written between quotes in the SQL text.</summary>
    Private Function validSQLStr(ByVal sValue As String) As String
        ' For example, O'Neil becomes O''Neil, which SQL reads back as O'Neil inside quotes.
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' The backup's company profile as a new company: its row without the old CompanyID, which
    ''' the new company takes in gCompanyID (all later tables are written under it), open to the
    ''' logins the new-company wizard grants (1 and 2) and to the user who restores it.
    ''' </summary>
    Private Function pf_CompanyProfile(ByVal ldataset As DataSet) As Boolean
        Dim dtProfile As DataTable

        Try
            dtProfile = ldataset.Tables(ldataset.Tables.IndexOf("M_CompanyProfile"))
            ' An empty profile table fails the restore instead of creating a company with no row.
            If dtProfile.Rows.Count = 0 Then Return False

            ' pf_InsertRows leaves CompanyID out, lets the server assign it and returns the new
            ' identity of the last row, the only one expected. It also maps the backup's CompanyID
            ' to the new one in dKeys("CompanyID").
            gCompanyID = CStr(pf_InsertRows(dtProfile, "CompanyID", True))
            ' The name and current year come from the same backup row that was just inserted.
            gCompanyName = IsDBStrNull(dtProfile.Rows(0).Item("CompanyName"))
            gCurrentYear = IsDBStrNull(dtProfile.Rows(0).Item("CurrentYear"))

            ' Distinct drops repeats: with LoginId 2 the list is {1, 2}, and login 2 gets
            ' UserGroupId rather than group 2. With LoginId 5 the list is {1, 2, 5}, granting
            ' groups 1, 2 and UserGroupId. A LoginId of 0 or less is skipped.
            For Each iLogin As Integer In New Integer() {1, 2, LoginId}.Distinct
                If iLogin > 0 Then
                    ' One access row per login for the new gCompanyID, sent with parameters.
                    SqlHelper.ExecuteNonQuery(strConnection, CommandType.Text, "INSERT INTO M_UserGroup_Access (GroupId, CompanyId, LoginId) VALUES (@GroupId, @CompanyId, @LoginId)", _
                                              New SqlParameter("@GroupId", If(iLogin = LoginId, UserGroupId, iLogin)), New SqlParameter("@CompanyId", gCompanyID), New SqlParameter("@LoginId", iLogin))
                End If
            Next

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    Private Function QualifyingAndNonMain(ByVal ldataset As DataSet) As Boolean
        ' No identity column is left out, so every column is inserted as in the backup except
        ' CompanyID, which pf_InsertRows sets to gCompanyID.
        Return pf_RestoreTable(ldataset, "M_QualifyingAndNon_Main", "")
    End Function

    ''' <summary>The transfers take new TransferIDs under the company.</summary>
    Private Function QualifyingAndNonDetails(ByVal ldataset As DataSet) As Boolean
        ' TransferID is left out, so the server assigns it. bReturnIdentity is False, so the new
        ' TransferIDs are not added to dKeys.
        Return pf_RestoreTable(ldataset, "M_QualifyingAndNon_Details", "TransferID")
    End Function

    ''' <summary>The backup's rows of the table, when it has the table, through pf_InsertRows.</summary>
    Private Function pf_RestoreTable(ByVal ldataset As DataSet, ByVal sTableName As String, ByVal sIdentity As String) As Boolean
        Try
            ' A backup without the table counts as a successful restore with nothing written.
            If ldataset.Tables.IndexOf(sTableName) >= 0 Then
                pf_InsertRows(ldataset.Tables(sTableName), sIdentity, False)
            End If
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts each row of the table into the table of the same name under gCompanyID, the values
    ''' as parameters, leaving out sIdentity (the table's identity column, which takes a new
    ''' value). bReturnIdentity gives the new identity of the last row and keeps each row's new key
    ''' in dKeys, which the columns of that name (From/ToSubCategoryID are SubCategoryIDs) of the
    ''' rows inserted later take instead of the backup's key.
    ''' </summary>
    Private Function pf_InsertRows(ByVal dtbl As DataTable, ByVal sIdentity As String, ByVal bReturnIdentity As Boolean) As Object
        Dim sColumns As String = ""
        Dim sValues As String = ""
        Dim oIdentity As Object = Nothing
        Dim sKey As String

        ' Starts a new map for this identity column, replacing any earlier map of the same name.
        If bReturnIdentity Then dKeys(sIdentity) = New Dictionary(Of String, Object)

        ' With columns TransferID (0), CompanyID (1) and Amount (2) and sIdentity "TransferID",
        ' the lists become "[CompanyID], [Amount]" and "@p1, @p2". Parameter names follow the
        ' column ordinal, so skipping a column leaves a gap in the numbers.
        For Each dc As DataColumn In dtbl.Columns
            If dc.ColumnName <> sIdentity Then
                sColumns = sColumns & IIf(sColumns = "", "", ", ") & "[" & dc.ColumnName & "]"
                sValues = sValues & IIf(sValues = "", "", ", ") & "@p" & dc.Ordinal
            End If
        Next

        ' One connection serves all rows of the table; each row gets its own command.
        Using conn As New SqlConnection(strConnection)
            conn.Open()
            For Each dr As DataRow In dtbl.Rows
                ' With bReturnIdentity, the SELECT runs in the same batch as the INSERT, so
                ' ExecuteScalar returns the new identity. Without it there is no result set and
                ' ExecuteScalar returns Nothing.
                Using cmd As New SqlCommand("INSERT INTO " & dtbl.TableName & " (" & sColumns & ") VALUES (" & sValues & ")" & IIf(bReturnIdentity, " SELECT CAST(SCOPE_IDENTITY() AS int)", ""), conn)
                    For Each dc As DataColumn In dtbl.Columns
                        ' CompanyID is checked first, so it always takes gCompanyID, even when it
                        ' is also sIdentity.
                        If dc.ColumnName = "CompanyID" Then
                            cmd.Parameters.AddWithValue("@p" & dc.Ordinal, gCompanyID)
                        ElseIf dc.ColumnName <> sIdentity Then
                            ' Strips From or To only when SubCategoryID follows and ends the name:
                            ' FromSubCategoryID and ToSubCategoryID both look up the SubCategoryID
                            ' map, while FromDate stays as it is.
                            sKey = System.Text.RegularExpressions.Regex.Replace(dc.ColumnName, "^(From|To)(?=SubCategoryID$)", "")
                            ' The value is compared as text with the map's old keys. With
                            ' dKeys("SubCategoryID")("15") = 42, a value of 15 is sent as 42; a
                            ' value not in the map, or a column with no map, is sent unchanged.
                            cmd.Parameters.AddWithValue("@p" & dc.Ordinal, If(dKeys.ContainsKey(sKey) AndAlso dKeys(sKey).ContainsKey(dr(dc).ToString), dKeys(sKey)(dr(dc).ToString), dr(dc)))
                        End If
                    Next
                    ' ExecuteScalar runs the INSERT and reads the SELECT's identity when there is
                    ' one.
                    oIdentity = cmd.ExecuteScalar()
                    ' Maps this row's backup key, as text, to the identity just assigned, for the
                    ' tables inserted later.
                    If bReturnIdentity Then dKeys(sIdentity)(dr(sIdentity).ToString) = oIdentity
                End Using
            Next
        End Using

        ' The identity of the last row inserted, or Nothing when the table has no rows or
        ' bReturnIdentity is False.
        Return oIdentity
    End Function

    Private Function pf_ARAssetType(ByVal ldataset As DataSet) As Boolean
        ' Keeps the table in dtMARAssetType so pf_ARMainCat can translate asset-type codes after
        ' this call.
        dtMARAssetType = pf_ARMasterTable(ldataset, "M_AR_AssetsType", "Fin_New_AR_AssetType_Code")
        Return pf_ARMasterInsert(dtMARAssetType, "Finproc_M_AR_AssetsTypeInsert", "Fin_New_AR_AssetType_Code")
    End Function

    Private Function pf_ARMainCat(ByVal ldataset As DataSet) As Boolean
        dtMARMainCategory = pf_ARMasterTable(ldataset, "M_AR_MainCategory", "Fin_New_AR_MainCategory_Code")
        ' Each main category's Fin_AR_AssetType_Code is looked up in dtMARAssetType by the same
        ' column name, and the matching Fin_New_AR_AssetType_Code is sent as
        ' @Fin_AR_AssetType_Code.
        Return pf_ARMasterInsert(dtMARMainCategory, "Finproc_M_AR_MainCategoryInsert", "Fin_New_AR_MainCategory_Code", _
                                 "@Fin_AR_AssetType_Code", dtMARAssetType, "Fin_AR_AssetType_Code", "Fin_New_AR_AssetType_Code")
    End Function

    Private Function pf_ARSubCat(ByVal ldataset As DataSet) As Boolean
        dtMARSubCategory = pf_ARMasterTable(ldataset, "M_AR_SubCategory", "Fin_New_AR_SubCategory_Code")
        ' Translates each sub category's main category through dtMARMainCategory, so
        ' M_AR_MainCategory must come earlier in the sequence.
        Return pf_ARMasterInsert(dtMARSubCategory, "Finproc_M_AR_SubCategoryInsert", "Fin_New_AR_SubCategory_Code", _
                                 "@Fin_AR_MainCategory_Code", dtMARMainCategory, "Fin_AR_MainCategory_Code", "Fin_New_AR_MainCategory_Code")
    End Function

    Private Function pf_ARBizSource(ByVal ldataset As DataSet) As Boolean
        dtMARBizSource = pf_ARMasterTable(ldataset, "M_AR_BizSource", "Fin_New_AR_BizSource_Code")
        ' With no reference table, IsSystem and PioneerStatus are sent as bits. A column the
        ' backup lacks is sent as False.
        Return pf_ARMasterInsert(dtMARBizSource, "Finproc_M_AR_BizSourceInsert", "Fin_New_AR_BizSource_Code", "@IsSystem", Nothing, "IsSystem", "", "@PioneerStatus", "PioneerStatus")
    End Function

    Private Function pf_ARLocation(ByVal ldataset As DataSet) As Boolean
        dtMARLocation = pf_ARMasterTable(ldataset, "M_AR_Location", "Fin_New_AR_Location_Code")
        Return pf_ARMasterInsert(dtMARLocation, "Finproc_M_AR_LocationInsert", "Fin_New_AR_Location_Code")
    End Function

    Private Function pf_ARDepartment(ByVal ldataset As DataSet) As Boolean
        dtMARDepartment = pf_ARMasterTable(ldataset, "M_AR_Department", "Fin_New_AR_Department_Code")
        Return pf_ARMasterInsert(dtMARDepartment, "Finproc_M_AR_DepartmentInsert", "Fin_New_AR_Department_Code")
    End Function

    ''' <summary>
    ''' The backup's table (an empty one when the backup has none), given the column that keeps
    ''' each row's new code for the pf_AR...Code lookups.
    ''' </summary>
    Private Function pf_ARMasterTable(ByVal ldataset As DataSet, ByVal sTableName As String, ByVal sNewCodeColumn As String) As DataTable
        Dim dtbl As DataTable

        ' A backup without the table gives an empty table with no rows, so the insert saves
        ' nothing and every lookup against it returns 0.
        If ldataset.Tables.IndexOf(sTableName) >= 0 Then
            dtbl = ldataset.Tables(sTableName)
        Else
            dtbl = New DataTable(sTableName)
        End If
        ' The new-code column is added to the backup's own table, so the codes written in
        ' pf_ARMasterInsert stay with the rows that later lookups search.
        If Not dtbl.Columns.Contains(sNewCodeColumn) Then dtbl.Columns.Add(sNewCodeColumn, GetType(String))

        Return dtbl
    End Function

    ''' <summary>
    ''' Saves each row (Code, Description) through the master's insert procedure, which gives back
    ''' the new code in @Fin_AR_M_ReturnCode; kept in sNewCodeColumn. sParam names one more
    ''' parameter: the row's sColumn translated through dtRef's new codes (sRefNewColumn), or, with
    ''' no dtRef, the row's bit sColumn (sParam2 / sColumn2 a second bit).
    ''' </summary>
    Private Function pf_ARMasterInsert(ByVal dtbl As DataTable, ByVal sSpName As String, ByVal sNewCodeColumn As String, _
                                       Optional ByVal sParam As String = "", Optional ByVal dtRef As DataTable = Nothing, _
                                       Optional ByVal sColumn As String = "", Optional ByVal sRefNewColumn As String = "", _
                                       Optional ByVal sParam2 As String = "", Optional ByVal sColumn2 As String = "") As Boolean
        Dim lParams As List(Of SqlParameter)
        Dim loCmd_ReturnCode As SqlParameter

        Try
            pf_ARMasterInsert = True

            ' Rows are saved one by one. A failure stops at that row, and rows saved before it
            ' stay saved.
            For Each dr As DataRow In dtbl.Rows
                lParams = New List(Of SqlParameter)
                ' @CompanyID is typed Int while gCompanyID is text; the conversion happens when
                ' the command runs.
                lParams.Add(New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = gCompanyID})
                lParams.Add(New SqlParameter("@Code", SqlDbType.NVarChar, 20) With {.Value = IsDBStrNull(dr.Item("Code"))})
                lParams.Add(New SqlParameter("@Description", SqlDbType.NVarChar, 100) With {.Value = IsDBStrNull(dr.Item("Description"))})
                ' A reference table means the parameter is an old code translated to its new code,
                ' and 0 when no row matches.
                If sParam <> "" AndAlso dtRef IsNot Nothing Then
                    lParams.Add(New SqlParameter(sParam, SqlDbType.Int) With {.Value = pf_ARNewCode(dtRef, sColumn, sRefNewColumn, IsDBStrNull(dr.Item(sColumn)))})
                ElseIf sParam <> "" Then
                    ' AndAlso reads the row's column only when the table has it, so a backup
                    ' without the bit column sends False.
                    lParams.Add(New SqlParameter(sParam, SqlDbType.Bit) With {.Value = dtbl.Columns.Contains(sColumn) AndAlso IsDBBitNull(dr.Item(sColumn))})
                    lParams.Add(New SqlParameter(sParam2, SqlDbType.Bit) With {.Value = dtbl.Columns.Contains(sColumn2) AndAlso IsDBBitNull(dr.Item(sColumn2))})
                End If
                loCmd_ReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)
                loCmd_ReturnCode.Direction = ParameterDirection.Output
                lParams.Add(loCmd_ReturnCode)

                ' A result of 0 from gf_ExecuteStoredProcedure counts as a failed row and ends the
                ' loop.
                If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSpName, lParams.ToArray) = 0 Then
                    pf_ARMasterInsert = False
                    Exit Function
                End If

                ' Stores the procedure's output code in the row; pf_ARNewCode later reads it to
                ' translate dependents.
                dr.Item(sNewCodeColumn) = loCmd_ReturnCode.Value
            Next

        Catch ex As Exception
            pf_ARMasterInsert = False
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>The new code kept for an old code in a master table, or 0 when there is none.</summary>
    Private Function pf_ARNewCode(ByVal dtbl As DataTable, ByVal sCodeColumn As String, ByVal sNewCodeColumn As String, ByVal sCode As String) As Integer
        Dim drCode As DataRow()

        ' A missing or empty master table gives 0 rather than throwing.
        If dtbl Is Nothing OrElse dtbl.Rows.Count = 0 Then Return 0
        ' The code is quoted with its single quotes doubled, so a code A'1 becomes the filter
        ' Fin_AR_AssetType_Code = 'A''1'.
        drCode = dtbl.Select(sCodeColumn & " = '" & Replace(sCode, "'", "''") & "'")
        If drCode.Length = 0 Then Return 0
        ' Only the first matching row is used; its new code goes through IsDBNumberNull before
        ' being returned as an Integer.
        Return IsDBNumberNull(drCode(0).Item(sNewCodeColumn))
    End Function
#End Region
End Class
