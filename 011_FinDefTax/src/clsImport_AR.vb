' Restores eight AR allowance and tax transaction tables from a DataSet into the database through
' staging tables. Each function takes its named DataTable from the DataSet into a class field and
' drops any staging tables left from an earlier run. It then creates its staging table,
' bulk-copies the rows into it, and creates and fills M_AR_BizSource_Restore from the shared
' dtMARBizSource table. Next it runs a restore stored procedure for gCompanyID, and only when rows
' were staged. The staging tables are dropped on success, on a zero result from the procedure and
' on an exception.
Imports System.Data.SqlClient

Partial Public Class clsImport : Inherits clsData

#Region "Declare DT"

    ''' <summary>
    ''' Each field holds the DataTable that one function below takes from the incoming DataSet. That
    ''' function reads it for both the bulk copy and the row-count test. If the DataSet has no
    ''' tables, the field keeps whatever value it held before the call.
    ''' </summary>
    Private dtTrxARInvestmentTaxAllowance As DataTable
    Private dtTrxARReinvestmentAllowance As DataTable
    Private dtTrxARIndustrialAdjAllowanceDeduct As DataTable
    Private dtTrxARInvestmentTaxAllowanceDeduct As DataTable
    Private dtTrxARReinvestmentAllowanceDeduct As DataTable
    Private dtTrxARUnderOverProvDeferTax As DataTable
    Private dtTrxARUnderOverProvCurrentTax As DataTable
    Private dtTrxARPaymentCurrentTax As DataTable

#End Region

    ''' <summary>
    ''' Restores investment tax allowance rows by staging them next to the business-source rows and
    ''' then calling the restore procedure for the current company. Returns False when a bulk copy
    ''' fails, the procedure returns 0, or an exception is raised; otherwise returns True.
    ''' </summary>
    Private Function gf_TrxARInvestmentTaxAllowance(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        ' Lists whichever of the two staging tables already exist. The same query is run before
        ' creation, after the procedure and in the Catch, so each drop pass covers both tables.
        ' For example, if only M_AR_BizSource_Restore survived an earlier run, one row comes back
        ' and only that table is passed on.
        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_InvestmentTaxAllowance_Restore', 'M_AR_BizSource_Restore')"

        Try
            ' Assigning to the function name sets the return value. Starting at True means every
            ' path that does not reset it, including the normal end, reports success.
            gf_TrxARInvestmentTaxAllowance = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' IndexOf gives -1 when the DataSet has no table of this name, and Tables(-1)
                    ' then throws. The Catch turns that into cleanup and a False result.
                    dtTrxARInvestmentTaxAllowance = .Tables(.Tables.IndexOf("Trx_AR_InvestmentTaxAllowance"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            ' Leftovers must be removed first, because the CREATE TABLE below fails if a table of
            ' that name still exists.
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_InvestmentTaxAllowance_Restore(Fin_AR_InvestmentTaxAllowance_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' The staging columns use the database's user-defined types such as Fin_Code_Int,
            ' Fin_Value and Fin_Description, so those types must exist on the server for this
            ' statement to succeed. Every column allows NULL.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_InvestmentTaxAllowance_Restore", dtTrxARInvestmentTaxAllowance) Then
                ' A failed bulk copy ends the function here with False. The staging tables stay
                ' until the drop at the start of the next run.
                gf_TrxARInvestmentTaxAllowance = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            ' This line executes whatever lstrDrop holds after gf_CreateCommonTblStr returns, so
            ' that call has to leave the statement for M_AR_BizSource_Restore in it. Otherwise the
            ' CREATE for the transaction staging table would run a second time.
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                ' dtMARBizSource is not set by this function, so it must already be loaded before
                ' any restore function in this class runs.
                gf_TrxARInvestmentTaxAllowance = False
                Exit Function
            End If

            ' The company id reaches the procedure as an Int parameter, read from gCompanyID at
            ' the moment of the call.
            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' With 0 staged rows the procedure is skipped. The function then falls through to the
            ' normal cleanup and still returns True.
            If dtTrxARInvestmentTaxAllowance.Rows.Count > 0 Then
                ' A result of 0 from the procedure counts as failure: both staging tables are
                ' dropped before returning False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARInvestmentTaxAllowance = False
                    Exit Function
                End If
            End If

            ' Normal end: both staging tables are dropped so the next restore starts clean, and
            ' the return value stays True.
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            ' The cleanup query runs again here because the exception may come after one or both
            ' staging tables were created.
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARInvestmentTaxAllowance = False

        End Try


    End Function

    ''' <summary>
    ''' Restores reinvestment allowance rows with the same sequence as
    ''' gf_TrxARInvestmentTaxAllowance: stage, bulk copy, stage business sources, call
    ''' Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert, then drop. Returns False on a failed
    ''' copy, a 0 procedure result or an exception.
    ''' </summary>
    Private Function gf_TrxARReinvestmentAllowance(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_ReinvestmentAllowance_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARReinvestmentAllowance = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' Selects the table named Trx_AR_ReinvestmentAllowance. A missing name makes
                    ' the indexer throw, and the Catch handles it.
                    dtTrxARReinvestmentAllowance = .Tables(.Tables.IndexOf("Trx_AR_ReinvestmentAllowance"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            ' Both this staging table and M_AR_BizSource_Restore are dropped here if present,
            ' since both are created again below.
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_ReinvestmentAllowance_Restore(Fin_AR_ReinvestmentAllowance_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' The column layout matches the investment tax allowance staging table except for the
            ' first code column's name.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_ReinvestmentAllowance_Restore", dtTrxARReinvestmentAllowance) Then
                gf_TrxARReinvestmentAllowance = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            ' M_AR_BizSource_Restore is rebuilt by every restore function in this class. Each one
            ' therefore drops it at the start and at the end.
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARReinvestmentAllowance = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' The count is taken from the DataTable in memory, not from the staging table. An
            ' empty source table skips the procedure and still returns True.
            If dtTrxARReinvestmentAllowance.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARReinvestmentAllowance = False
                    Exit Function
                End If
            End If

            ' Success path: the staging tables are removed before returning True.
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

        Catch ex As Exception
            ' The error is reported first; cleanup then runs inside the Catch, and the function
            ' returns False.
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARReinvestmentAllowance = False

        End Try


    End Function

    ''' <summary>
    ''' Restores industrial adjustment allowance deduct rows through
    ''' Trx_AR_IndustrialAdjAllowance_Deduct_Restore and its own restore procedure. It follows the
    ''' same staging, copy, procedure and drop order as the other functions.
    ''' </summary>
    Private Function gf_TrxARIndustrialAdjAllowanceDeduct(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_IndustrialAdjAllowance_Deduct_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARIndustrialAdjAllowanceDeduct = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' The lookup name must match the DataSet table exactly as given here,
                    ' including the _Deduct suffix.
                    dtTrxARIndustrialAdjAllowanceDeduct = .Tables(.Tables.IndexOf("Trx_AR_IndustrialAdjAllowance_Deduct"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            ' The drop has to come before the CREATE TABLE below, which fails if the table already
            ' exists.
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_IndustrialAdjAllowance_Deduct_Restore(Fin_AR_IndustrialAdjAllowance_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' The table name in this statement is also the target name passed to gf_BulkCopy just
            ' below, so both must stay the same.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_IndustrialAdjAllowance_Deduct_Restore", dtTrxARIndustrialAdjAllowanceDeduct) Then
                gf_TrxARIndustrialAdjAllowanceDeduct = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            ' Runs the business-source staging statement that gf_CreateCommonTblStr left in
            ' lstrDrop.
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARIndustrialAdjAllowanceDeduct = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' The procedure runs only when at least one deduct row was staged.
            If dtTrxARIndustrialAdjAllowanceDeduct.Rows.Count > 0 Then
                ' A 0 result drops both staging tables and returns False, with no further steps.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARIndustrialAdjAllowanceDeduct = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

        Catch ex As Exception
            ' Any exception thrown after the query string is set, including a failed CREATE TABLE,
            ' lands here and returns False.
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARIndustrialAdjAllowanceDeduct = False

        End Try


    End Function

    ''' <summary>
    ''' Restores investment tax allowance deduct rows. The function name carries an underscore
    ''' before Deduct, but the field and table names do not, so callers must use this exact
    ''' spelling.
    ''' </summary>
    Private Function gf_TrxARInvestmentTaxAllowance_Deduct(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_InvestmentTaxAllowance_Deduct_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARInvestmentTaxAllowance_Deduct = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' Fills dtTrxARInvestmentTaxAllowanceDeduct. Its row count later decides
                    ' whether the procedure runs.
                    dtTrxARInvestmentTaxAllowanceDeduct = .Tables(.Tables.IndexOf("Trx_AR_InvestmentTaxAllowance_Deduct"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            ' Removes leftover staging tables found by the sys.tables query before the new ones
            ' are created.
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_InvestmentTaxAllowance_Deduct_Restore(Fin_AR_InvestmentTaxAllowance_Deduct_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' Creates the deduct staging table with the same ten-column layout as the allowance
            ' staging tables.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_InvestmentTaxAllowance_Deduct_Restore", dtTrxARInvestmentTaxAllowanceDeduct) Then
                gf_TrxARInvestmentTaxAllowance_Deduct = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                ' A failed business-source copy also returns False without dropping the staging
                ' tables; the next run's opening drop removes them.
                gf_TrxARInvestmentTaxAllowance_Deduct = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' Example: a DataSet table with 3 rows leads to the procedure call, while one with 0
            ' rows skips it and ends with True.
            If dtTrxARInvestmentTaxAllowanceDeduct.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARInvestmentTaxAllowance_Deduct = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            ' Normal cleanup after the procedure succeeded or was skipped.
            gf_DropData(lDs)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARInvestmentTaxAllowance_Deduct = False

        End Try


    End Function

    ''' <summary>
    ''' Restores reinvestment allowance deduct rows through
    ''' Trx_AR_ReinvestmentAllowance_Deduct_Restore and
    ''' Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert, using the same order of steps as
    ''' the other restore functions.
    ''' </summary>
    Private Function gf_TrxARReinvestmentAllowanceDeduct(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_ReinvestmentAllowance_Deduct_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARReinvestmentAllowanceDeduct = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' If this table is absent, Tables(-1) throws and the function returns False
                    ' after cleanup.
                    dtTrxARReinvestmentAllowanceDeduct = .Tables(.Tables.IndexOf("Trx_AR_ReinvestmentAllowance_Deduct"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_ReinvestmentAllowance_Deduct_Restore(Fin_AR_ReinvestmentAllowance_Deduct_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, CurrentYear Fin_Value NULL, AmountForfeithed Fin_Value NULL, Utilised Fin_Value NULL, Description Fin_Description NULL)"
            ' The user-defined column types must exist in the target database, or this statement
            ' throws and the Catch returns False.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_ReinvestmentAllowance_Deduct_Restore", dtTrxARReinvestmentAllowanceDeduct) Then
                gf_TrxARReinvestmentAllowanceDeduct = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARReinvestmentAllowanceDeduct = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' The staged business sources are copied even when there are no deduct rows. They are
            ' dropped again at the end either way.
            If dtTrxARReinvestmentAllowanceDeduct.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARReinvestmentAllowanceDeduct = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            ' Leaves no staging tables behind on the success path.
            gf_DropData(lDs)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARReinvestmentAllowanceDeduct = False

        End Try


    End Function

    ''' <summary>
    ''' Restores under or over provision of deferred tax. Its staging table has a different,
    ''' seven-column layout: an NVARCHAR(500) Description and a single Amount in place of the
    ''' allowance value columns.
    ''' </summary>
    Private Function gf_TrxARUnderOverProvDeferTax(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_UnderOverProvDeferTax_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARUnderOverProvDeferTax = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' Takes Trx_AR_UnderOverProvDeferTax from the DataSet for the copy and the
                    ' row-count test below.
                    dtTrxARUnderOverProvDeferTax = .Tables(.Tables.IndexOf("Trx_AR_UnderOverProvDeferTax"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_UnderOverProvDeferTax_Restore(Fin_AR_UnderOverProvDeferTax_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, Description NVARCHAR(500) NULL, Amount Fin_Value NULL)"
            ' Unlike the allowance tables, this one holds a single Amount per row. The DataTable
            ' passed to gf_BulkCopy must fit this layout.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_UnderOverProvDeferTax_Restore", dtTrxARUnderOverProvDeferTax) Then
                gf_TrxARUnderOverProvDeferTax = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARUnderOverProvDeferTax = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' Skips the procedure when no deferred tax rows were supplied, and returns True.
            If dtTrxARUnderOverProvDeferTax.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARUnderOverProvDeferTax = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

        Catch ex As Exception
            ' Reports the exception, then drops whichever staging tables exist and returns False.
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARUnderOverProvDeferTax = False

        End Try


    End Function

    ''' <summary>
    ''' Restores under or over provision of current tax, staged with a Remark column where the
    ''' deferred tax table has Description. Otherwise it follows the same steps.
    ''' </summary>
    Private Function gf_TrxARUnderOverProvCurrentTax(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_UnderOverProvCurrentTax_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARUnderOverProvCurrentTax = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' Picks Trx_AR_UnderOverProvCurrentTax; a name absent from the DataSet makes
                    ' the indexer throw.
                    dtTrxARUnderOverProvCurrentTax = .Tables(.Tables.IndexOf("Trx_AR_UnderOverProvCurrentTax"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_UnderOverProvCurrentTax_Restore(Fin_AR_UnderOverProvCurrentTax_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, Remark NVARCHAR(500) NULL, Amount Fin_Value NULL)"
            ' Creates the seven-column current tax staging table after any leftover copy has been
            ' dropped above.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_UnderOverProvCurrentTax_Restore", dtTrxARUnderOverProvCurrentTax) Then
                gf_TrxARUnderOverProvCurrentTax = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARUnderOverProvCurrentTax = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            If dtTrxARUnderOverProvCurrentTax.Rows.Count > 0 Then
                ' The procedure reads the staged rows for the given company. A 0 result is treated
                ' as failure and cleaned up.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARUnderOverProvCurrentTax = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            ' Success path cleanup for both staging tables.
            gf_DropData(lDs)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARUnderOverProvCurrentTax = False

        End Try


    End Function

    ''' <summary>
    ''' Restores current tax payment rows with the same seven-column Remark/Amount layout as the
    ''' current tax provision table, through Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert.
    ''' </summary>
    Private Function gf_TrxARPaymentCurrentTax(ByRef ldataset As DataSet) As Boolean

        Dim lDs As New DataSet
        Dim lStrsql, lstrDrop As String

        lStrsql = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_PaymentCurrentTax_Restore', 'M_AR_BizSource_Restore')"

        Try
            gf_TrxARPaymentCurrentTax = True

            'Declare SP Insert temp 
            Dim lStrProcName As String = "Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert"

            With ldataset
                'Set Current Table in DataSet
                If .Tables.Count > 0 Then
                    ' Sets dtTrxARPaymentCurrentTax from the DataSet; the field is left unchanged
                    ' when the DataSet has no tables.
                    dtTrxARPaymentCurrentTax = .Tables(.Tables.IndexOf("Trx_AR_PaymentCurrentTax"))
                End If
            End With

            'Begin Existing table then Drop
            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            'Create Temp Table
            lstrDrop = "CREATE TABLE Trx_AR_PaymentCurrentTax_Restore(Fin_AR_PaymentCurrentTax_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, Remark NVARCHAR(500) NULL, Amount Fin_Value NULL)"
            ' The drop above is what lets this CREATE TABLE succeed on a second restore in the
            ' same database.
            clsConnection.gf_ExecuteDataset(lstrDrop)
            'Import Temp
            If Not gf_BulkCopy("Trx_AR_PaymentCurrentTax_Restore", dtTrxARPaymentCurrentTax) Then
                gf_TrxARPaymentCurrentTax = False
                Exit Function
            End If

            'Create Common Temp Table CheckDeleted
            gf_CreateCommonTblStr("M_AR_BizSource", lstrDrop)
            clsConnection.gf_ExecuteDataset(lstrDrop)

            'Import Temp
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARPaymentCurrentTax = False
                Exit Function
            End If

            Dim paraCompID As New SqlParameter("@CompanyID", SqlDbType.Int)
            paraCompID.Value = gCompanyID

            ' Only a non-empty payment table triggers the procedure; an empty one still ends with
            ' True after cleanup.
            If dtTrxARPaymentCurrentTax.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lStrProcName, paraCompID) = 0 Then
                    lstrDrop = lStrsql
                    lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
                    gf_DropData(lDs)

                    gf_TrxARPaymentCurrentTax = False
                    Exit Function
                End If
            End If

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            ' Final drop of both staging tables before returning True.
            gf_DropData(lDs)

        Catch ex As Exception
            ' Logs the error and falls through to the same cleanup as the other functions,
            ' returning False.
            gclsError.gf_ErrorHandler(ex, False)

            lstrDrop = lStrsql
            lDs = clsConnection.gf_ExecuteDataset(lstrDrop)
            gf_DropData(lDs)

            gf_TrxARPaymentCurrentTax = False

        End Try


    End Function

End Class
