' Inserts asset register master data held in DataTables through stored procedures, one level at a
' time: asset types, main categories, sub categories, asset items, then CA items. Every level
' except the last reads the integer key returned in the @Fin_AR_M_ReturnCode output parameter. It
' writes that key into the rows of the next table whose parent-key column is still empty and whose
' parent code matches, so the methods must run in region order for later inserts to receive their
' parent keys. For each row an audit trail record is written first and the insert second; the
' first failure of either ends the method with False, and any exception is passed to gclsError and
' also yields False.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient

Partial Public Class clsTARAutomationARItem
    Inherits clsData

#Region "1a. TAR_M_FIN_AssetType"

    Private Function gf_SaveARType(ByRef dtblARType As DataTable, _
                            ByRef dtblARMainCat As DataTable _
                            ) As Boolean

        ' Starts as True, so an empty type table returns True without any database call; every
        ' failure path below resets it to False.
        gf_SaveARType = True

        ' These parameter objects are created once and reused for every row; only their values
        ' change inside the loop.
        Dim lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterFinARType As SqlParameter

        Dim lv_StoredProcedure As String
        Dim lv_rowIndex As Integer
        Dim lv_search As String
        Dim lv_foundRows() As DataRow

        Try
            lv_sqlParameterCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            lv_sqlParameterCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            lv_sqlParameterDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            lv_sqlParameterFinARType = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            lv_StoredProcedure = "Finproc_M_AR_AssetsTypeInsert"


            ' The output parameter is the only channel for the new key. Its value is set only
            ' here, once before the loop, and not again per row; the "" assignment is overwritten
            ' at once by 0.
            lv_sqlParameterFinARType.Direction = ParameterDirection.Output
            lv_sqlParameterFinARType.Value = ""
            lv_sqlParameterFinARType.Value = 0

            With dtblARType
                If .Rows.Count > 0 Then

                    For lv_Row As Integer = 0 To .Rows.Count - 1

                        ' gCompanyID is read inside the loop, but every row of one call is saved
                        ' under the same company.
                        lv_sqlParameterCompanyID.Value = gCompanyID
                        ' IsDBStrNull is also what the linking step below uses to turn the
                        ' returned key into text for its emptiness test.
                        lv_sqlParameterCode.Value = IsDBStrNull(.Rows(lv_Row).Item("Code"))
                        lv_sqlParameterDescription.Value = IsDBStrNull(.Rows(lv_Row).Item("Description"))

                        ' The audit record names the table and the row's code with the action
                        ' "Insert". Because it is written before the insert, a row whose insert
                        ' then fails still has an audit entry. A False here stops the method
                        ' before the insert is tried and leaves all later rows unsaved.
                        If Not gf_AuditTrialInsert("M_AR_AssetType", "", "", "", "", "", lv_sqlParameterCode.Value, "", "", "", "", "", "", "Insert", True) Then
                            gf_SaveARType = False
                            Exit Function
                        End If

                        ' A result of 0 counts as failure: the method returns False at once, rows
                        ' inserted earlier in the loop stay saved, and the remaining rows are
                        ' skipped.
                        If gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, lv_StoredProcedure, lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterFinARType) = 0 Then
                            gf_SaveARType = False
                            Exit Function
                        Else
                            ' Child rows are linked only when the returned key converts to
                            ' non-empty text.
                            If Not IsDBStrNull(lv_sqlParameterFinARType.Value) = "" Then
                                lv_search = lv_sqlParameterCode.Value
                                ' Single quotes are doubled so the code can sit inside a quoted
                                ' DataTable.Select literal; for example, the code AB'C becomes the
                                ' filter text 'AB''C'.
                                lv_search = lv_search.Replace("'", "''")

                                If Not dtblARMainCat Is Nothing Then
                                    If dtblARMainCat.Rows.Count > 0 Then
                                        ' Only main category rows whose Fin_AR_AssetType_Code is
                                        ' still empty and whose AssetTypeCode equals this code are
                                        ' picked. A row that already holds a key keeps it, so if
                                        ' two type rows share a code, the first one's key wins.
                                        lv_foundRows = dtblARMainCat.Select("Fin_AR_AssetType_Code = '' AND AssetTypeCode = '" & lv_search & "'")
                                        If lv_foundRows.Length > 0 Then
                                            For lv_rowIndex = 0 To lv_foundRows.Length - 1
                                                ' Writing through the returned DataRow changes the
                                                ' caller's main category table itself, which is how
                                                ' the key reaches gf_SaveNTFSMainCat.
                                                lv_foundRows(lv_rowIndex).Item("Fin_AR_AssetType_Code") = lv_sqlParameterFinARType.Value
                                            Next
                                        End If
                                    End If
                                End If

                            End If
                        End If

                    Next
                End If
            End With

        Catch ex As Exception
            ' Any exception, including a column missing from the rows, is reported through
            ' gclsError, and the method returns False; rows saved before it remain saved.
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveARType = False
        End Try

    End Function

