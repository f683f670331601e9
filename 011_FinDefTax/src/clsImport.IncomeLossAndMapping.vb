' Restores saved tax working data for one company into the database, with one method per kind of
' record. Each method takes its named table from the supplied DataSet into a class field. It hands
' any leftover _Restore tables found through sys.tables to gf_DropData, creates a fresh _Restore
' staging table, bulk copies the rows into it and, for most kinds, also stages master lookup
' tables held elsewhere in the class. It then runs a kind-specific stored procedure with
' gCompanyID, and hands the staging tables to gf_DropData again after success, after a 0 result
' from the procedure, and after an exception. A method returns True only if it reaches its end
' with no failed copy, no 0 procedure result and no exception.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class clsImport
    Inherits clsData
    ''' <summary>
    ''' Each field holds the table last taken from a DataSet by the method of the same name. If a
    ''' later call gets a DataSet with no tables at all, the field keeps the table from the earlier
    ''' call.
    ''' </summary>
    Dim dtTrxARNonBusinessIncome, dtTrxARUtilisationCA, dtTrxARBusinessLoss As DataTable
    Dim dtTrxARCOAMapping, dtTrxARTBImport, dtTrxARDefferedTaxAssetsNotRecog As DataTable
    Dim dtTrxARGroupRelief, dtTrxARIndustrialAdjustmentAllowance As DataTable

#Region "Save Data"
    ''' <summary>
    ''' Stages its own table first, then four master tables in order: AccCode, BizSource, Location,
    ''' Department. The procedure is called only after all five are staged, so a failed copy at any
    ''' step stops the method before the procedure runs.
    ''' </summary>
    Private Function gf_TrxARNonBusinessIncome(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        ' Lists exactly the five staging tables this method creates. The same string is reused for
        ' the cleanup at the start, after success, after a 0 procedure result and in the Catch. A
        ' staging table added to this method must also be named here, or it will not be found for
        ' cleanup.
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_NonBusinessIncome_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                    "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        ' Gets @CompanyID only. Which staging tables it reads is decided inside the procedure, not
        ' here.
        Const strStoredProcedure_AR = "Finproc_Trx_AR_NonBusinessIncome_RestoreInsert"
        Try
            ' The result starts as True. Each failure path sets False or returns False, so falling
            ' through to the end leaves True.
            gf_TrxARNonBusinessIncome = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' IndexOf gives -1 when no table has that name, and Tables(-1) throws. The
                    ' Catch then turns that into a False result. When the DataSet has no tables,
                    ' this step is skipped and the field keeps whatever it held before.
                    dtTrxARNonBusinessIncome = .Tables(.Tables.IndexOf("Trx_AR_NonBusinessIncome"))
                End If
            End With

            strSQL = strSelect
            ' Returns one row per listed table that already exists. For example, a run that
            ' stopped after creating two staging tables gives two rows here. Those rows go to
            ' gf_DropData before CREATE TABLE, which in SQL Server fails if a table of that name
            ' is already there.
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_NonBusinessIncome_Restore(Fin_AR_NonBusinessIncome_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                     "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, " & _
                     "Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, " & _
                     "IncomeCurrentYear Fin_Value NULL, ClosingBalance Fin_Value NULL)"
            ' The column types Fin_Code_Int, Fin_Code_NvarChar and Fin_Value are type names that
            ' the target database must define, or this statement fails.
            clsConnection.gf_ExecuteDataset(strSQL)

            ' A failed copy returns False at once, before any master table is staged and before
            ' the procedure runs.
            If Not gf_BulkCopy("Trx_AR_NonBusinessIncome_Restore", dtTrxARNonBusinessIncome) Then
                gf_TrxARNonBusinessIncome = False
                Exit Function
            End If

            ' gf_CreateCommonTblStr gets the base name M_AR_AccCode together with strSQL, and the
            ' next line executes whatever strSQL then holds. The copy that follows fills
            ' M_AR_AccCode_Restore, which is the name strSelect uses for cleanup.
            gf_CreateCommonTblStr("M_AR_AccCode", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' dtMARAccCode is a class table that is not set in this file. It is staged even when
            ' dtTrxARNonBusinessIncome has no rows.
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                gf_TrxARNonBusinessIncome = False
                Exit Function
            End If

            ' Same pattern for the BizSource master; its staging name, M_AR_BizSource_Restore,
            ' must match the one in strSelect.
            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARNonBusinessIncome = False
                Exit Function
            End If

            ' Location master, staged after BizSource; the order among the masters is only the
            ' order of the steps here.
            gf_CreateCommonTblStr("M_AR_Location", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                gf_TrxARNonBusinessIncome = False
                Exit Function
            End If

            ' Department is the last master staged. After this copy succeeds, all five tables
            ' listed in strSelect exist.
            gf_CreateCommonTblStr("M_AR_Department", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                gf_TrxARNonBusinessIncome = False
                Exit Function
            End If


            ' @CompanyID is typed Int and takes gCompanyID. It is the only value passed to the
            ' procedure.
            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARNonBusinessIncome.Rows.Count > 0 Then
                ' The procedure runs only when there are rows. With 0 rows, the staging tables are
                ' still created and filled, then cleared, and True is returned. A result of 0 from
                ' gf_ExecuteStoredProcedure counts as failure: the tables are cleared and False is
                ' returned. Any other result is accepted.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)

                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            ' This is the success path. The staging tables are gathered again after the procedure
            ' has run, so they do not outlive the call.
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

        Catch ex As Exception
            ' The error is reported first, then cleanup runs with the same strSelect. This path
            ' catches a missing table name in the DataSet, a field that is still Nothing when Rows
            ' is read, and any database error raised above.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)
            gf_TrxARNonBusinessIncome = False
        End Try
    End Function
    ''' <summary>
    ''' Same flow as gf_TrxARNonBusinessIncome, but only the BizSource master table is staged
    ''' alongside the transaction table.
    ''' </summary>
    Private Function gf_TrxARUtilisationCA(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        ' Names only the two staging tables this method creates, so cleanup here leaves other
        ' methods' AccCode, Location and Department staging tables alone.
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_UtilisationCA_Restore', 'M_AR_BizSource_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_UtilisationCA_RestoreInsert"
        Try
            gf_TrxARUtilisationCA = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' A missing "Trx_AR_UtilisationCA" table makes IndexOf return -1, and the
                    ' indexer then throws into the Catch.
                    dtTrxARUtilisationCA = .Tables(.Tables.IndexOf("Trx_AR_UtilisationCA"))
                End If
            End With

            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_UtilisationCA_Restore(Fin_AR_UtilisationCA_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                    "FiscalYear NVARCHAR(20) NULL, FiscalMonth nvarchar(20) NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, " & _
                    "NetBalancingAllowance Fin_Value NULL, InitialAllowance Fin_Value NULL, AnnualAllowance Fin_Value NULL, CapitalAllowanceForfeithed Fin_Value NULL, " & _
                    "CapitalAllowanceUtilised Fin_Value NULL, IBAUtilised Fin_Value NULL)"
            ' Unlike the other staging tables, FiscalYear and FiscalMonth are declared here as
            ' NVARCHAR(20), not as Fin_Code_NvarChar.
            clsConnection.gf_ExecuteDataset(strSQL)

            ' A failed copy returns False before the BizSource master is staged.
            If Not gf_BulkCopy("Trx_AR_UtilisationCA_Restore", dtTrxARUtilisationCA) Then
                gf_TrxARUtilisationCA = False
                Exit Function
            End If


            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' Copies the class's dtMARBizSource into the staging table created just above.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARUtilisationCA = False
                Exit Function
            End If


            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARUtilisationCA.Rows.Count > 0 Then
                ' Worked case: 5 rows in dtTrxARUtilisationCA means Rows.Count > 0, so the
                ' procedure runs. A 0 result then clears both staging tables and returns False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)

                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            ' Normal cleanup of the two tables named in strSelect.
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

        Catch ex As Exception
            ' Reports the error, clears the two staging tables and leaves a False result.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)
            gf_TrxARUtilisationCA = False
        End Try
    End Function
    ''' <summary>
    ''' Stages the business-loss rows and the BizSource master, then runs its restore procedure for
    ''' gCompanyID.
    ''' </summary>
    Private Function gf_TrxARBusinessLoss(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_BusinessLoss_Restore', 'M_AR_BizSource_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_BusinessLoss_RestoreInsert"
        Try
            gf_TrxARBusinessLoss = True

            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' Looks up "Trx_AR_BusinessLoss" by name, so the position of the table in the
                    ' DataSet does not matter.
                    dtTrxARBusinessLoss = .Tables(.Tables.IndexOf("Trx_AR_BusinessLoss"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            ' Clears leftovers first, so that the CREATE TABLE below does not meet a table of the
            ' same name from an earlier run.
            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_BusinessLoss_Restore(Fin_AR_BusinessLoss_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, " & _
                    "FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, Amount Fin_Value NULL, Code Fin_Code_NvarChar NULL)"
            ' Besides the usual keys, this table carries Amount and a Code column and no
            ' HistoricalAdjustment column.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_BusinessLoss_Restore", dtTrxARBusinessLoss) Then
                gf_TrxARBusinessLoss = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' BizSource is staged only after the transaction copy has succeeded.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARBusinessLoss = False
                Exit Function
            End If

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARBusinessLoss.Rows.Count > 0 Then
                ' A 0 result clears both tables and returns False. Non-zero results fall through
                ' to the cleanup below and return True.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)
                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

        Catch ex As Exception
            ' Handles any exception the same way as the other methods: report, clean up, return
            ' False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)
            gf_TrxARBusinessLoss = False
        End Try
    End Function
    ''' <summary>
    ''' Stages the mapping rows with all four master tables (AccCode, BizSource, Location,
    ''' Department), the same set and order as gf_TrxARNonBusinessIncome.
    ''' </summary>
    Private Function gf_TrxARCOAMapping(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        ' Names the same four master staging tables as gf_TrxARNonBusinessIncome. Running either
        ' method therefore replaces any of these left by the other.
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_COAMapping_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                    "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_COAMapping_RestoreInsert"
        Try
            gf_TrxARCOAMapping = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' "Trx_AR_COAMapping" must be present once the DataSet has any tables, or the
                    ' lookup throws into the Catch.
                    dtTrxARCOAMapping = .Tables(.Tables.IndexOf("Trx_AR_COAMapping"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_COAMapping_Restore(Fin_AR_Mapping_Code Fin_Code_Int NULL, CompanyID Fin_Code_NvarChar NULL, Code Fin_Code_NvarChar NULL, " & _
                    "Description Fin_Description NULL, AccType Fin_Code_NvarChar NULL, AccCat Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                    "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL)"
            ' CompanyID is declared as Fin_Code_NvarChar here, while @CompanyID is still passed as
            ' Int. The table has no FiscalYear or FiscalMonth column.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_COAMapping_Restore", dtTrxARCOAMapping) Then
                gf_TrxARCOAMapping = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_AccCode", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' Each master copy is checked on its own. A failure at AccCode returns False before
            ' BizSource, Location and Department are created.
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                gf_TrxARCOAMapping = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARCOAMapping = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_Location", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                gf_TrxARCOAMapping = False
                Exit Function
            End If


            gf_CreateCommonTblStr("M_AR_Department", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' Once this copy succeeds, all five tables listed in strSelect exist for the
            ' procedure.
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                gf_TrxARCOAMapping = False
                Exit Function
            End If


            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARCOAMapping.Rows.Count > 0 Then
                ' The procedure is skipped when there are no mapping rows, even though the masters
                ' were staged.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)

                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

        Catch ex As Exception
            ' Report, clean up the five staging tables, return False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)
            gf_TrxARCOAMapping = False
        End Try
    End Function
    ''' <summary>
    ''' The only method in this file that stages no master table. It copies just the imported
    ''' trial-balance rows and runs its procedure.
    ''' </summary>
    Private Function gf_TrxARTBImport(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        ' Names a single table, because only one staging table is created here.
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_TBImport_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_TBImport_RestoreInsert"
        Try
            gf_TrxARTBImport = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' The table is looked up by the name "Trx_AR_TBImport".
                    dtTrxARTBImport = .Tables(.Tables.IndexOf("Trx_AR_TBImport"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_TBImport_Restore(Fin_AR_TBImport_Code Fin_Code_Int NULL, CompanyID Fin_Code_NvarChar NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                    "TBCode Fin_Code_NvarChar NULL, TBDescription Fin_Description NULL, Debit Fin_Value NULL, Credit Fin_Value NULL)"
            ' CompanyID is Fin_Code_NvarChar here as well. The rows carry TBCode, TBDescription,
            ' Debit and Credit.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_TBImport_Restore", dtTrxARTBImport) Then
                gf_TrxARTBImport = False
                Exit Function
            End If

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARTBImport.Rows.Count > 0 Then
                ' With no rows, the procedure is not called and True is returned after cleanup. A
                ' 0 result returns False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)
                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

        Catch ex As Exception
            ' Report, clear the one staging table, return False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)
            gf_TrxARTBImport = False
        End Try
    End Function
    ''' <summary>
    ''' Stages the rows for the deferred-tax-assets kind plus the BizSource master, then calls its
    ''' restore procedure.
    ''' </summary>
    Private Function gf_TrxARDefferedTaxAssetsNotRecog(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_DefferedTaxAssetsNotRecog_Restore', 'M_AR_BizSource_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert"
        Try
            gf_TrxARDefferedTaxAssetsNotRecog = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' The name looked up here must match the DataSet table name exactly, including
                    ' its spelling.
                    dtTrxARDefferedTaxAssetsNotRecog = .Tables(.Tables.IndexOf("Trx_AR_DefferedTaxAssetsNotRecog"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_DefferedTaxAssetsNotRecog_Restore(Fin_AR_DeferTax_AssetNotRecog_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                    "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, " & _
                    "HistoricalAdjustment Fin_Value NULL, CurrentAmount Fin_Value NULL)"
            ' Holds HistoricalAdjustment and CurrentAmount per business source and period.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_DefferedTaxAssetsNotRecog_Restore", dtTrxARDefferedTaxAssetsNotRecog) Then
                gf_TrxARDefferedTaxAssetsNotRecog = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' The BizSource master is staged for this kind as well, even when the transaction
            ' table is empty.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARDefferedTaxAssetsNotRecog = False
                Exit Function
            End If


            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARDefferedTaxAssetsNotRecog.Rows.Count > 0 Then
                ' Rows.Count > 0 gates the call. A 0 result clears staging and returns False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)

                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

        Catch ex As Exception
            ' Report, clear the two staging tables, return False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)
            gf_TrxARDefferedTaxAssetsNotRecog = False
        End Try
    End Function
    ''' <summary>
    ''' Stages group-relief rows plus the BizSource master and runs the group-relief restore
    ''' procedure.
    ''' </summary>
    Private Function gf_TrxARGroupRelief(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_GroupRelief_Restore', 'M_AR_BizSource_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_GroupRelief_RestoreInsert"
        Try
            gf_TrxARGroupRelief = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' The lookup uses the name "Trx_AR_GroupRelief". If that table is absent, the
                    ' indexer throws and the Catch handles it.
                    dtTrxARGroupRelief = .Tables(.Tables.IndexOf("Trx_AR_GroupRelief"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_GroupRelief_Restore(Fin_AR_GroupReliefCode Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, " & _
                    "Fin_AR_BizSource_Code Fin_Code_Int NULL, GroupReliefType Fin_Code_NvarChar NULL, Description Fin_Description NULL, Amount Fin_Value NULL)"
            ' Has FiscalYear but no FiscalMonth column, and adds GroupReliefType and Description.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_GroupRelief_Restore", dtTrxARGroupRelief) Then
                gf_TrxARGroupRelief = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' If this copy fails, the group-relief staging table is already created and filled
            ' when False is returned.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARGroupRelief = False
                Exit Function
            End If


            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARGroupRelief.Rows.Count > 0 Then
                ' Worked case: 12 rows means the procedure runs, while 0 rows skips it and still
                ' returns True after cleanup.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)

                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)

        Catch ex As Exception
            ' Report, clear the two staging tables, return False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)

            gf_DropData(lds)
            gf_TrxARGroupRelief = False
        End Try
    End Function
    ''' <summary>
    ''' The last kind in this file: stages the rows plus the BizSource master, then calls its
    ''' restore procedure.
    ''' </summary>
    Private Function gf_TrxARIndustrialAdjustmentAllowance(ByRef ldataset As DataSet) As Boolean
        Dim lds As New DataSet, strSelect As String
        strSelect = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_IndustrialAdjustmentAllowance_Restore', 'M_AR_BizSource_Restore')"
        Dim strSQL As String, prmCompanyID As SqlClient.SqlParameter
        Const strStoredProcedure_AR = "Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert"
        Try
            gf_TrxARIndustrialAdjustmentAllowance = True
            With ldataset
                'Data Table
                If .Tables.Count > 0 Then
                    ' The lookup uses the name "Trx_AR_IndustrialAdjustmentAllowance".
                    dtTrxARIndustrialAdjustmentAllowance = .Tables(.Tables.IndexOf("Trx_AR_IndustrialAdjustmentAllowance"))
                End If
            End With


            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

            'Create temp Table (Child Table)
            strSQL = "CREATE TABLE Trx_AR_IndustrialAdjustmentAllowance_Restore(Fin_AR_IndustrialAdjAllowance_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, " & _
                     "FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, " & _
                     "AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' Holds HistoricalAdjustment, CurrentYear, AmountForfeithed, Utilised and a
            ' Description for each business source and period.
            clsConnection.gf_ExecuteDataset(strSQL)

            If Not gf_BulkCopy("Trx_AR_IndustrialAdjustmentAllowance_Restore", dtTrxARIndustrialAdjustmentAllowance) Then
                gf_TrxARIndustrialAdjustmentAllowance = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", strSQL)
            clsConnection.gf_ExecuteDataset(strSQL)

            ' The same BizSource staging step as the other single-master methods.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARIndustrialAdjustmentAllowance = False
                Exit Function
            End If

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyID.Value = gCompanyID

            'Start Insert data into master table
            If dtTrxARIndustrialAdjustmentAllowance.Rows.Count > 0 Then
                ' A 0 result clears staging and returns False. Any other result continues to the
                ' final cleanup.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure_AR, New SqlClient.SqlParameter() {prmCompanyID}) = 0 Then
                    'Drop Table in Temp Table
                    strSQL = strSelect
                    lds = clsConnection.gf_ExecuteDataset(strSQL)
                    gf_DropData(lds)
                    Return False
                End If
            End If

            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)

        Catch ex As Exception
            ' Report, clear the two staging tables, return False.
            gclsError.gf_ErrorHandler(ex, False)
            'Drop Table in Temp Table
            strSQL = strSelect
            lds = clsConnection.gf_ExecuteDataset(strSQL)
            gf_DropData(lds)
            gf_TrxARIndustrialAdjustmentAllowance = False
        End Try
    End Function
#End Region

End Class
