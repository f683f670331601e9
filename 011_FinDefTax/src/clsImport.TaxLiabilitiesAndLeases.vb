' Stages imported tax liabilities, equity components, FL entries and payments, pioneer loss,
' exempted pioneer income, capital allowance transfers and capital allowance rates for one
' company. Each function takes its tables by name from a DataSet and clears any leftover *_Restore
' tables that sys.tables lists. It then creates fresh restore tables and bulk-copies the imported
' rows and a shared master table (business sources, asset items or CA items) into them. Next it
' runs the matching RestoreInsert stored procedure with @CompanyID. Restore tables are dropped
' again after a normal finish, after a zero procedure result and on an exception, and each
' function reports success as a Boolean.
Imports Microsoft.Office.Interop

Partial Public Class clsImport
    Inherits clsData

#Region "Declarations"
    ''' <summary>
    ''' Each field holds the DataTable that one import function below takes from the caller's
    ''' DataSet. They are class-level, so they keep their last reference between calls, which
    ''' matters when a later call receives a data set with no tables.
    ''' </summary>
    Dim dtTrxARCurrentTaxLiabilitiesAssetOpen As DataTable
    Dim dtTrxAREquityComponentsMain As DataTable
    Dim dtTrxAREquityComponentsDetails As DataTable
    Dim dtTrxARFLEntryMain As DataTable
    Dim dtTrxARFLEntryDetail As DataTable
    Dim dtTrxARFLPaymentEntryMain As DataTable
    Dim dtTrxARFLPaymentEntryDetail As DataTable
    Dim dtTrxARPioneerLoss As DataTable
    Dim dtTrxARExemptedPioneerIncome As DataTable
    Dim dtTrxARTransferCA As DataTable
    Dim dtTrxARRateOfCapitalAllowance As DataTable
#End Region

#Region "Import Data Functions"
    ''' <summary>
    ''' Returns True when the imported current-tax liabilities rows and the business-source master
    ''' rows reach the restore tables and, if there are imported rows, the stored procedure returns
    ''' non-zero. It returns False on a failed bulk copy, a zero procedure result or an exception.
    ''' </summary>
    Private Function gf_TrxARCurrentTaxLiabilitiesAssetOpen(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        ' Lists whichever of the two restore tables exist now. The same query is reused before
        ' creation, after the procedure and in the Catch, so its name list must cover every
        ' restore table this method creates.
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_CurrentTax_LiabilitiesAsset_Open_Restore', 'M_AR_BizSource_Restore')"
        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            ' The result starts as True, so any path that ends without an explicit False counts as
            ' success, including the path with zero imported rows.
            gf_TrxARCurrentTaxLiabilitiesAssetOpen = True
            lsp = "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert"

            With ldataset
                ' With no tables in the data set, the field keeps the reference from any earlier
                ' call. With tables but none named Trx_AR_CurrentTax_LiabilitiesAsset_Open,
                ' IndexOf gives -1 and the indexer throws, so the Catch returns False after
                ' cleanup.
                If .Tables.Count > 0 Then
                    dtTrxARCurrentTaxLiabilitiesAssetOpen = .Tables(.Tables.IndexOf("Trx_AR_CurrentTax_LiabilitiesAsset_Open"))
                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ' Clearing leftovers comes first because SQL Server rejects CREATE TABLE when a table
            ' of that name already exists, for example one left by an earlier run that stopped
            ' before its cleanup.
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            ' The columns use the database alias types Fin_Code_Int, Fin_Code_NvarChar and
            ' Fin_Value, so this statement succeeds only where those types are defined.
            lsql = "CREATE TABLE Trx_AR_CurrentTax_LiabilitiesAsset_Open_Restore(Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_BizSource_Code Fin_Code_Int NULL, Amount Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            ' A failed copy returns False at once, skipping both the master-table step and the
            ' procedure.
            If Not gf_BulkCopy("Trx_AR_CurrentTax_LiabilitiesAsset_Open_Restore", dtTrxARCurrentTaxLiabilitiesAssetOpen) Then
                gf_TrxARCurrentTaxLiabilitiesAssetOpen = False
                Exit Function
            End If

            ' lsql is executed right after this call, so gf_CreateCommonTblStr is relied on to put
            ' the CREATE statement for M_AR_BizSource_Restore into it. That name matches the one
            ' in lCheckQuery, which is how the cleanup finds it.
            Call gf_CreateCommonTblStr("M_AR_BizSource", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            ' dtMARBizSource is not assigned in this method, so it must already hold the
            ' business-source rows when this runs. The pioneer loss, exempted pioneer income and
            ' transfer CA imports stage the same table.
            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARCurrentTaxLiabilitiesAssetOpen = False
                Exit Function
            End If

            ' The procedure receives only the company ID from gCompanyID. The imported rows are
            ' not passed to it; they reach it only through the restore tables filled above.
            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            ' With zero imported rows the procedure is skipped and the method still returns True,
            ' so an empty source table causes nothing beyond staging and cleanup.
            If dtTrxARCurrentTaxLiabilitiesAssetOpen.Rows.Count > 0 Then
                ' A result of 0 from gf_ExecuteStoredProcedure is treated as failure, and the
                ' restore tables are dropped before False is returned.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARCurrentTaxLiabilitiesAssetOpen = False
                    Exit Function
                End If
            End If

            ' After a normal finish the staging tables are removed, so the next import starts with
            ' none of them present.
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            ' Any exception in the steps above ends here, including a source table missing from
            ' the data set or a failed CREATE. Cleanup runs again before False is returned.
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARCurrentTaxLiabilitiesAssetOpen = False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same staging order as the liabilities import, but with a main and details pair
    ''' of restore tables plus the asset-item master.
    ''' </summary>
    Private Function gf_TrxAREquityComponents(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        ' Three names are listed because three restore tables are created below.
        ' M_AR_AssetItem_Restore is also built by the FL entry and FL payment imports, so each of
        ' them drops any copy left by another before recreating it.
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_EquityComponents_Main_Restore', 'Trx_AR_EquityComponents_Details_Restore', 'M_AR_AssetItem_Restore')"

        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxAREquityComponents = True
            lsp = "Finproc_Trx_AR_EquityComponents_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    ' Both tables are looked up by name, so a data set lacking either one throws
                    ' at the indexer and ends in the Catch.
                    dtTrxAREquityComponentsMain = .Tables(.Tables.IndexOf("Trx_AR_EquityComponents_Main"))
                    dtTrxAREquityComponentsDetails = .Tables(.Tables.IndexOf("Trx_AR_EquityComponents_Details"))

                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            ' Main rows carry the tax rates and the income component per item and period. Detail
            ' rows link back to them only through Fin_AR_EquityComponents_Code, which both restore
            ' tables share.
            lsql = "CREATE TABLE Trx_AR_EquityComponents_Main_Restore(Fin_AR_EquityComponents_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_Item_Code Fin_Code_Int NULL, PreviousYearTaxRate Fin_Value NULL, " & _
                   "CurrentYearTaxRate Fin_Value NULL, LessIncomeComponent Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_EquityComponents_Main_Restore", dtTrxAREquityComponentsMain) Then
                gf_TrxAREquityComponents = False
                Exit Function
            End If

            ' The details table is created only after the main copy succeeds, so a failed main
            ' copy returns before this table exists.
            lsql = "CREATE TABLE Trx_AR_EquityComponents_Details_Restore(Fin_AR_EquityComponents_Code Fin_Code_Int NULL, " & _
                        "CodeType Fin_Code_NvarChar NULL, CarryAmount Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_EquityComponents_Details_Restore", dtTrxAREquityComponentsDetails) Then
                gf_TrxAREquityComponents = False
                Exit Function
            End If

            ' dtMARAssetItem must be loaded before this method runs, because it is not assigned
            ' here.
            Call gf_CreateCommonTblStr("M_AR_AssetItem", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) Then
                gf_TrxAREquityComponents = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            ' Only the main table's row count decides whether the procedure runs. An empty main
            ' table with detail rows present skips it and still returns True.
            If dtTrxAREquityComponentsMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxAREquityComponents = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxAREquityComponents = False
        End Try
    End Function

    ''' <summary>
    ''' Stages FL entry main rows, their detail rows and the asset-item master, then calls
    ''' Finproc_Trx_AR_FLEntry_RestoreInsert for the current company.
    ''' </summary>
    Private Function gf_TrxARFLEntry(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_FLEntry_Main_Restore', 'Trx_AR_FLEntry_Detail_Restore', 'M_AR_AssetItem_Restore')"

        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxARFLEntry = True
            lsp = "Finproc_Trx_AR_FLEntry_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARFLEntryMain = .Tables(.Tables.IndexOf("Trx_AR_FLEntry_Main"))
                    dtTrxARFLEntryDetail = .Tables(.Tables.IndexOf("Trx_AR_FLEntry_Detail"))

                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            ' The main restore table keys each entry by Fin_AR_FLEntry_Code. The detail table
            ' created next repeats that code next to DataType and CodeType, with historical
            ' adjustment and addition amounts.
            lsql = "CREATE TABLE Trx_AR_FLEntry_Main_Restore(Fin_AR_FLEntry_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_Item_Code Fin_Code_Int NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_FLEntry_Main_Restore", dtTrxARFLEntryMain) Then
                gf_TrxARFLEntry = False
                Exit Function
            End If

            lsql = "CREATE TABLE Trx_AR_FLEntry_Detail_Restore(Fin_AR_FLEntry_Code Fin_Code_Int NULL, " & _
                        "DataType Fin_Code_NvarChar NULL, CodeType Fin_Code_NvarChar NULL, " & _
                        "HistoricalAdjustment Fin_Value NULL, Addition Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)


            If Not gf_BulkCopy("Trx_AR_FLEntry_Detail_Restore", dtTrxARFLEntryDetail) Then
                gf_TrxARFLEntry = False
                Exit Function
            End If

            ' Each import drops the previous M_AR_AssetItem_Restore before creating its own, so
            ' this method and the equity-components import can run one after the other.
            Call gf_CreateCommonTblStr("M_AR_AssetItem", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) Then
                gf_TrxARFLEntry = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            ' As with equity components, detail rows alone do not trigger the procedure.
            If dtTrxARFLEntryMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARFLEntry = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARFLEntry = False
        End Try
    End Function

    ''' <summary>
    ''' Stages FL payment entries: main rows with the type of payment, detail rows with Principle
    ''' and Interest per DataType, and the asset-item master. It then calls
    ''' Finproc_Trx_AR_FLPayment_Entry_RestoreInsert.
    ''' </summary>
    Private Function gf_TrxARFLPayment(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        ' The restore table names have an underscore before Entry, while the key column is
        ' Fin_AR_FLPaymentEntry_Code. The names in this list must keep matching the CREATE
        ' statements below exactly, or cleanup misses a table.
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_FLPayment_Entry_Main_Restore', 'Trx_AR_FLPayment_Entry_Detail_Restore', 'M_AR_AssetItem_Restore')"

        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxARFLPayment = True
            lsp = "Finproc_Trx_AR_FLPayment_Entry_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARFLPaymentEntryMain = .Tables(.Tables.IndexOf("Trx_AR_FLPayment_Entry_Main"))
                    dtTrxARFLPaymentEntryDetail = .Tables(.Tables.IndexOf("Trx_AR_FLPayment_Entry_Detail"))

                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            lsql = "CREATE TABLE Trx_AR_FLPayment_Entry_Main_Restore(Fin_AR_FLPaymentEntry_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_Item_Code Fin_Code_Int NULL, TypeofPayment Fin_Code_NvarChar NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_FLPayment_Entry_Main_Restore", dtTrxARFLPaymentEntryMain) Then
                gf_TrxARFLPayment = False
                Exit Function
            End If

            lsql = "CREATE TABLE Trx_AR_FLPayment_Entry_Detail_Restore(Fin_AR_FLPaymentEntry_Code Fin_Code_Int NULL, " & _
                        "DataType Fin_Code_NvarChar NULL, Principle Fin_Value NULL, Interest Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_FLPayment_Entry_Detail_Restore", dtTrxARFLPaymentEntryDetail) Then
                gf_TrxARFLPayment = False
                Exit Function
            End If

            Call gf_CreateCommonTblStr("M_AR_AssetItem", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) Then
                gf_TrxARFLPayment = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            If dtTrxARFLPaymentEntryMain.Rows.Count > 0 Then
                ' A non-zero result falls through to the normal cleanup and a True result.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARFLPayment = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARFLPayment = False
        End Try
    End Function

    ''' <summary>
    ''' Stages pioneer-loss rows, which hold historical adjustment and forfeited amounts per
    ''' business source, together with the business-source master. It then calls
    ''' Finproc_Trx_AR_PioneerLoss_RestoreInsert.
    ''' </summary>
    Private Function gf_TrxARPioneerLoss(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_PioneerLoss_Restore', 'M_AR_BizSource_Restore')"
        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxARPioneerLoss = True
            lsp = "Finproc_Trx_AR_PioneerLoss_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARPioneerLoss = .Tables(.Tables.IndexOf("Trx_AR_PioneerLoss"))
                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            lsql = "CREATE TABLE Trx_AR_PioneerLoss_Restore(Fin_AR_PioneerLoss_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_BizSource_Code Fin_Code_Int NULL, HistoricalAdjustment Fin_Value NULL, Forfeited Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_PioneerLoss_Restore", dtTrxARPioneerLoss) Then
                gf_TrxARPioneerLoss = False
                Exit Function
            End If

            ' M_AR_BizSource_Restore is rebuilt here even if another import created it earlier,
            ' since the cleanup above removed any existing copy.
            Call gf_CreateCommonTblStr("M_AR_BizSource", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARPioneerLoss = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            If dtTrxARPioneerLoss.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARPioneerLoss = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARPioneerLoss = False
        End Try
    End Function

    ''' <summary>
    ''' Stages exempted pioneer income rows and the business-source master, then runs the matching
    ''' RestoreInsert procedure. Each row holds a pioneer status percentage, the utilisation of
    ''' pioneer business loss, adjusted non-pioneer income and a manual statutory figure per
    ''' business source.
    ''' </summary>
    Private Function gf_TrxARExemptedPioneerIncome(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_ExemptedPioneerIncome_Restore', 'M_AR_BizSource_Restore')"
        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxARExemptedPioneerIncome = True
            lsp = "Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARExemptedPioneerIncome = .Tables(.Tables.IndexOf("Trx_AR_ExemptedPioneerIncome"))
                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            lsql = "CREATE TABLE Trx_AR_ExemptedPioneerIncome_Restore(Fin_AR_ExemptedPioneerIncome_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_BizSource_Code Fin_Code_Int NULL, PioneerStatusPercentage Fin_Value NULL, " & _
                   "UtilisationPioneerBusinessLoss Fin_Value NULL, AdjIncomeNonPioneerBusiness Fin_Value NULL, " & _
                   "ManualStatutoryPioneerIncome Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_ExemptedPioneerIncome_Restore", dtTrxARExemptedPioneerIncome) Then
                gf_TrxARExemptedPioneerIncome = False
                Exit Function
            End If

            Call gf_CreateCommonTblStr("M_AR_BizSource", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARExemptedPioneerIncome = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            ' Only a non-empty Trx_AR_ExemptedPioneerIncome table leads to the procedure call. An
            ' empty one returns True after cleanup.
            If dtTrxARExemptedPioneerIncome.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARExemptedPioneerIncome = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARExemptedPioneerIncome = False
        End Try
    End Function

    ''' <summary>
    ''' Stages capital allowance transfers between business sources and the business-source master,
    ''' then calls Finproc_Trx_AR_TransferCA_RestoreInsert.
    ''' </summary>
    Private Function gf_TrxARTransferCA(ByRef ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_TransferCA_Restore', 'M_AR_BizSource_Restore')"
        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            gf_TrxARTransferCA = True
            lsp = "Finproc_Trx_AR_TransferCA_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARTransferCA = .Tables(.Tables.IndexOf("Trx_AR_TransferCA"))
                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            ' Each row names a source and a destination business source. Remarks uses plain
            ' nvarchar(500) instead of an alias type, so the restore table holds at most 500
            ' characters of remarks per row.
            lsql = "CREATE TABLE Trx_AR_TransferCA_Restore(Fin_AR_TransferCA_Code Fin_Code_Int NULL, " & _
                   "CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, " & _
                   "Fin_AR_From_BizSource_Code Fin_Code_Int NULL, Fin_AR_To_BizSource_Code Fin_Code_Int NULL, " & _
                   "Amount Fin_Value NULL, Remarks nvarchar(500) NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_TransferCA_Restore", dtTrxARTransferCA) Then
                gf_TrxARTransferCA = False
                Exit Function
            End If

            Call gf_CreateCommonTblStr("M_AR_BizSource", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("M_AR_BizSource_Restore", dtMARBizSource) Then
                gf_TrxARTransferCA = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            If dtTrxARTransferCA.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    gf_TrxARTransferCA = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            gf_TrxARTransferCA = False
        End Try
    End Function

    ''' <summary>
    ''' Stages capital allowance rates per CA item together with the CA-item master. ldataset is
    ''' taken ByVal, unlike the other imports, which makes no difference here because the method
    ''' never reassigns it.
    ''' </summary>
    Private Function pf_TrxARRateOfCapitalAllowance(ByVal ldataset As DataSet) As Boolean
        Dim ldatasetCheck As New DataSet
        Dim lCheckQuery As String = "SELECT * FROM sys.tables WITH (NOLOCK) " & _
                                    "WHERE Name IN ('Trx_AR_RateOfCapitalAllowance_Restore', 'M_AR_CAItem_Restore')"
        Dim lsql As String
        Dim lsqlparam1 As SqlClient.SqlParameter
        Dim lsp As String

        Try
            pf_TrxARRateOfCapitalAllowance = True
            lsp = "Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert"

            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARRateOfCapitalAllowance = .Tables(.Tables.IndexOf("Trx_AR_RateOfCapitalAllowance"))
                End If
            End With

            'drop if restore table exists
            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            ' Unlike the other restore tables in this file, this one has no FiscalMonth column.
            ' Its first column is the CA item code itself rather than a code of its own.
            lsql = "CREATE TABLE Trx_AR_RateOfCapitalAllowance_Restore(Fin_AR_CAItem_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, " & _
                             "InitialAllowanceRate Fin_Value NULL, AnnualAllowanceRate Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(lsql)

            If Not gf_BulkCopy("Trx_AR_RateOfCapitalAllowance_Restore", dtTrxARRateOfCapitalAllowance) Then
                pf_TrxARRateOfCapitalAllowance = False
                Exit Function
            End If

            Call gf_CreateCommonTblStr("M_AR_CAItem", lsql)
            clsConnection.gf_ExecuteDataset(lsql)

            ' dtMARCAItem must already hold the CA-item master rows when this runs, because it is
            ' not assigned here.
            If Not gf_BulkCopy("M_AR_CAItem_Restore", dtMARCAItem) Then
                pf_TrxARRateOfCapitalAllowance = False
                Exit Function
            End If

            lsqlparam1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            lsqlparam1.Value = gCompanyID

            If dtTrxARRateOfCapitalAllowance.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, lsp, lsqlparam1) = 0 Then
                    lsql = lCheckQuery
                    ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
                    gf_DropData(ldatasetCheck)

                    pf_TrxARRateOfCapitalAllowance = False
                    Exit Function
                End If
            End If

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

        Catch ex As Exception
            ' The error is handled as in the other imports, and the restore tables are dropped
            ' before False is returned.
            gclsError.gf_ErrorHandler(ex, False)

            lsql = lCheckQuery
            ldatasetCheck = clsConnection.gf_ExecuteDataset(lsql)
            gf_DropData(ldatasetCheck)

            pf_TrxARRateOfCapitalAllowance = False
        End Try
    End Function

#End Region

End Class