#End Region

#Region "1b. M_AR_MainCategory"

    ''' <summary>
    ''' This is the second level, following the same pattern. It inserts main categories carrying
    ''' the asset type key that gf_SaveARType filled in, then passes each returned key to the sub
    ''' category rows.
    ''' </summary>
    Private Function gf_SaveNTFSMainCat(ByRef dtblARMainCat As DataTable, _
                        ByRef dtblARSubCat As DataTable _
                        ) As Boolean

        gf_SaveNTFSMainCat = True

        Dim lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterAssetType, lv_sqlParameterMainCat As SqlParameter

        Dim lv_StoredProcedure As String
        Dim lv_rowIndex As Integer
        Dim lv_search As String
        Dim lv_foundRows() As DataRow

        Try
            lv_sqlParameterCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            lv_sqlParameterCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            lv_sqlParameterDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            ' The value comes from the row's Fin_AR_AssetType_Code column, which gf_SaveARType
            ' fills, so this method must run after it.
            lv_sqlParameterAssetType = New SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.Int)
            lv_sqlParameterMainCat = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            lv_StoredProcedure = "Finproc_M_AR_MainCategoryInsert"


            lv_sqlParameterMainCat.Direction = ParameterDirection.Output
            lv_sqlParameterMainCat.Value = ""
            lv_sqlParameterMainCat.Value = 0

            With dtblARMainCat
                If .Rows.Count > 0 Then

                    For lv_Row As Integer = 0 To .Rows.Count - 1

                        lv_sqlParameterCompanyID.Value = gCompanyID
                        lv_sqlParameterCode.Value = IsDBStrNull(.Rows(lv_Row).Item("Code"))
                        lv_sqlParameterDescription.Value = IsDBStrNull(.Rows(lv_Row).Item("Description"))
                        lv_sqlParameterAssetType.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_AssetType_Code"))

                        ' The audit record is written before the insert, as at the first level,
                        ' under the table name "M_AR_MainCategory".
                        If Not gf_AuditTrialInsert("M_AR_MainCategory", "", "", "", "", "", lv_sqlParameterCode.Value, "", "", "", "", "", "", "Insert", True) Then
                            gf_SaveNTFSMainCat = False
                            Exit Function
                        End If

                        ' The asset type key travels with the code and description; a 0 result
                        ' stops the loop with False.
                        If gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, lv_StoredProcedure, lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterAssetType, lv_sqlParameterMainCat) = 0 Then
                            gf_SaveNTFSMainCat = False
                            Exit Function
                        Else
                            If Not IsDBStrNull(lv_sqlParameterMainCat.Value) = "" Then
                                lv_search = lv_sqlParameterCode.Value
                                ' The quotes are doubled for the Select filter below, exactly as
                                ' at the type level.
                                lv_search = lv_search.Replace("'", "''")

                                If Not dtblARSubCat Is Nothing Then
                                    If dtblARSubCat.Rows.Count > 0 Then
                                        ' Sub category rows are matched on MainCategoryCode and
                                        ' are filled only while Fin_AR_MainCategory_Code is still
                                        ' empty.
                                        lv_foundRows = dtblARSubCat.Select("Fin_AR_MainCategory_Code = '' AND MainCategoryCode = '" & lv_search & "'")
                                        If lv_foundRows.Length > 0 Then
                                            For lv_rowIndex = 0 To lv_foundRows.Length - 1
                                                ' The change lands in the caller's sub category
                                                ' table, ready for gf_SaveARSubCat.
                                                lv_foundRows(lv_rowIndex).Item("Fin_AR_MainCategory_Code") = lv_sqlParameterMainCat.Value
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
            End With

        Catch ex As Exception
            ' Exceptions end the method with False, just as at the other levels.
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveNTFSMainCat = False
        End Try

    End Function

#End Region

#Region "1c. M_AR_SubCategory"

    ''' <summary>
    ''' This is the third level: it inserts sub categories with the main category key filled in
    ''' earlier and pushes each returned key into the asset item rows.
    ''' </summary>
    Private Function gf_SaveARSubCat(ByRef dtblARSubCat As DataTable, _
                            ByRef dtblARItem As DataTable _
                            ) As Boolean

        gf_SaveARSubCat = True

        Dim lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterMainCategory, lv_sqlParameterSubCat As SqlParameter

        Dim lv_StoredProcedure As String
        Dim lv_rowIndex As Integer
        Dim lv_search As String
        Dim lv_foundRows() As DataRow

        Try
            lv_sqlParameterCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            lv_sqlParameterCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            lv_sqlParameterDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            ' The value is read from Fin_AR_MainCategory_Code, which gf_SaveNTFSMainCat writes, so
            ' this method depends on running after it.
            lv_sqlParameterMainCategory = New SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.Int)
            lv_sqlParameterSubCat = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            lv_StoredProcedure = "Finproc_M_AR_SubCategoryInsert"


            lv_sqlParameterSubCat.Direction = ParameterDirection.Output
            lv_sqlParameterSubCat.Value = ""
            lv_sqlParameterSubCat.Value = 0

            With dtblARSubCat
                If .Rows.Count > 0 Then

                    For lv_Row As Integer = 0 To .Rows.Count - 1

                        lv_sqlParameterCompanyID.Value = gCompanyID
                        lv_sqlParameterCode.Value = IsDBStrNull(.Rows(lv_Row).Item("Code"))
                        lv_sqlParameterDescription.Value = IsDBStrNull(.Rows(lv_Row).Item("Description"))
                        lv_sqlParameterMainCategory.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_MainCategory_Code"))

                        If Not gf_AuditTrialInsert("M_AR_SubCategory", "", "", "", "", "", lv_sqlParameterCode.Value, "", "", "", "", "", "", "Insert", True) Then
                            gf_SaveARSubCat = False
                            Exit Function
                        End If

                        ' Unlike the two levels above, this call passes no leading True argument;
                        ' a 0 result is still treated as failure.
                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lv_StoredProcedure, lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterMainCategory, lv_sqlParameterSubCat) = 0 Then
                            gf_SaveARSubCat = False
                            Exit Function
                        Else
                            If Not IsDBStrNull(lv_sqlParameterSubCat.Value) = "" Then
                                lv_search = lv_sqlParameterCode.Value
                                lv_search = lv_search.Replace("'", "''")

                                If Not dtblARItem Is Nothing Then
                                    If dtblARItem.Rows.Count > 0 Then
                                        ' Asset item rows are matched on SubCategoryCode, and only
                                        ' those whose Fin_AR_SubCategory_Code is still empty are
                                        ' filled.
                                        lv_foundRows = dtblARItem.Select("Fin_AR_SubCategory_Code = '' AND SubCategoryCode = '" & lv_search & "'")
                                        If lv_foundRows.Length > 0 Then
                                            For lv_rowIndex = 0 To lv_foundRows.Length - 1
                                                lv_foundRows(lv_rowIndex).Item("Fin_AR_SubCategory_Code") = lv_sqlParameterSubCat.Value
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveARSubCat = False
        End Try

    End Function

#End Region

#Region "1d. M_AR_Item"

    ''' <summary>
    ''' This is the fourth level. It maps each asset item row's text flags and codes onto the fixed
    ''' values the insert procedure receives, then hands the returned item key to the CA item table.
    ''' </summary>
    Private Function gf_SaveAssetItem(ByRef dtblARItem As DataTable, _
                            ByRef dtblCAItem As DataTable _
                            ) As Boolean

        gf_SaveAssetItem = True

        Dim lv_sqlParameterCompanyID, lv_sqlParameterMainCategory, lv_sqlParameterCode, lv_sqlParameterDescription As SqlParameter
        Dim lv_sqlParameterBizSrc, lv_sqlParameterLoc, lv_sqlParameterDepart, lv_sqlParameterDeprePercent As SqlParameter
        Dim lv_sqlParameterDepreDenoNum, lv_sqlParameterDepreDenoDeno, lv_sqlParameterTypeOfFinance As SqlParameter
        Dim lv_sqlParameterThreshold, lv_sqlParameterUseThres, lv_sqlParameterRestrictCarry As SqlParameter
        Dim lv_sqlParameterNetBookValuerestrict, lv_sqlParameterNetBookValuerestrictType, lv_sqlParameterNetBookValuerestrictAmt As SqlParameter
        Dim lv_sqlParameterIsDisposalItem, lv_sqlParameterItem As SqlParameter

        Dim lv_StoredProcedure As String
        Dim lv_rowIndex As Integer
        Dim lv_search As String
        Dim lv_foundRows() As DataRow

        Try
            lv_sqlParameterCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            ' Despite its name, this parameter carries the sub category key that gf_SaveARSubCat
            ' wrote into the row.
            lv_sqlParameterMainCategory = New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            lv_sqlParameterCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            lv_sqlParameterDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            lv_sqlParameterBizSrc = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            lv_sqlParameterLoc = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            lv_sqlParameterDepart = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            lv_sqlParameterDeprePercent = New SqlParameter("@DepreciationRatePercentage", SqlDbType.Float)
            lv_sqlParameterDepreDenoNum = New SqlParameter("@DepreciationRateDenominator", SqlDbType.Float)
            lv_sqlParameterDepreDenoDeno = New SqlParameter("@DepreciationRateNumerator", SqlDbType.Float)
            lv_sqlParameterTypeOfFinance = New SqlParameter("@TypeOfFinancingCode", SqlDbType.NVarChar, 20)
            lv_sqlParameterThreshold = New SqlParameter("@ThresholdAmount", SqlDbType.Float)
            lv_sqlParameterUseThres = New SqlParameter("@UseThreshold", SqlDbType.Bit)
            lv_sqlParameterRestrictCarry = New SqlParameter("@RestrictCarryForward", SqlDbType.Bit)
            lv_sqlParameterNetBookValuerestrict = New SqlParameter("@NetBookValueRestriction", SqlDbType.Bit)
            lv_sqlParameterNetBookValuerestrictType = New SqlParameter("@NetBookValueRestrictionType", SqlDbType.NVarChar, 50)
            lv_sqlParameterNetBookValuerestrictAmt = New SqlParameter("@NetBookValueRestrictionAmt", SqlDbType.Decimal)
            lv_sqlParameterIsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            ' This is the output parameter, the only one whose value is read back after the call.
            lv_sqlParameterItem = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            lv_StoredProcedure = "Finproc_M_AR_AssetItemInsert"


            lv_sqlParameterItem.Direction = ParameterDirection.Output
            lv_sqlParameterItem.Value = ""
            lv_sqlParameterItem.Value = 0

            With dtblARItem
                If .Rows.Count > 0 Then

                    For lv_Row As Integer = 0 To .Rows.Count - 1

                        lv_sqlParameterCompanyID.Value = gCompanyID
                        lv_sqlParameterMainCategory.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_SubCategory_Code"))
                        lv_sqlParameterCode.Value = IsDBStrNull(.Rows(lv_Row).Item("Code"))
                        lv_sqlParameterDescription.Value = IsDBStrNull(.Rows(lv_Row).Item("Description"))
                        lv_sqlParameterBizSrc.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_BizSource_Code"))
                        lv_sqlParameterLoc.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_Location_Code"))
                        lv_sqlParameterDepart.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_Department_Code"))
                        ' The variable names are swapped, but each depreciation parameter gets the
                        ' column with its own name; for example, @DepreciationRateDenominator
                        ' comes from DepreciationRateDenominator.
                        lv_sqlParameterDeprePercent.Value = IsDBNumberNull(.Rows(lv_Row).Item("DepreciationRatePercentage"))
                        lv_sqlParameterDepreDenoNum.Value = IsDBNumberNull(.Rows(lv_Row).Item("DepreciationRateDenominator"))
                        lv_sqlParameterDepreDenoDeno.Value = IsDBNumberNull(.Rows(lv_Row).Item("DepreciationRateNumerator"))
                        ' A financing code of 1 is sent as "FINTYPE2", and any other value is sent
                        ' as "FINTYPE3"; for example, 2 becomes "FINTYPE3".
                        If IsDBNumberNull(.Rows(lv_Row).Item("TypeOfFinancingCode")) = "1" Then
                            lv_sqlParameterTypeOfFinance.Value = "FINTYPE2"
                        Else
                            lv_sqlParameterTypeOfFinance.Value = "FINTYPE3"
                        End If
                        lv_sqlParameterThreshold.Value = IsDBNumberNull(.Rows(lv_Row).Item("ThresholdAmount"))
                        ' Only "y" in either case turns the flag on; "Y" gives True, while "yes"
                        ' or an empty cell gives False.
                        If IsDBStrNull(.Rows(lv_Row).Item("UseThreshold")).ToLower = "y" Then
                            lv_sqlParameterUseThres.Value = True
                        Else
                            lv_sqlParameterUseThres.Value = False
                        End If
                        ' Carry-forward restriction follows the same rule: "y" in either case is
                        ' True, and anything else is False.
                        If IsDBStrNull(.Rows(lv_Row).Item("RestrictCarryForward")).ToLower = "y" Then
                            lv_sqlParameterRestrictCarry.Value = True
                        Else
                            lv_sqlParameterRestrictCarry.Value = False
                        End If
                        ' A non-empty restriction type switches the restriction on. For example,
                        ' "QE" gives "QUALIFYING", while "NQE" gives "NONQUALIFYING".
                        If Not IsDBStrNull(.Rows(lv_Row).Item("NetBookValueRestrictionType")) = "" Then
                            lv_sqlParameterNetBookValuerestrict.Value = True
                            If IsDBStrNull(.Rows(lv_Row).Item("NetBookValueRestrictionType")).ToLower = "qe" Then
                                lv_sqlParameterNetBookValuerestrictType.Value = "QUALIFYING"
                            Else
                                lv_sqlParameterNetBookValuerestrictType.Value = "NONQUALIFYING"
                            End If
                            ' The amount is taken from the row only when a restriction type is
                            ' present.
                            lv_sqlParameterNetBookValuerestrictAmt.Value = IsDBNumberNull(.Rows(lv_Row).Item("NetBookValueRestrictionAmt"))
                        Else
                            ' With no restriction type, the flag is off, the type is empty and the
                            ' amount is 0, whatever the amount column holds.
                            lv_sqlParameterNetBookValuerestrict.Value = False
                            lv_sqlParameterNetBookValuerestrictType.Value = ""
                            lv_sqlParameterNetBookValuerestrictAmt.Value = 0
                        End If
                        ' Every asset item is sent as a non-disposal item.
                        lv_sqlParameterIsDisposalItem.Value = False

                        ' The audit record uses the table name "M_AR_AssetRegister" rather than
                        ' the item table's own name.
                        If Not gf_AuditTrialInsert("M_AR_AssetRegister", "", "", "", "", "", lv_sqlParameterCode.Value, "", "", "", "", "", "", "Insert", True) Then
                            gf_SaveAssetItem = False
                            Exit Function
                        End If

                        ' Nineteen input parameters follow the output parameter's partners; a 0
                        ' result stops the loop with False.
                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lv_StoredProcedure, lv_sqlParameterCompanyID, lv_sqlParameterMainCategory, lv_sqlParameterCode, lv_sqlParameterDescription, _
                        lv_sqlParameterBizSrc, lv_sqlParameterLoc, lv_sqlParameterDepart, lv_sqlParameterDeprePercent, lv_sqlParameterDepreDenoNum, lv_sqlParameterDepreDenoDeno, _
                        lv_sqlParameterTypeOfFinance, lv_sqlParameterThreshold, lv_sqlParameterUseThres, lv_sqlParameterRestrictCarry, lv_sqlParameterNetBookValuerestrict, lv_sqlParameterNetBookValuerestrictType, lv_sqlParameterNetBookValuerestrictAmt, lv_sqlParameterIsDisposalItem, lv_sqlParameterItem) = 0 Then
                            gf_SaveAssetItem = False
                            Exit Function
                        Else
                            If Not IsDBStrNull(lv_sqlParameterItem.Value) = "" Then
                                lv_search = lv_sqlParameterCode.Value
                                lv_search = lv_search.Replace("'", "''")

                                If Not dtblARItem Is Nothing Then
                                    If dtblARItem.Rows.Count > 0 Then
                                        ' The returned item key is written into CA item rows, not
                                        ' asset item rows. Rows are matched on AssetItemCode with
                                        ' an empty Fin_AR_Item_Code, and gf_SaveCAItem later sends
                                        ' that key as @Fin_AR_Item_Code.
                                        lv_foundRows = dtblCAItem.Select("Fin_AR_Item_Code = '' AND AssetItemCode = '" & lv_search & "'")
                                        If lv_foundRows.Length > 0 Then

                                            For lv_rowIndex = 0 To lv_foundRows.Length - 1

                                                ' Each matching CA item row receives the same key.
                                                lv_foundRows(lv_rowIndex).Item("Fin_AR_Item_Code") = lv_sqlParameterItem.Value

                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next

                End If
            End With

        Catch ex As Exception
            ' An exception ends the method with False after being reported through gclsError.
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveAssetItem = False
        End Try

    End Function
#End Region

#Region "1e. M_CAItem"
    ''' <summary>
    ''' This is the last level: it inserts each CA item with its asset item key. The returned output
    ''' value is not read, so no other table is updated.
    ''' </summary>
    Private Function gf_SaveCAItem(ByRef dtblCAItem As DataTable) As Boolean

        gf_SaveCAItem = True

        Dim lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterItem As SqlParameter
        Dim lv_sqlParameterDateOfPurchase As SqlParameter
        Dim lv_sqlParameterClass, lv_sqlParameterAAloRate, lv_sqlParameterIsDisposalItem, lv_sqlParameterItemcode As SqlParameter


        Dim lv_StoredProcedure As String
        Dim lv_Row As Integer

        Try
            lv_sqlParameterCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            lv_sqlParameterCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            lv_sqlParameterDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            lv_sqlParameterItem = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            lv_sqlParameterDateOfPurchase = New SqlParameter("@DateOfPurchase", SqlDbType.DateTime)
            lv_sqlParameterClass = New SqlParameter("@Fin_Class_Code", SqlDbType.Int)
            lv_sqlParameterAAloRate = New SqlParameter("@AnnualAllowanceRateFactor", SqlDbType.Bit)
            lv_sqlParameterIsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            lv_sqlParameterItemcode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            lv_StoredProcedure = "Finproc_M_AR_CAItemInsert"

            ' The output parameter is prepared as at the other levels, although nothing reads its
            ' value here.
            lv_sqlParameterItemcode.Direction = ParameterDirection.Output
            lv_sqlParameterItemcode.Value = ""
            lv_sqlParameterItemcode.Value = 0

            With dtblCAItem
                If .Rows.Count > 0 Then

                    For lv_Row = 0 To .Rows.Count - 1

                        lv_sqlParameterCompanyID.Value = gCompanyID
                        lv_sqlParameterCode.Value = IsDBStrNull(.Rows(lv_Row).Item("Code"))
                        lv_sqlParameterDescription.Value = IsDBStrNull(.Rows(lv_Row).Item("Description"))
                        ' This value comes from Fin_AR_Item_Code, which gf_SaveAssetItem fills, so
                        ' this method must run after it.
                        lv_sqlParameterItem.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_AR_Item_Code"))
                        ' CDate parses the text using the current culture. Text that is not a date
                        ' throws, and the Catch returns False, leaving earlier rows already
                        ' inserted.
                        lv_sqlParameterDateOfPurchase.Value = CDate(IsDBStrNull(.Rows(lv_Row).Item("DateOfPurchase")))
                        lv_sqlParameterClass.Value = IsDBStrNull(.Rows(lv_Row).Item("Fin_Class_Code"))
                        ' Every CA item is sent with AnnualAllowanceRateFactor set to True and
                        ' IsDisposalItem set to False, whatever the row holds.
                        lv_sqlParameterAAloRate.Value = True
                        lv_sqlParameterIsDisposalItem.Value = False


                        ' As at every level, the audit record is written before the insert is
                        ' tried.
                        If Not gf_AuditTrialInsert("M_AR_CAItem", "", "", "", "", "", lv_sqlParameterCode.Value, "", "", "", "", "", "", "Insert", True) Then
                            gf_SaveCAItem = False
                            Exit Function
                        End If

                        ' A 0 result ends the method with False. On success nothing further
                        ' happens for the row, because no child table exists to link.
                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lv_StoredProcedure, lv_sqlParameterCompanyID, lv_sqlParameterCode, lv_sqlParameterDescription, lv_sqlParameterItem, _
                                 lv_sqlParameterDateOfPurchase, lv_sqlParameterClass, lv_sqlParameterAAloRate, lv_sqlParameterIsDisposalItem, lv_sqlParameterItemcode) = 0 Then
                            gf_SaveCAItem = False
                            Exit Function
                        End If

                    Next

                End If
            End With

        Catch ex As Exception
            ' An exception is reported through gclsError and turns the result to False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveCAItem = False
        End Try

    End Function
#End Region

End Class
