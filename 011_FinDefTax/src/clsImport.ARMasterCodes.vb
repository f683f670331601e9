' Imports asset-register master data from a DataSet into the database, one stored-procedure call
' per DataTable row. Codes taken from the source data are swapped for the integer keys the
' database assigned. pf_ARCAClass and pf_ARItem write each key returned by their procedure into a
' new Fin_New_... column of their own table. pf_ARCAClassCode and pf_ARItemCode read those
' columns, so both inserts must run on the same instance before pf_ARCAItem. The sub-category,
' business-source, location and department lookups read tables in class fields that must already
' hold their own Fin_New_... columns before pf_ARItem or pf_ARProfile runs. Each insert routine
' stops and returns False at the first row the database rejects or at any exception.
Imports FinDefTax.gConstants
Imports System.Data.SqlClient
Imports FinSecurity.basSecurity
Partial Public Class clsImport
    Inherits clsData

    ''' <summary>
    ''' These fields hold the old-to-new code maps that the insert routines and the lookup functions
    ''' share. Each lookup searches its table by an original code column and returns the value in
    ''' the matching Fin_New_ column. The class keeps the tables, so a map filled by one call is
    ''' still there for a later call on the same instance.
    ''' </summary>
    Dim dtMARSubCategory As DataTable
    Dim dtMARBizSource As DataTable
    Dim dtMARLocation As DataTable
    Dim dtMARDepartment As DataTable
    Dim dtMARProfile As DataTable
    ''' <summary>
    ''' pf_ARCAClass sets this table and adds its Fin_New_Class_Code column; pf_ARCAClassCode reads
    ''' it.
    ''' </summary>
    Dim dtMARRateOfCapitalAllowance As DataTable
    ''' <summary>
    ''' pf_ARItem sets this table and adds its Fin_New_AR_Item_Code column; pf_ARItemCode reads it.
    ''' </summary>
    Dim dtMARAssetItem As DataTable
    Dim dtMARCAItem As DataTable

    ''' <summary>
    ''' Sends every row of the M_AR_Profile table to Finproc_M_AR_ProfileInsertUpdate, with the
    ''' business-source, location and department codes replaced by their new keys. Returns True when
    ''' every call succeeds or when the table has no rows. Returns False at the first call that
    ''' returns 0, or on any exception.
    ''' </summary>
    Private Function pf_ARProfile(ByVal ldataset As DataSet) As Boolean
        Try
            Dim lsSQL As String

            ' The result starts as True, so an empty table counts as success without any database
            ' call.
            pf_ARProfile = True

            lsSQL = "Finproc_M_AR_ProfileInsertUpdate"

            With ldataset
                ' If the dataset has no tables, the field keeps whatever it held before. If there
                ' are tables but none named M_AR_Profile, IndexOf gives -1 and the indexer throws;
                ' the Catch then turns this into a False result.
                If .Tables.Count > 0 Then
                    dtMARProfile = .Tables(.Tables.IndexOf("M_AR_Profile"))
                End If
            End With


            Dim loCmd_CompanyID As SqlParameter
            Dim loCmd_Fin_AR_BizSource_Code As SqlParameter
            Dim loCmd_Fin_AR_Location_Code As SqlParameter
            Dim loCmd_Fin_AR_Department_Code As SqlParameter
            Dim loCmd_ClaimIADispose As SqlParameter
            Dim loCmd_NonDeductExpPercentageOffset As SqlParameter
            Dim loCmd_PioneerStatusPercentage As SqlParameter

            ' The parameter objects are made once and reused for every row; only their values
            ' change per iteration. A fresh array wraps them for each call.
            loCmd_CompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            loCmd_Fin_AR_BizSource_Code = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            loCmd_Fin_AR_Location_Code = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            loCmd_Fin_AR_Department_Code = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            loCmd_ClaimIADispose = New SqlParameter("@ClaimIADispose", SqlDbType.Int)
            loCmd_NonDeductExpPercentageOffset = New SqlParameter("@NonDeductExpPercentageOffset", SqlDbType.Decimal)
            loCmd_PioneerStatusPercentage = New SqlParameter("@PioneerStatusPercentage", SqlDbType.Decimal)

            With dtMARProfile
                If .Rows.Count > 0 Then
                    For lintCount As Integer = 0 To .Rows.Count - 1
                        loCmd_CompanyID.Value = gCompanyID
                        ' Each code is looked up in its map table. An unknown, blank or unmapped
                        ' code becomes 0 instead of failing, so the procedure receives 0 for that
                        ' column. For example, a location code with no row in dtMARLocation is
                        ' sent as 0.
                        loCmd_Fin_AR_BizSource_Code.Value = pf_ARBizSourceCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_BizSource_Code")))
                        loCmd_Fin_AR_Location_Code.Value = pf_ARLocationCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_Location_Code")))
                        loCmd_Fin_AR_Department_Code.Value = pf_ARDepartmentCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_Department_Code")))
                        ' ClaimIADispose is passed as it stands, so a DBNull in the row reaches
                        ' the procedure as SQL NULL. The two decimal columns below go through
                        ' IsDBNumberNull instead.
                        loCmd_ClaimIADispose.Value = .Rows(lintCount).Item("ClaimIADispose")
                        loCmd_NonDeductExpPercentageOffset.Value = IsDBNumberNull(.Rows(lintCount).Item("NonDeductExpPercentageOffset"))
                        loCmd_PioneerStatusPercentage.Value = IsDBNumberNull(.Rows(lintCount).Item("PioneerStatusPercentage"))


                        ' A return of 0 from gf_ExecuteStoredProcedure is treated as failure and
                        ' ends the loop. This method does nothing to undo the rows already sent
                        ' before the failing one.
                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsSQL, New SqlParameter() {loCmd_CompanyID, _
                                                                                            loCmd_Fin_AR_BizSource_Code, _
                                                                                            loCmd_Fin_AR_Location_Code, _
                                                                                            loCmd_Fin_AR_Department_Code, _
                                                                                            loCmd_ClaimIADispose, _
                                                                                            loCmd_NonDeductExpPercentageOffset, _
                                                                                            loCmd_PioneerStatusPercentage}) = 0 Then

                            pf_ARProfile = False
                            Exit Function

                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            ' Any exception, including a missing table or column, ends the import with False and
            ' is passed to gf_ErrorHandler.
            pf_ARProfile = False
            Call gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Turns an original business-source code into its new integer key by filtering dtMARBizSource,
    ''' and uses only the first matching row. Returns 0 in each of these cases: the table has no
    ''' rows, no row matches, IsDBNumberNothing gives 0 for the new code, or an exception is raised
    ''' (reported through gf_ErrorHandler).
    ''' </summary>
    Private Function pf_ARBizSourceCode(ByRef sFin_AR_BizSource_Code As String) As Integer
        Try
            pf_ARBizSourceCode = 0

            With dtMARBizSource
                Dim drBizSource As DataRow()

                If .Rows.Count > 0 Then
                    ' Single quotes are doubled so the code can sit inside the quoted filter
                    ' literal. For example, a code A'1 becomes the filter Fin_AR_BizSource_Code =
                    ' 'A''1'.
                    drBizSource = .Select("Fin_AR_BizSource_Code = '" & Replace(sFin_AR_BizSource_Code, "'", "''") & "'")
                    If drBizSource.Length > 0 Then
                        ' A mapped row whose new code reads as 0 is treated the same as no mapping
                        ' at all.
                        If IsDBNumberNothing(drBizSource(0).Item("Fin_New_AR_BizSource_Code")) = 0 Then
                            pf_ARBizSourceCode = 0
                        Else
                            ' The column value is converted implicitly to Integer on return.
                            pf_ARBizSourceCode = drBizSource(0).Item("Fin_New_AR_BizSource_Code")
                        End If
                    Else
                        pf_ARBizSourceCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARBizSourceCode = 0
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works like pf_ARBizSourceCode, but looks up dtMARLocation by Fin_AR_Location_Code and
    ''' returns Fin_New_AR_Location_Code. It returns 0 on an empty table, no match, a zero new code
    ''' or an exception.
    ''' </summary>
    Private Function pf_ARLocationCode(ByRef sFin_AR_Location_Code As String) As Integer
        Try
            pf_ARLocationCode = 0

            With dtMARLocation
                Dim drLocation As DataRow()

                If .Rows.Count > 0 Then
                    drLocation = .Select("Fin_AR_Location_Code = '" & Replace(sFin_AR_Location_Code, "'", "''") & "'")
                    If drLocation.Length > 0 Then
                        If IsDBNumberNothing(drLocation(0).Item("Fin_New_AR_Location_Code")) = 0 Then
                            pf_ARLocationCode = 0
                        Else
                            pf_ARLocationCode = drLocation(0).Item("Fin_New_AR_Location_Code")
                        End If
                    Else
                        pf_ARLocationCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARLocationCode = 0
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works like pf_ARBizSourceCode, but looks up dtMARDepartment by Fin_AR_Department_Code and
    ''' returns Fin_New_AR_Department_Code. It returns 0 on an empty table, no match, a zero new
    ''' code or an exception.
    ''' </summary>
    Private Function pf_ARDepartmentCode(ByRef sFin_AR_Department_Code As String) As Integer
        Try
            pf_ARDepartmentCode = 0

            With dtMARDepartment
                Dim drDepartment As DataRow()

                If .Rows.Count > 0 Then
                    drDepartment = .Select("Fin_AR_Department_Code = '" & Replace(sFin_AR_Department_Code, "'", "''") & "'")
                    If drDepartment.Length > 0 Then
                        If IsDBNumberNothing(drDepartment(0).Item("Fin_New_AR_Department_Code")) = 0 Then
                            pf_ARDepartmentCode = 0
                        Else
                            pf_ARDepartmentCode = drDepartment(0).Item("Fin_New_AR_Department_Code")
                        End If
                    Else
                        pf_ARDepartmentCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARDepartmentCode = 0
        Finally
        End Try
    End Function
    Private Function pf_ARCAClass(ByVal ldataset As DataSet) As Boolean
        Try
            Dim lsSQL As String

            pf_ARCAClass = True

            lsSQL = "Finproc_M_AR_RateOfCapitalAllowanceInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    ' As in pf_ARProfile, a dataset without this table name makes the indexer
                    ' throw, and the method returns False.
                    dtMARRateOfCapitalAllowance = .Tables(.Tables.IndexOf("M_AR_RateOfCapitalAllowance"))
                End If
            End With


            Dim loCmd_CompanyID As SqlParameter
            Dim loCmd_Code As SqlParameter
            Dim loCmd_Description As SqlParameter
            Dim loCmd_InitialAllowanceRate As SqlParameter
            Dim loCmd_AnnualAllowanceRate As SqlParameter
            Dim loCmd_Fin_AR_M_ReturnCode As SqlParameter
            loCmd_CompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            loCmd_Code = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            loCmd_Description = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            loCmd_InitialAllowanceRate = New SqlParameter("@InitialAllowanceRate", SqlDbType.Float)
            loCmd_AnnualAllowanceRate = New SqlParameter("@AnnualAllowanceRate", SqlDbType.Float)
            ' This parameter carries the new key back from the procedure rather than sending a
            ' value.
            loCmd_Fin_AR_M_ReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            With dtMARRateOfCapitalAllowance
                ' The column is added before the row check, so it exists even when the table is
                ' empty. Columns.Add throws if the name is already present. A second call on the
                ' same DataTable therefore ends in the Catch and returns False.
                .Columns.Add("Fin_New_Class_Code", GetType(String))
                If .Rows.Count > 0 Then
                    For lintCount As Integer = 0 To .Rows.Count - 1
                        loCmd_CompanyID.Value = gCompanyID
                        loCmd_Code.Value = IsDBStrNull(.Rows(lintCount).Item("Code"))
                        loCmd_Description.Value = IsDBStrNull(.Rows(lintCount).Item("Description"))
                        loCmd_InitialAllowanceRate.Value = IsDBNumberNull(.Rows(lintCount).Item("InitialAllowanceRate"))
                        loCmd_AnnualAllowanceRate.Value = IsDBNumberNull(.Rows(lintCount).Item("AnnualAllowanceRate"))
                        ' With Direction set to Output, the value the procedure assigns can be
                        ' read after the call returns. It is set again on every row, though the
                        ' value never changes.
                        loCmd_Fin_AR_M_ReturnCode.Direction = ParameterDirection.Output

                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsSQL, New SqlParameter() {loCmd_CompanyID, _
                                                                                                             loCmd_Code, _
                                                                                                             loCmd_Description, _
                                                                                                            loCmd_InitialAllowanceRate, _
                                                                                                            loCmd_AnnualAllowanceRate, _
                                                                                            loCmd_Fin_AR_M_ReturnCode}) = 0 Then

                            pf_ARCAClass = False
                            Exit Function

                        End If

                        ' The returned integer is stored as text in the String column added above;
                        ' pf_ARCAClassCode converts it back to Integer.
                        .Rows(lintCount).Item("Fin_New_Class_Code") = loCmd_Fin_AR_M_ReturnCode.Value

                    Next
                End If
            End With

        Catch ex As Exception
            pf_ARCAClass = False
            Call gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Inserts each row of M_AR_AssetItem through Finproc_M_AR_AssetItemInsert. Before the call,
    ''' the sub-category, business-source, location and department codes are translated to their new
    ''' keys. Each returned key is saved into a new Fin_New_AR_Item_Code column that pf_ARItemCode
    ''' later reads. Returns False at the first call that returns 0 or on any exception.
    ''' </summary>
    Private Function pf_ARItem(ByVal ldataset As DataSet) As Boolean
        Try
            Dim lsSQL As String

            pf_ARItem = True

            lsSQL = "Finproc_M_AR_AssetItemInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtMARAssetItem = .Tables(.Tables.IndexOf("M_AR_AssetItem"))
                End If
            End With

            Dim loCmd_CompanyID As SqlParameter
            Dim loCmd_Fin_AR_SubCategory_Code As SqlParameter
            Dim loCmd_Code As SqlParameter
            Dim loCmd_Description As SqlParameter
            Dim loCmd_Fin_AR_BizSource_Code As SqlParameter
            Dim loCmd_Fin_AR_Location_Code As SqlParameter
            Dim loCmd_Fin_AR_Department_Code As SqlParameter
            Dim loCmd_DepreciationRatePercentage As SqlParameter
            Dim loCmd_DepreciationRateDenominator As SqlParameter
            Dim loCmd_DepreciationRateNumerator As SqlParameter
            Dim loCmd_TypeOfFinancingCode As SqlParameter
            Dim loCmd_ThresholdAmount As SqlParameter
            Dim loCmd_UseThreshold As SqlParameter
            Dim loCmd_RestrictCarryForward As SqlParameter
            Dim loCmd_NetBookValueRestriction As SqlParameter
            Dim loCmd_NetBookValueRestrictionType As SqlParameter
            Dim loCmd_NetBookValueRestrictionAmt As SqlParameter
            Dim loCmd_IsDisposalItem As SqlParameter
            Dim loCmd_Fin_AR_M_ReturnCode As SqlParameter



            loCmd_CompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            loCmd_Fin_AR_SubCategory_Code = New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            loCmd_Code = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            loCmd_Description = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            loCmd_Fin_AR_BizSource_Code = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            loCmd_Fin_AR_Location_Code = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            loCmd_Fin_AR_Department_Code = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            loCmd_DepreciationRatePercentage = New SqlParameter("@DepreciationRatePercentage", SqlDbType.Float)
            loCmd_DepreciationRateDenominator = New SqlParameter("@DepreciationRateDenominator", SqlDbType.Float)
            loCmd_DepreciationRateNumerator = New SqlParameter("@DepreciationRateNumerator", SqlDbType.Float)
            loCmd_TypeOfFinancingCode = New SqlParameter("@TypeOfFinancingCode", SqlDbType.NVarChar, 20)
            loCmd_ThresholdAmount = New SqlParameter("@ThresholdAmount", SqlDbType.Float)
            loCmd_UseThreshold = New SqlParameter("@UseThreshold", SqlDbType.Bit)
            loCmd_RestrictCarryForward = New SqlParameter("@RestrictCarryForward", SqlDbType.Bit)
            loCmd_NetBookValueRestriction = New SqlParameter("@NetBookValueRestriction", SqlDbType.Bit)
            loCmd_NetBookValueRestrictionType = New SqlParameter("@NetBookValueRestrictionType", SqlDbType.NVarChar, 50)
            loCmd_NetBookValueRestrictionAmt = New SqlParameter("@NetBookValueRestrictionAmt", SqlDbType.Decimal)
            loCmd_IsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            loCmd_Fin_AR_M_ReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            With dtMARAssetItem
                ' As in pf_ARCAClass, this column must not already exist, so the method can
                ' succeed only once per DataTable.
                .Columns.Add("Fin_New_AR_Item_Code", GetType(String))
                If .Rows.Count > 0 Then
                    For lintCount As Integer = 0 To .Rows.Count - 1
                        loCmd_CompanyID.Value = gCompanyID
                        ' The sub-category map comes from dtMARSubCategory, which must already be
                        ' filled with a Fin_New_AR_SubCategory_Code column. Otherwise the lookup
                        ' returns 0 and reports the error, but the insert still goes ahead with 0.
                        loCmd_Fin_AR_SubCategory_Code.Value = pf_ARSubCatCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_SubCategory_Code")))
                        loCmd_Code.Value = IsDBStrNull(.Rows(lintCount).Item("Code"))
                        loCmd_Description.Value = IsDBStrNull(.Rows(lintCount).Item("Description"))
                        loCmd_Fin_AR_BizSource_Code.Value = pf_ARBizSourceCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_BizSource_Code")))
                        loCmd_Fin_AR_Location_Code.Value = pf_ARLocationCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_Location_Code")))
                        loCmd_Fin_AR_Department_Code.Value = pf_ARDepartmentCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_Department_Code")))
                        loCmd_DepreciationRatePercentage.Value = IsDBNumberNull(.Rows(lintCount).Item("DepreciationRatePercentage"))
                        loCmd_DepreciationRateDenominator.Value = IsDBNumberNull(.Rows(lintCount).Item("DepreciationRateDenominator"))
                        loCmd_DepreciationRateNumerator.Value = IsDBNumberNull(.Rows(lintCount).Item("DepreciationRateNumerator"))
                        loCmd_TypeOfFinancingCode.Value = IsDBStrNull(.Rows(lintCount).Item("TypeOfFinancingCode"))
                        loCmd_ThresholdAmount.Value = IsDBNumberNull(.Rows(lintCount).Item("ThresholdAmount"))
                        ' These three bit flags and IsDisposalItem below are passed unchanged, so
                        ' DBNull becomes SQL NULL. pf_ARCAItem routes its flags through
                        ' IsDBBitNull instead.
                        loCmd_UseThreshold.Value = .Rows(lintCount).Item("UseThreshold")
                        loCmd_RestrictCarryForward.Value = .Rows(lintCount).Item("RestrictCarryForward")
                        loCmd_NetBookValueRestriction.Value = .Rows(lintCount).Item("NetBookValueRestriction")
                        loCmd_NetBookValueRestrictionType.Value = IsDBStrNull(.Rows(lintCount).Item("NetBookValueRestrictionType"))
                        loCmd_NetBookValueRestrictionAmt.Value = IsDBNumberNull(.Rows(lintCount).Item("NetBookValueRestrictionAmt"))

                        loCmd_IsDisposalItem.Value = .Rows(lintCount).Item("IsDisposalItem")
                        loCmd_Fin_AR_M_ReturnCode.Direction = ParameterDirection.Output


                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsSQL, New SqlParameter() {loCmd_CompanyID, _
                                                                                                            loCmd_Fin_AR_SubCategory_Code, _
                                                                                                            loCmd_Code, _
                                                                                                            loCmd_Description, _
                                                                                                            loCmd_Fin_AR_BizSource_Code, _
                                                                                                            loCmd_Fin_AR_Location_Code, _
                                                                                                            loCmd_Fin_AR_Department_Code, _
                                                                                                            loCmd_DepreciationRatePercentage, _
                                                                                                            loCmd_DepreciationRateDenominator, _
                                                                                                            loCmd_DepreciationRateNumerator, _
                                                                                                            loCmd_TypeOfFinancingCode, _
                                                                                                            loCmd_ThresholdAmount, _
                                                                                                            loCmd_UseThreshold, _
                                                                                                            loCmd_RestrictCarryForward, _
                                                                                                            loCmd_NetBookValueRestriction, _
                                                                                                            loCmd_NetBookValueRestrictionType, _
                                                                                                            loCmd_NetBookValueRestrictionAmt, _
                                                                                                            loCmd_IsDisposalItem, _
                                                                                                            loCmd_Fin_AR_M_ReturnCode}) = 0 Then

                            pf_ARItem = False
                            Exit Function

                        End If

                        ' This saves the new item key for pf_ARItemCode, which pf_ARCAItem calls
                        ' for each CA item.
                        .Rows(lintCount).Item("Fin_New_AR_Item_Code") = loCmd_Fin_AR_M_ReturnCode.Value

                    Next
                End If
            End With

        Catch ex As Exception
            pf_ARItem = False
            Call gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works like pf_ARBizSourceCode, but looks up dtMARSubCategory by Fin_AR_SubCategory_Code and
    ''' returns Fin_New_AR_SubCategory_Code. It returns 0 on an empty table, no match, a zero new
    ''' code or an exception.
    ''' </summary>
    Private Function pf_ARSubCatCode(ByRef sFin_AR_SubCategory_Code As String) As Integer
        Try
            pf_ARSubCatCode = 0

            With dtMARSubCategory
                Dim drSubCat As DataRow()

                If .Rows.Count > 0 Then
                    drSubCat = .Select("Fin_AR_SubCategory_Code = '" & Replace(sFin_AR_SubCategory_Code, "'", "''") & "'")
                    If drSubCat.Length > 0 Then
                        If IsDBNumberNothing(drSubCat(0).Item("Fin_New_AR_SubCategory_Code")) = 0 Then
                            pf_ARSubCatCode = 0
                        Else
                            pf_ARSubCatCode = drSubCat(0).Item("Fin_New_AR_SubCategory_Code")
                        End If
                    Else
                        pf_ARSubCatCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARSubCatCode = 0
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the class key that pf_ARCAClass stored in Fin_New_Class_Code, or 0 when there is no
    ''' usable match. If pf_ARCAClass has not run, the field may be Nothing or the column may be
    ''' missing. Either case raises an exception, which is reported and gives 0.
    ''' </summary>
    Private Function pf_ARCAClassCode(ByRef sFin_Class_Code As String) As Integer
        Try
            pf_ARCAClassCode = 0

            With dtMARRateOfCapitalAllowance
                Dim drSubCat As DataRow()

                If .Rows.Count > 0 Then
                    ' The match uses the Fin_Class_Code column of the imported table, not the Code
                    ' column that pf_ARCAClass sends to the procedure.
                    drSubCat = .Select("Fin_Class_Code = '" & Replace(sFin_Class_Code, "'", "''") & "'")
                    If drSubCat.Length > 0 Then
                        If IsDBNumberNothing(drSubCat(0).Item("Fin_New_Class_Code")) = 0 Then
                            pf_ARCAClassCode = 0
                        Else
                            ' The stored text is converted to Integer. Text that is not a number
                            ' throws, and the Catch turns that into 0.
                            pf_ARCAClassCode = drSubCat(0).Item("Fin_New_Class_Code")
                        End If
                    Else
                        pf_ARCAClassCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARCAClassCode = 0
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Returns the item key that pf_ARItem stored in Fin_New_AR_Item_Code for the first row whose
    ''' Fin_AR_Item_Code matches. It gives 0 on an empty table, no match, a zero key, or an
    ''' exception such as pf_ARItem not having run yet.
    ''' </summary>
    Private Function pf_ARItemCode(ByRef Fin_AR_Item_Code As String) As Integer
        Try
            pf_ARItemCode = 0

            With dtMARAssetItem
                Dim drItem As DataRow()

                If .Rows.Count > 0 Then
                    ' Quotes are doubled as in the other lookups, so codes containing an
                    ' apostrophe still form a valid filter.
                    drItem = .Select("Fin_AR_Item_Code = '" & Replace(Fin_AR_Item_Code, "'", "''") & "'")
                    If drItem.Length > 0 Then
                        If IsDBNumberNothing(drItem(0).Item("Fin_New_AR_Item_Code")) = 0 Then
                            pf_ARItemCode = 0
                        Else
                            pf_ARItemCode = drItem(0).Item("Fin_New_AR_Item_Code")
                        End If
                    Else
                        pf_ARItemCode = 0
                    End If
                End If
            End With

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            pf_ARItemCode = 0
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Inserts each row of M_AR_CAItem through Finproc_M_AR_CAItemInsert and saves each returned
    ''' key in a new Fin_New_AR_CAItem_Code column. It depends on the maps built by pf_ARItem and
    ''' pf_ARCAClass on this instance, so it must run after both. Returns False at the first call
    ''' that returns 0 or on any exception.
    ''' </summary>
    Private Function pf_ARCAItem(ByVal ldataset As DataSet) As Boolean
        Try
            Dim lsSQL As String

            pf_ARCAItem = True

            lsSQL = "Finproc_M_AR_CAItemInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtMARCAItem = .Tables(.Tables.IndexOf("M_AR_CAItem"))
                End If
            End With

            Dim loCmd_CompanyID As SqlParameter
            Dim loCmd_Code As SqlParameter
            Dim loCmd_Description As SqlParameter
            Dim loCmd_Fin_AR_Item_Code As SqlParameter
            Dim loCmd_DateOfPurchase As SqlParameter
            Dim loCmd_Fin_Class_Code As SqlParameter
            Dim loCmd_AnnualAllowanceRateFactor As SqlParameter
            Dim loCmd_IsDisposalItem As SqlParameter
            Dim loCmd_Fin_AR_M_ReturnCode As SqlParameter

            loCmd_CompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            loCmd_Code = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            loCmd_Description = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            loCmd_Fin_AR_Item_Code = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            loCmd_DateOfPurchase = New SqlParameter("@DateOfPurchase", SqlDbType.DateTime)
            loCmd_Fin_Class_Code = New SqlParameter("@Fin_Class_Code", SqlDbType.Int)
            loCmd_AnnualAllowanceRateFactor = New SqlParameter("@AnnualAllowanceRateFactor", SqlDbType.Bit)
            loCmd_IsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            loCmd_Fin_AR_M_ReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)


            With dtMARCAItem
                ' This column is added even when there are no rows, and adding it a second time on
                ' the same table throws.
                .Columns.Add("Fin_New_AR_CAItem_Code", GetType(String))
                If .Rows.Count > 0 Then
                    For lintCount As Integer = 0 To .Rows.Count - 1
                        loCmd_CompanyID.Value = gCompanyID
                        loCmd_Code.Value = IsDBStrNull(.Rows(lintCount).Item("Code"))
                        loCmd_Description.Value = IsDBStrNull(.Rows(lintCount).Item("Description"))
                        ' The item and class codes are translated through the maps. A CA item
                        ' whose item or class was not imported, or has no match, is sent with 0 in
                        ' that column.
                        loCmd_Fin_AR_Item_Code.Value = pf_ARItemCode(IsDBStrNull(.Rows(lintCount).Item("Fin_AR_Item_Code")))
                        ' DateOfPurchase is passed as it stands, so DBNull reaches the procedure
                        ' as SQL NULL.
                        loCmd_DateOfPurchase.Value = .Rows(lintCount).Item("DateOfPurchase")
                        loCmd_Fin_Class_Code.Value = pf_ARCAClassCode(IsDBStrNull(.Rows(lintCount).Item("Fin_Class_Code")))
                        ' Both flags go through IsDBBitNull here, unlike the raw flags passed by
                        ' pf_ARItem.
                        loCmd_AnnualAllowanceRateFactor.Value = IsDBBitNull(.Rows(lintCount).Item("AnnualAllowanceRateFactor"))
                        loCmd_IsDisposalItem.Value = IsDBBitNull(.Rows(lintCount).Item("IsDisposalItem"))
                        loCmd_Fin_AR_M_ReturnCode.Direction = ParameterDirection.Output

                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsSQL, New SqlParameter() {loCmd_CompanyID, _
                                                                                                             loCmd_Code, _
                                                                                                             loCmd_Description, _
                                                                                                             loCmd_Fin_AR_Item_Code, _
                                                                                                             loCmd_DateOfPurchase, _
                                                                                                             loCmd_Fin_Class_Code, _
                                                                                                             loCmd_AnnualAllowanceRateFactor, _
                                                                                                             loCmd_IsDisposalItem, _
                                                                                                             loCmd_Fin_AR_M_ReturnCode}) = 0 Then

                            pf_ARCAItem = False
                            Exit Function

                        End If

                        ' The new CA item key is written back onto the source row, as pf_ARCAClass
                        ' and pf_ARItem do for their own tables.
                        .Rows(lintCount).Item("Fin_New_AR_CAItem_Code") = loCmd_Fin_AR_M_ReturnCode.Value

                    Next
                End If
            End With

        Catch ex As Exception
            ' An exception here ends the import with False after rows already sent have been
            ' written; it is reported through gf_ErrorHandler.
            pf_ARCAItem = False
            Call gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Function
End Class
