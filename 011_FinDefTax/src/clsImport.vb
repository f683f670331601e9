Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class clsImport
    Inherits clsData

#Region "Data Import"
    Private Function ImportData(ByRef inForm As T_Import, ByVal ldataset As DataSet, ByRef bCreateCo As Boolean) As Boolean
        Dim lstrSql As String, lstrSqlValues As String
        Dim lrsGs As DataSet, li_maxTable As Integer
        Dim dtCurInfo As DateTimeFormatInfo
        Dim sDatePattern As String
        Dim lRowCount As Integer

        dtCurInfo = (New CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString())).DateTimeFormat
        sDatePattern = dtCurInfo.ShortDatePattern

        ImportData = True

        gs_UpdateM_SystemSetting(True)
        Try
            lstrSql = "SELECT Fin_TableName,Fin_Identity FROM M_TableSequence ORDER BY CAST(Fin_UpdateSeq AS int)"
            lrsGs = clsConnection.gf_ExecuteDataset(lstrSql)

            inForm.ProgressBar.Maximum = lrsGs.Tables(0).Rows.Count
            For li_maxTable = 0 To lrsGs.Tables(0).Rows.Count - 1
                Select Case lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName")
                    Case "M_CompanyProfile"

                        If bCreateCo = True Then
                            Application.DoEvents()
                            If pf_CompanyProfile(ldataset) = False Then
                                ImportData = False
                                Exit For
                            End If
                        Else
                            Dim lTableCounter As Integer
                            Dim lColumnCounter As Integer
                            For lTableCounter = 0 To ldataset.Tables.Count - 1
                                If ldataset.Tables(lTableCounter).TableName = lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName") Then
                                    For lRowCount = 0 To ldataset.Tables(lTableCounter).Rows.Count - 1

                                        lstrSql = ""

                                        If sDatePattern = "dd/MM/yyyy" Or sDatePattern = "dd-MM-yy" Or sDatePattern = "dd-MM-yyyy" Or sDatePattern = "dd/MM/yy" Then
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON SET DATEFORMAT DMY INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        Else
                                            lstrSql = "SET IDENTITY_INSERT " & ldataset.Tables(lTableCounter).TableName & " ON INSERT INTO " & ldataset.Tables(lTableCounter).TableName & "("
                                        End If
                                        lstrSqlValues = "Values ("
                                        For lColumnCounter = 0 To ldataset.Tables(lTableCounter).Columns.Count - 1
                                            If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                                lstrSql = lstrSql & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName & ","
                                            Else
                                                lstrSql = lstrSql & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName & ") "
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
                                                            lstrSqlValues = lstrSqlValues & ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter) & ","
                                                        Catch ex As Exception
                                                            gclsError.gf_ErrorHandler(ex, True)
                                                        End Try
                                                    End If

                                                Else
                                                    If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                        lstrSqlValues = lstrSqlValues & "0)"
                                                    Else
                                                        lstrSqlValues = lstrSqlValues & ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter) & ")"
                                                    End If
                                                End If
                                            End If
                                        Next
                                        Try
                                            SqlHelper.ExecuteNonQuery(clsConnection.strConnection, CommandType.Text, lstrSql & lstrSqlValues)
                                        Catch ex As Exception
                                            gclsError.gf_ErrorHandler(ex, True)
                                            ImportData = False
                                            Exit For
                                        End Try
                                    Next
                                    Exit For
                                End If
                            Next
                        End If
                        inForm.ProgressBar.Increment(1)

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
                    Case "Trx_AR_Entry_Detail", "Trx_AR_CAEntry_Detail", "Trx_AR_Transfer_Detail", "Trx_AR_Disposal_Detail", "Trx_AR_HPEntry_Detail", "Trx_AR_EquityComponents_Details", "Trx_AR_FLEntry_Detail", "Trx_AR_FLPayment_Entry_Detail"
                        inForm.ProgressBar.Increment(1)
                    Case Else
                        Dim lTableCounter As Integer
                        Dim lColumnCounter As Integer
                        For lTableCounter = 0 To ldataset.Tables.Count - 1
                            If ldataset.Tables(lTableCounter).TableName = lrsGs.Tables(0).Rows(li_maxTable).Item("Fin_TableName") Then
                                For lRowCount = 0 To ldataset.Tables(lTableCounter).Rows.Count - 1

                                    lstrSql = ""

                                    If sDatePattern = "dd/MM/yyyy" Or sDatePattern = "dd-MM-yy" Or sDatePattern = "dd-MM-yyyy" Or sDatePattern = "dd/MM/yy" Then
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
                                    For lColumnCounter = 0 To ldataset.Tables(lTableCounter).Columns.Count - 1
                                        If lColumnCounter <> ldataset.Tables(lTableCounter).Columns.Count - 1 Then
                                            lstrSql = lstrSql & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName & ","
                                        Else
                                            lstrSql = lstrSql & ldataset.Tables(lTableCounter).Columns(lColumnCounter).ColumnName & ") "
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
                                                        lstrSqlValues = lstrSqlValues & ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter) & ","
                                                    Catch ex As Exception
                                                        gclsError.gf_ErrorHandler(ex, True)
                                                    End Try
                                                End If

                                            Else
                                                If ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter).ToString() = "" Then
                                                    lstrSqlValues = lstrSqlValues & "0)"
                                                Else
                                                    lstrSqlValues = lstrSqlValues & ldataset.Tables(lTableCounter).Rows(lRowCount).Item(lColumnCounter) & ")"
                                                End If
                                            End If
                                        End If
                                    Next
                                    Try
                                        SqlHelper.ExecuteNonQuery(clsConnection.strConnection, CommandType.Text, lstrSql & lstrSqlValues)
                                    Catch ex As Exception
                                        gclsError.gf_ErrorHandler(ex, True)
                                        ImportData = False
                                        Exit For
                                    End Try
                                Next
                                Exit For
                            End If
                        Next
                        inForm.ProgressBar.Increment(1)

                End Select
            Next

            gs_UpdateM_SystemSetting(False)

Exit_output:
            Exit Function

        Catch ex As Exception
            gs_UpdateM_SystemSetting(False)
            ImportData = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region
End Class
