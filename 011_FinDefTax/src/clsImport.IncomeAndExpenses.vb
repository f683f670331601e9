' Restores six AR tax-adjustment transaction tables from an imported DataSet into the database by
' way of temporary _Restore staging tables. Each function runs the same steps in order. It clears
' any leftover staging tables found in sys.tables, creates its transaction staging table and bulk
' copies the DataTable into it. It then rebuilds the master staging tables from the dtMAR tables
' held in clsImport: business source, location and department, plus account code for five of the
' six. Finally it calls a RestoreInsert stored procedure for gCompanyID. The master staging names
' are shared by all six functions, so each call clears them before it starts and again before it
' returns.
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Data.SqlClient

Partial Public Class clsImport
    Inherits clsData

    'SHOULD MATCH RESTORE TABLES WITH BACKUP TABLES
#Region "Master Table"
#End Region

#Region "Transaction Table"
    ''' <summary>
    ''' Set by gf_TrxARPLBeforeTax from the caller's DataSet. Because it is a field, a DataSet with
    ''' no tables skips the assignment, and the table from an earlier call is the one bulk copied
    ''' again.
    ''' </summary>
    Private dtTrxARPLBeforeTax As DataTable
    ''' <summary>
    ''' Source rows for gf_TrxARNonDeductableExpensesPD. The staging table it is copied into has
    ''' fifteen columns, including offset account, offset amount, percentage and three BIT flag
    ''' columns.
    ''' </summary>
    Private dtTrxARNonDeductableExpensesPD As DataTable
    ''' <summary>
    ''' Source rows for gf_TrxARNonDeductableExpensesTD. They are staged as ten columns ending in
    ''' HistoricalAdjustment and ClosingBalance, the same shape used for the deferred income and
    ''' unrealized gain tables.
    ''' </summary>
    Private dtTrxARNonDeductableExpensesTD As DataTable
    ''' <summary>
    ''' Source rows for gf_TrxARDeferredIncomeTD, staged with the same ten-column layout as the TD
    ''' non-deductible expenses.
    ''' </summary>
    Private dtTrxARDeferredIncomeTD As DataTable
    ''' <summary>
    ''' Source rows for gf_TrxARDoubleDeductNonTaxPD, staged as nine columns with a single Amount
    ''' value.
    ''' </summary>
    Private dtTrxARDoubleDeductNonTaxPD As DataTable
    ''' <summary>
    ''' Source rows for gf_TrxARExpenditureUnrealizedGain, staged with the ten-column
    ''' HistoricalAdjustment and ClosingBalance layout.
    ''' </summary>
    Private dtTrxARExpenditureUnrealizedGain As DataTable
#End Region

    ''' <summary>
    ''' Stages the profit-before-tax rows and the business source, location and department masters,
    ''' then has the stored procedure insert them for the current company. It is the only function
    ''' here with no account code column and no M_AR_AccCode_Restore table.
    ''' </summary>
    Private Function gf_TrxARPLBeforeTax(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            ' Sets the return value to True up front, so reaching End Function means success.
            ' Every failure path below leaves with an explicit Return False.
            gf_TrxARPLBeforeTax = True
            ls_StoredProcAdd = "Finproc_Trx_AR_PLBeforeTax_RestoreInsert"

            ' Returns one row for each staging table that currently exists. The same query is
            ' reused for cleanup, both before the tables are created and on every exit that runs
            ' it.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_PLBeforeTax_Restore', 'M_AR_BizSource_Restore', 'M_AR_Location_Restore', " & _
                     "               'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                ' The table is looked up by name. If the DataSet has tables but none named
                ' Trx_AR_PLBeforeTax, IndexOf gives -1, the indexer throws, and the Catch block
                ' returns False.
                If .Tables.Count > 0 Then
                    dtTrxARPLBeforeTax = ldataset.Tables(.Tables.IndexOf("Trx_AR_PLBeforeTax"))
                End If
            End With

            ls_sql = ls_TempDrop
            ' On a first run none of the named tables exist, so the result holds an empty table.
            ' Otherwise the rows found are passed to gf_DropData, and the CREATE TABLE below needs
            ' the name free, because SQL Server rejects creating a table that already exists.
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            gf_DropData(lds_temp)

            ' Fin_Code_Int, Fin_Code_NvarChar and Fin_Value are not built-in SQL Server types, so
            ' they must already be defined in the target database or this statement fails. Every
            ' column allows NULL, so incomplete rows still load.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_PLBeforeTax_Restore(Fin_AR_PLBeforeTax_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_BizSource_Code Fin_Code_Int NULL, " & _
                                "Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, Amount Fin_Value NULL)"

            ' DDL is sent through gf_ExecuteDataset, and the returned DataSet is ignored.
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' A failed bulk copy returns False without running the cleanup query. Any staging
            ' tables already created stay until the drop step at the start of the next call that
            ' names them.
            If Not gf_BulkCopy("Trx_AR_PLBeforeTax_Restore", dtTrxARPLBeforeTax) Then
                Return False
            End If

            ' gf_CreateCommonTblStr overwrites ls_TempCreateTable, and the next line runs whatever
            ' it produced. The following bulk copy targets M_AR_BizSource_Restore, so that table
            ' must exist after this pair of calls.
            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If

            ' The stored procedure receives only the company ID. It reads every other value from
            ' the staging tables, which is why all of them must be loaded before this point.
            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' The procedure is skipped when the transaction table is empty. For example, a DataSet
            ' whose Trx_AR_PLBeforeTax has 0 rows still builds and loads the master staging
            ' tables, then drops them and returns True.
            If dtTrxARPLBeforeTax.Rows.Count > 0 Then
                ' A result of 0 from the procedure counts as failure. The staging tables are
                ' cleared before returning False, so a failed restore leaves none behind.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If
            ' The normal exit clears all four staging tables. The next function reuses the same
            ' master staging names.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' The exception is reported through gclsError, then the same cleanup as the failure
            ' path runs before returning False.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores the period non-deductible expense rows. It also stages the account code master,
    ''' which the fifteen-column transaction layout refers to through Fin_AR_AccCode and
    ''' Fin_AR_Offset_AccCode.
    ''' </summary>
    Private Function gf_TrxARNonDeductableExpensesPD(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            gf_TrxARNonDeductableExpensesPD = True
            ls_StoredProcAdd = "Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert"

            ' Lists five staging tables. M_AR_AccCode_Restore is included here but not in the
            ' profit-before-tax function.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_NonDeductableExpensesPD_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                            "              'M_AR_Location_Restore', 'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                If .Tables.Count > 0 Then
                    ' A missing Trx_AR_NonDeductableExpensesPD table in a non-empty DataSet makes
                    ' IndexOf return -1. The indexer then throws, and the Catch block handles it.
                    dtTrxARNonDeductableExpensesPD = ldataset.Tables(.Tables.IndexOf("Trx_AR_NonDeductableExpensesPD"))
                End If
            End With

            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            ' Any staging tables still present from an earlier failed run, this or another
            ' function's, are handed to gf_DropData before any CREATE TABLE runs.
            gf_DropData(lds_temp)

            ' UsePercentage, DeductAggregateIncome and PartialAllowable are plain BIT columns. The
            ' other value columns use the shared Fin_ types.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_NonDeductableExpensesPD_Restore(Fin_AR_NonDeductExpPD_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                                "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, " & _
                                "Amount Fin_Value NULL, Fin_AR_Offset_AccCode Fin_Code_Int NULL, OffSetAmt Fin_Value NULL, UsePercentage BIT NULL, NonDeductExpPercentageOffset Fin_Value NULL, " & _
                                "DeductAggregateIncome BIT NULL, PartialAllowable BIT NULL)"

            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' The transaction table is loaded first. If that fails, no master staging table is
            ' created.
            If Not gf_BulkCopy("Trx_AR_NonDeductableExpensesPD_Restore", dtTrxARNonDeductableExpensesPD) Then
                Return False
            End If

            ' The account code master is staged first among the masters. A failure at any master
            ' stops the sequence and leaves the later masters uncreated.
            gf_CreateCommonTblStr("M_AR_AccCode", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If

            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' Rows.Count is read from the field filled above. An empty table skips the procedure,
            ' and the function still reports True.
            If dtTrxARNonDeductableExpensesPD.Rows.Count > 0 Then
                ' The company ID parameter is rebuilt on each call, so a change to gCompanyID
                ' between calls takes effect.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If
            ' Cleanup on success drops all five staging tables listed in ls_TempDrop.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' Any exception, including one from a bulk copy or from the procedure call, ends here.
            ' The function returns False after the staging tables are cleared.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores the non-deductible expense totals that carry HistoricalAdjustment and
    ''' ClosingBalance values. The steps are the same as the period version, but the staging table
    ''' is narrower.
    ''' </summary>
    Private Function gf_TrxARNonDeductableExpensesTD(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            gf_TrxARNonDeductableExpensesTD = True
            ls_StoredProcAdd = "Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert"

            ' The staging table names match the ones created below. A name missing here would
            ' survive cleanup and make the next CREATE TABLE of that name fail.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_NonDeductableExpensesTD_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                            "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                If .Tables.Count > 0 Then
                    ' The source table name must be exactly Trx_AR_NonDeductableExpensesTD for the
                    ' lookup by name to find it.
                    dtTrxARNonDeductableExpensesTD = ldataset.Tables(.Tables.IndexOf("Trx_AR_NonDeductableExpensesTD"))
                End If
            End With

            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            gf_DropData(lds_temp)

            ' Ten columns: identifiers, fiscal year and month, four code columns, then
            ' HistoricalAdjustment and ClosingBalance in place of Amount.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_NonDeductableExpensesTD_Restore(Fin_AR_NonDeductExpTD_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                 "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                                 "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, " & _
                                 "HistoricalAdjustment Fin_Value NULL, ClosingBalance Fin_Value NULL)"

            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' On failure, False is returned with the staging tables left in place. The initial
            ' drop step of a later call removes them.
            If Not gf_BulkCopy("Trx_AR_NonDeductableExpensesTD_Restore", dtTrxARNonDeductableExpensesTD) Then
                Return False
            End If

            ' From here on, the master staging steps are the same as in the period function. The
            ' dtMAR tables come from elsewhere in clsImport and must be filled before this
            ' function runs.
            gf_CreateCommonTblStr("M_AR_AccCode", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If


            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' The procedure runs only when at least one TD row was imported. For example, 12 rows
            ' run it and 0 rows skip it.
            If dtTrxARNonDeductableExpensesTD.Rows.Count > 0 Then
                ' A zero result counts as failure, and the staging tables are dropped before
                ' returning False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If
            ' The success path clears the staging tables so the next restore function starts with
            ' the shared master names free.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' The staging tables are cleared even after an exception, then the function returns
            ' False.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores deferred income totals into Trx_AR_DeferredIncomeTD_Restore. It uses the same
    ''' ten-column layout and the same four master tables as the TD non-deductible expenses.
    ''' </summary>
    Private Function gf_TrxARDeferredIncomeTD(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            gf_TrxARDeferredIncomeTD = True
            ls_StoredProcAdd = "Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert"

            ' The five staging names dropped before, during and after this restore.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_DeferredIncomeTD_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                           "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                If .Tables.Count > 0 Then
                    ' The function only assigns the field when the DataSet contains at least one
                    ' table.
                    dtTrxARDeferredIncomeTD = ldataset.Tables(.Tables.IndexOf("Trx_AR_DeferredIncomeTD"))
                End If
            End With

            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            ' Leftover staging tables are removed before creation, because CREATE TABLE below has
            ' no existence check of its own.
            gf_DropData(lds_temp)

            ' The key column is Fin_AR_DeferIncomeTD_Code. All other columns match the TD expense
            ' staging table.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_DeferredIncomeTD_Restore(Fin_AR_DeferIncomeTD_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                 "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                                 "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, " & _
                                 "HistoricalAdjustment Fin_Value NULL, ClosingBalance Fin_Value NULL)"

            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' Bulk copy into the newly created staging table. A failure stops here and returns
            ' False.
            If Not gf_BulkCopy("Trx_AR_DeferredIncomeTD_Restore", dtTrxARDeferredIncomeTD) Then
                Return False
            End If

            ' Account code master staging. Its create statement comes from gf_CreateCommonTblStr
            ' rather than a literal here.
            gf_CreateCommonTblStr("M_AR_AccCode", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If

            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' The stored procedure is called only when deferred income rows exist. The master
            ' staging tables alone never trigger it.
            If dtTrxARDeferredIncomeTD.Rows.Count > 0 Then
                ' A return of 0 is handled as a failed insert.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If

            ' Final cleanup before the implicit True return.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' Reports the error, then drops the staging tables before returning False.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores the double-deduction rows, whose nine-column staging table carries a single Amount.
    ''' Account code, business source, location and department masters are staged alongside it.
    ''' </summary>
    Private Function gf_TrxARDoubleDeductNonTaxPD(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            gf_TrxARDoubleDeductNonTaxPD = True
            ls_StoredProcAdd = "Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert"

            ' The staging tables that this function creates and must clear.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_DoubleDeductNonTaxPD_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                           "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                If .Tables.Count > 0 Then
                    ' Takes the Trx_AR_DoubleDeductNonTaxPD table from the imported DataSet.
                    dtTrxARDoubleDeductNonTaxPD = ldataset.Tables(.Tables.IndexOf("Trx_AR_DoubleDeductNonTaxPD"))
                End If
            End With

            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            ' Any staging tables left by an earlier failure are removed here before this function
            ' recreates them.
            gf_DropData(lds_temp)

            ' The layout matches the TD tables up to the department code, then ends with Amount in
            ' place of the adjustment and balance columns.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_DoubleDeductNonTaxPD_Restore(Fin_AR_DoubleDeductNonTaxPD_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                 "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                                 "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, " & _
                                 "Amount Fin_Value NULL)"

            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' The transaction rows are copied before any master table is rebuilt.
            If Not gf_BulkCopy("Trx_AR_DoubleDeductNonTaxPD_Restore", dtTrxARDoubleDeductNonTaxPD) Then
                Return False
            End If

            ' Master staging begins. Each create is immediately followed by its bulk copy, so a
            ' failure leaves only the tables created up to that point.
            gf_CreateCommonTblStr("M_AR_AccCode", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If

            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' Zero imported rows skip the procedure. The function still returns True once cleanup
            ' has run.
            If dtTrxARDoubleDeductNonTaxPD.Rows.Count > 0 Then
                ' The RestoreInsert procedure receives only @CompanyID, and a result of 0 is
                ' treated as failure.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If

            ' Success cleanup runs before falling through to the True return value set at the top.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' The exception is logged, the staging tables are cleared, and False is returned.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores the unrealized gain rows using the ten-column adjustment and closing balance
    ''' layout. The create, copy, procedure and cleanup order is the same as the other TD-style
    ''' functions.
    ''' </summary>
    Private Function gf_TrxARExpenditureUnrealizedGain(ByRef ldataset As DataSet) As Boolean
        Dim ls_sql As String
        Dim lcmd_temp As SqlParameter
        Dim ls_StoredProcAdd As String
        Dim ls_TempDrop As String
        Dim lds_temp As New DataSet
        Dim ls_TempCreateTable As String

        Try
            gf_TrxARExpenditureUnrealizedGain = True
            ls_StoredProcAdd = "Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert"

            ' Staging names cleared before creation and on every exit that runs this query.
            ls_TempDrop = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_ExpenditureUnrealizedGain_Restore', 'M_AR_AccCode_Restore', 'M_AR_BizSource_Restore', " & _
                           "               'M_AR_Location_Restore', 'M_AR_Department_Restore')"

            'Get from dataset
            With ldataset
                If .Tables.Count > 0 Then
                    ' The source table must be named Trx_AR_ExpenditureUnrealizedGain in the
                    ' imported DataSet.
                    dtTrxARExpenditureUnrealizedGain = ldataset.Tables(.Tables.IndexOf("Trx_AR_ExpenditureUnrealizedGain"))
                End If
            End With

            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)

            ' Clears staging tables left from any earlier run before recreating them.
            gf_DropData(lds_temp)

            ' The key column is Fin_AR_ExpenditureUnrealGain_Code. The remaining columns match the
            ' deferred income staging table.
            ls_TempCreateTable = "CREATE TABLE Trx_AR_ExpenditureUnrealizedGain_Restore(Fin_AR_ExpenditureUnrealGain_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, " & _
                                 "FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_AccCode Fin_Code_Int NULL, " & _
                                 "Fin_AR_BizSource_Code Fin_Code_Int NULL, Fin_AR_Location_Code Fin_Code_Int NULL, Fin_AR_Department_Code Fin_Code_Int NULL, " & _
                                 "HistoricalAdjustment Fin_Value NULL, ClosingBalance Fin_Value NULL)"

            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)

            ' A failed copy returns False at once, before any master staging table is created.
            If Not gf_BulkCopy("Trx_AR_ExpenditureUnrealizedGain_Restore", dtTrxARExpenditureUnrealizedGain) Then
                Return False
            End If

            ' The master tables follow in the same order as every other function here: account
            ' code, business source, location, department.
            gf_CreateCommonTblStr("M_AR_AccCode", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_AccCode_Restore", dtMARAccCode) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_BizSource", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Location", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Location_Restore", dtMARLocation) Then
                Return False
            End If

            gf_CreateCommonTblStr("M_AR_Department", ls_TempCreateTable)
            clsConnection.gf_ExecuteDataset(ls_TempCreateTable)
            If Not gf_BulkCopy("M_AR_Department_Restore", dtMARDepartment) Then
                Return False
            End If

            lcmd_temp = New SqlParameter("@CompanyID", SqlDbType.Int)
            lcmd_temp.Value = gCompanyID

            ' Only a non-empty transaction table triggers the insert procedure.
            If dtTrxARExpenditureUnrealizedGain.Rows.Count > 0 Then
                ' A zero result triggers cleanup and a False return.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ls_StoredProcAdd, New SqlParameter() {lcmd_temp}) = 0 Then
                    ls_sql = ls_TempDrop
                    lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
                    gf_DropData(lds_temp)
                    Return False
                End If
            End If

            ' Drops the five staging tables after a successful or skipped insert.
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)

        Catch ex As Exception
            ' After an exception, the staging tables are cleared so the next restore function can
            ' recreate the shared master names.
            gclsError.gf_ErrorHandler(ex, False)
            ls_sql = ls_TempDrop
            lds_temp = clsConnection.gf_ExecuteDataset(ls_sql)
            gf_DropData(lds_temp)
            Return False
        End Try
    End Function

End Class
