' Moves AR transaction data from a supplied DataSet into the database through temporary *_Restore
' tables. The five gf_TrxAR* functions share one order of steps: drop any restore tables that
' sys.tables shows already exist, create the main, detail and master-item restore tables,
' bulk-copy the DataTables into them, then run a RestoreInsert stored procedure for gCompanyID
' when the main table has rows. The restore tables are dropped after the procedure step and in
' each exception handler. The account-code import instead calls an insert procedure once per row
' and records each returned key in an added column, which pf_ARAccCode searches to turn offset
' codes into new keys.
Option Explicit On

Imports System.Data.SqlClient
Imports FMExtension
Imports FMASExtension
Imports FMergerAPI

Partial Public Class clsImport
    Inherits clsData

#Region "Declare"
    ''' <summary>
    ''' Each main/detail pair is assigned by its import function from the incoming DataSet, and it
    ''' keeps referring to that DataSet's tables after the function returns.
    ''' </summary>
    Private dtTrxAREntryMain As DataTable                                       'Trx_AR_Entry_Main
    Private dtTrxAREntryDetail As DataTable                                     'Trx_AR_Entry_Detail
    Private dtTrxARCAEntryMain As DataTable                                     'Trx_AR_CAEntry_Main
    Private dtTrxARCAEntryDetail As DataTable                                   'Trx_AR_CAEntry_Detail
    Private dtTrxARTransferMain As DataTable                                    'Trx_AR_Transfer_Main
    Private dtTrxARTransferDetail As DataTable                                  'Trx_AR_Transfer_Detail
    Private dtTrxARDisposalMain As DataTable                                    'Trx_AR_Disposal_Main
    Private dtTrxARDisposalDetail As DataTable                                  'Trx_AR_Disposal_Detail
    Private dtTrxARHPEntryMain As DataTable                                     'Trx_AR_HPEntry_Main
    Private dtTrxARHPEntryDetail As DataTable                                   'Trx_AR_HPEntry_Detail
    ''' <summary>
    ''' Shared by pf_MARAccCode, which assigns it and adds the Fin_AR_New_AccCode column, and
    ''' pf_ARAccCode, which searches it. pf_ARAccCode therefore only finds keys once pf_MARAccCode
    ''' has assigned the table and inserted earlier rows.
    ''' </summary>
    Private dtMARAccCode As DataTable

#End Region

#Region "Insert AR Asset"

#Region "gf_TrxAREntry"
    ''' <summary>
    ''' Returns True when the restore tables were built and loaded and either the main table is
    ''' empty or the procedure returned nonzero. The result starts as True, and each failing step
    ''' sets it to False before leaving.
    ''' </summary>
    Private Function gf_TrxAREntry(ByRef ldataset As DataSet) As Boolean
        Dim dsrestore As New DataSet
        ' Lists whichever of the three restore tables currently exist. Every drop in this function
        ' uses this same query, so a table added to the staging steps must also be named here or
        ' it will outlive the run.
        Dim sSQLRestore As String = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_Entry_Main_Restore', 'Trx_AR_Entry_Detail_Restore', 'M_AR_AssetItem_Restore')"
        Dim sSQL As String
        Dim processParameter As SqlParameter
        Dim StoredProcedureName As String
        Try
            gf_TrxAREntry = True
            StoredProcedureName = "Finproc_Trx_AR_Entry_RestoreInsert"

            '===== Set Table =====
            With ldataset
                ' With no tables in the DataSet, the fields keep whatever an earlier call left in
                ' them. IndexOf returns -1 for a missing name, and indexing with -1 throws, which
                ' lands in the Catch and returns False.
                If .Tables.Count > 0 Then
                    dtTrxAREntryMain = .Tables(.Tables.IndexOf("Trx_AR_Entry_Main"))
                    dtTrxAREntryDetail = .Tables(.Tables.IndexOf("Trx_AR_Entry_Detail"))
                End If
            End With

            ' Leftovers are dropped first because CREATE TABLE fails when the name already exists,
            ' and the bulk-copy failure exits below return without dropping anything.
            sSQL = sSQLRestore
            dsrestore = clsConnection.gf_ExecuteDataset(sSQL)
            Call gf_DropData(dsrestore)

            '===== Step 1 : Import Restore Data =====
            sSQL = "CREATE TABLE Trx_AR_Entry_Main_Restore(Fin_AR_Entry_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_Item_Code Fin_Code_Int NULL)"
            ' The column types are user-defined types that must exist in the target database. The
            ' table is created even when dtTrxAREntryMain has no rows.
            clsConnection.gf_ExecuteDataset(sSQL)
            ' A False here leaves the restore tables created so far in place; only the initial
            ' drop of the next run clears them.
            If gf_BulkCopy("Trx_AR_Entry_Main_Restore", dtTrxAREntryMain) = False Then
                gf_TrxAREntry = False : Exit Function
            End If

            sSQL = "CREATE TABLE Trx_AR_Entry_Detail_Restore(Fin_AR_Entry_Code Fin_Code_Int NULL, DataType Fin_Code_NvarChar NULL, CodeType Fin_Code_NvarChar NULL, HistoricalAdjustment Fin_Value NULL, Addition Fin_Value NULL, AdjImpairment Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_Entry_Detail_Restore", dtTrxAREntryDetail) = False Then
                gf_TrxAREntry = False
                Exit Function
            End If

            ' dtMARAssetItem is read here but never assigned in this function, so it has to be
            ' loaded before this import runs.
            gf_CreateCommonTblStr("M_AR_AssetItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) = False Then
                gf_TrxAREntry = False
                Exit Function
            End If

            '===== Step 2 : Insert to Main Table =====
            processParameter = New SqlParameter("@CompanyID", SqlDbType.Int) : processParameter.Value = gCompanyID
            ' With no main rows the procedure is skipped, and the function still returns True
            ' after creating, filling and dropping the staging tables.
            If dtTrxAREntryMain.Rows.Count > 0 Then
                ' A return of 0 from gf_ExecuteStoredProcedure counts as failure, and the restore
                ' tables are dropped before returning False.
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, StoredProcedureName, processParameter) = 0 Then
                    sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
                    gf_TrxAREntry = False
                    Exit Function
                End If
            End If


            ' Normal-path cleanup, so the staging tables do not remain between imports.
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
        Catch ex As Exception
            ' After the error is reported, cleanup runs. If the cleanup query itself throws inside
            ' the Catch, that exception propagates out of the function.
            gclsError.gf_ErrorHandler(ex, False)
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
            gf_TrxAREntry = False
        End Try
    End Function
#End Region

#End Region

#Region "Insert AR CA"

#Region "gf_TrxARCAEntry"
    ''' <summary>
    ''' Follows the same step order as gf_TrxAREntry for the CA entry tables. It stages only
    ''' M_AR_CAItem, loaded from dtMARCAItem, which must be filled beforehand, and it calls
    ''' Finproc_Trx_AR_CAEntry_RestoreInsert.
    ''' </summary>
    Private Function gf_TrxARCAEntry(ByRef ldataset As DataSet) As Boolean
        Dim dsrestore As New DataSet
        Dim sSQLRestore As String = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_CAEntry_Main_Restore', 'Trx_AR_CAEntry_Detail_Restore', 'M_AR_CAItem_Restore')"
        Dim sSQL As String
        Dim processParameter As SqlParameter
        Dim StoredProcedureName As String
        Try
            gf_TrxARCAEntry = True
            StoredProcedureName = "Finproc_Trx_AR_CAEntry_RestoreInsert"

            '===== Set Table =====
            With ldataset
                If .Tables.Count > 0 Then
                    ' A missing table name makes the index -1 and throws into the Catch, just as
                    ' in the asset entry import.
                    dtTrxARCAEntryMain = .Tables(.Tables.IndexOf("Trx_AR_CAEntry_Main"))
                    dtTrxARCAEntryDetail = .Tables(.Tables.IndexOf("Trx_AR_CAEntry_Detail"))
                End If
            End With

            sSQL = sSQLRestore
            dsrestore = clsConnection.gf_ExecuteDataset(sSQL)
            Call gf_DropData(dsrestore)

            '===== Step 1 : Import Restore Data =====
            sSQL = "CREATE TABLE Trx_AR_CAEntry_Main_Restore(Fin_AR_CAEntry_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_CAItem_Code Fin_Code_Int NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_CAEntry_Main_Restore", dtTrxARCAEntryMain) = False Then
                gf_TrxARCAEntry = False : Exit Function
            End If

            ' This detail layout drops CodeType and adds YearEndAmt compared with the asset entry
            ' detail, so the incoming detail table has its own column set.
            sSQL = "CREATE TABLE Trx_AR_CAEntry_Detail_Restore(Fin_AR_CAEntry_Code Fin_Code_Int NULL, DataType Fin_Code_NvarChar NULL, HistoricalAdjustment Fin_Value NULL, Addition Fin_Value NULL, AdjImpairment Fin_Value NULL, YearEndAmt Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_CAEntry_Detail_Restore", dtTrxARCAEntryDetail) = False Then
                gf_TrxARCAEntry = False : Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_CAItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_CAItem_Restore", dtMARCAItem) = False Then
                gf_TrxARCAEntry = False : Exit Function
            End If

            '===== Step 2 : Insert to Main Table =====
            processParameter = New SqlParameter("@CompanyID", SqlDbType.Int) : processParameter.Value = gCompanyID
            ' An empty main table skips the procedure but still returns True.
            If dtTrxARCAEntryMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, StoredProcedureName, processParameter) = 0 Then
                    sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
                    gf_TrxARCAEntry = False : Exit Function
                End If
            End If


            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
            gf_TrxARCAEntry = False
        End Try
    End Function
#End Region


#End Region

#Region "Insert AR Trf"

#Region "gf_TrxARTrf"
    ''' <summary>
    ''' A transfer main row carries from and to codes for both asset items and CA items, so both
    ''' master tables are staged and the restore query lists four tables. The extra spaces inside
    ''' the IN list are just whitespace between literals.
    ''' </summary>
    Private Function gf_TrxARTrf(ByRef ldataset As DataSet) As Boolean
        Dim dsrestore As New DataSet
        Dim sSQLRestore As String = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_Transfer_Main_Restore', 'Trx_AR_Transfer_Detail_Restore', 'M_AR_AssetItem_Restore',                'M_AR_CAItem_Restore')"
        Dim sSQL As String
        Dim processParameter As SqlParameter
        Dim StoredProcedureName As String
        Try
            gf_TrxARTrf = True
            StoredProcedureName = "Finproc_Trx_AR_Transfer_RestoreInsert"

            '===== Set Table =====
            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARTransferMain = .Tables(.Tables.IndexOf("Trx_AR_Transfer_Main"))
                    dtTrxARTransferDetail = .Tables(.Tables.IndexOf("Trx_AR_Transfer_Detail"))
                End If
            End With

            sSQL = sSQLRestore
            dsrestore = clsConnection.gf_ExecuteDataset(sSQL)
            Call gf_DropData(dsrestore)

            '===== Step 1 : Import Restore Data =====
            sSQL = "CREATE TABLE Trx_AR_Transfer_Main_Restore(Fin_AR_Trsf_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_From_AR_Item_Code Fin_Code_Int NULL, " &
                   "Fin_To_AR_Item_Code Fin_Code_Int NULL, Fin_From_AR_CAItem_Code Fin_Code_Int NULL, Fin_To_AR_CAItem_Code Fin_Code_Int NULL, Remarks NVARCHAR(500) NULL)"
            ' The main table's definition is split across two concatenated strings; Remarks is a
            ' plain NVARCHAR(500) rather than one of the user-defined types.
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_Transfer_Main_Restore", dtTrxARTransferMain) = False Then
                gf_TrxARTrf = False : Exit Function
            End If

            sSQL = "CREATE TABLE Trx_AR_Transfer_Detail_Restore(Fin_AR_Trsf_Code Fin_Code_Int NULL, DataType Fin_Code_NvarChar NULL, CVAmt Fin_Value NULL, APAmt Fin_Value NULL, ResidualAmt Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            ' A failure at any bulk copy exits without dropping; the restore query at the start of
            ' the next run removes whatever was created.
            If gf_BulkCopy("Trx_AR_Transfer_Detail_Restore", dtTrxARTransferDetail) = False Then
                gf_TrxARTrf = False
                Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_AssetItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) = False Then
                gf_TrxARTrf = False
                Exit Function
            End If

            ' Like dtMARAssetItem, dtMARCAItem is read here but not assigned here.
            gf_CreateCommonTblStr("M_AR_CAItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_CAItem_Restore", dtMARCAItem) = False Then
                gf_TrxARTrf = False
                Exit Function
            End If

            '===== Step 2 : Insert to Main Table =====
            processParameter = New SqlParameter("@CompanyID", SqlDbType.Int) : processParameter.Value = gCompanyID
            ' The procedure receives only @CompanyID; with no transfer main rows it is not called
            ' and the result stays True.
            If dtTrxARTransferMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, StoredProcedureName, processParameter) = 0 Then
                    sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
                    gf_TrxARTrf = False
                    Exit Function
                End If
            End If


            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
            gf_TrxARTrf = False
        End Try
    End Function
#End Region

#End Region

#Region "Insert AR Disp"

#Region "gf_TrxARDisp"
    ''' <summary>
    ''' Same step order as the transfer import, staging both master tables. The main rows also carry
    ''' the Clawback and IsDisposalItem bit columns.
    ''' </summary>
    Private Function gf_TrxARDisp(ByRef ldataset As DataSet) As Boolean
        Dim dsrestore As New DataSet
        Dim sSQLRestore As String = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_Disposal_Main_Restore', 'Trx_AR_Disposal_Detail_Restore', 'M_AR_AssetItem_Restore',                'M_AR_CAItem_Restore')"
        Dim sSQL As String
        Dim processParameter As SqlParameter
        Dim StoredProcedureName As String
        Try
            gf_TrxARDisp = True
            StoredProcedureName = "Finproc_Trx_AR_Disposal_RestoreInsert"

            '===== Set Table =====
            With ldataset
                If .Tables.Count > 0 Then
                    ' The Disposal table names must match the incoming DataSet exactly; a missing
                    ' one throws into the Catch.
                    dtTrxARDisposalMain = .Tables(.Tables.IndexOf("Trx_AR_Disposal_Main"))
                    dtTrxARDisposalDetail = .Tables(.Tables.IndexOf("Trx_AR_Disposal_Detail"))
                End If
            End With

            sSQL = sSQLRestore
            dsrestore = clsConnection.gf_ExecuteDataset(sSQL)
            Call gf_DropData(dsrestore)

            '===== Step 1 : Import Restore Data =====
            sSQL = "CREATE TABLE Trx_AR_Disposal_Main_Restore(Fin_AR_Disposal_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_Item_Code Fin_Code_Int NULL, " &
                   "Fin_AR_CAItem_Code Fin_Code_Int NULL, Remarks NVARCHAR(500) NULL, Clawback bit NULL, IsDisposalItem BIT NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_Disposal_Main_Restore", dtTrxARDisposalMain) = False Then
                gf_TrxARDisp = False : Exit Function
            End If

            sSQL = "CREATE TABLE Trx_AR_Disposal_Detail_Restore(Fin_AR_Disposal_Code Fin_Code_Int NULL, DataType Fin_Code_NvarChar NULL, DisposalProceed Fin_Value NULL, " &
                   "Cost Fin_Value NULL, AccumulatedDepreciation Fin_Value NULL, TWDV Fin_Value NULL, NotionAllowance Fin_Value NULL, FLCreditor Fin_Value NULL)"
            ' The detail row holds the disposal amounts (DisposalProceed, Cost,
            ' AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor), each stored as
            ' Fin_Value.
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_Disposal_Detail_Restore", dtTrxARDisposalDetail) = False Then
                gf_TrxARDisp = False : Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_AssetItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_AssetItem_Restore", dtMARAssetItem) = False Then
                gf_TrxARDisp = False : Exit Function
            End If


            gf_CreateCommonTblStr("M_AR_CAItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_CAItem_Restore", dtMARCAItem) = False Then
                gf_TrxARDisp = False : Exit Function
            End If
            '===== Step 2 : Insert to Main Table =====
            processParameter = New SqlParameter("@CompanyID", SqlDbType.Int) : processParameter.Value = gCompanyID
            ' A return of 0 from the procedure drops the four restore tables and returns False.
            If dtTrxARDisposalMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, StoredProcedureName, processParameter) = 0 Then
                    sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
                    gf_TrxARDisp = False
                    Exit Function
                End If
            End If


            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
            gf_TrxARDisp = False
        End Try
    End Function
#End Region


#End Region

#Region "Insert AR HP"

#Region "gf_TrxARHPEntry"
    ''' <summary>
    ''' Same step order for the HP entry tables. HP main rows reference only a CA item, so only
    ''' M_AR_CAItem is staged and the restore query lists three tables.
    ''' </summary>
    Private Function gf_TrxARHPEntry(ByRef ldataset As DataSet) As Boolean
        Dim dsrestore As New DataSet
        Dim sSQLRestore As String = "SELECT * FROM sys.tables WITH (NOLOCK) WHERE Name IN ('Trx_AR_HPEntry_Main_Restore', 'Trx_AR_HPEntry_Detail_Restore', 'M_AR_CAItem_Restore')"
        Dim sSQL As String
        Dim processParameter As SqlParameter
        Dim StoredProcedureName As String
        Try
            gf_TrxARHPEntry = True
            StoredProcedureName = "Finproc_Trx_AR_HPEntry_RestoreInsert"

            '===== Set Table =====
            With ldataset
                If .Tables.Count > 0 Then
                    dtTrxARHPEntryMain = .Tables(.Tables.IndexOf("Trx_AR_HPEntry_Main"))
                    dtTrxARHPEntryDetail = .Tables(.Tables.IndexOf("Trx_AR_HPEntry_Detail"))
                End If
            End With

            sSQL = sSQLRestore
            dsrestore = clsConnection.gf_ExecuteDataset(sSQL)
            Call gf_DropData(dsrestore)

            '===== Step 1 : Import Restore Data =====
            sSQL = "CREATE TABLE Trx_AR_HPEntry_Main_Restore(Fin_AR_HPEntry_Code Fin_Code_Int NULL, CompanyID Fin_Code_Int NULL, FiscalYear Fin_Code_NvarChar NULL, FiscalMonth Fin_Code_NvarChar NULL, Fin_AR_CAItem_Code Fin_Code_Int NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_HPEntry_Main_Restore", dtTrxARHPEntryMain) = False Then
                gf_TrxARHPEntry = False : Exit Function
            End If

            ' The detail table holds only PrincipleAmt and InterestSuspenceAmt per DataType.
            sSQL = "CREATE TABLE Trx_AR_HPEntry_Detail_Restore(Fin_AR_HPEntry_Code Fin_Code_Int NULL, DataType Fin_Code_NvarChar NULL, PrincipleAmt Fin_Value NULL, InterestSuspenceAmt Fin_Value NULL)"
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("Trx_AR_HPEntry_Detail_Restore", dtTrxARHPEntryDetail) = False Then
                gf_TrxARHPEntry = False : Exit Function
            End If

            gf_CreateCommonTblStr("M_AR_CAItem", sSQL)
            clsConnection.gf_ExecuteDataset(sSQL)
            If gf_BulkCopy("M_AR_CAItem_Restore", dtMARCAItem) = False Then
                gf_TrxARHPEntry = False : Exit Function
            End If


            '===== Step 2 : Insert to Main Table =====
            processParameter = New SqlParameter("@CompanyID", SqlDbType.Int) : processParameter.Value = gCompanyID
            ' With no HP main rows the procedure is skipped and True is returned.
            If dtTrxARHPEntryMain.Rows.Count > 0 Then
                If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, StoredProcedureName, processParameter) = 0 Then
                    sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
                    gf_TrxARHPEntry = False : Exit Function
                End If
            End If


            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            sSQL = sSQLRestore : dsrestore = clsConnection.gf_ExecuteDataset(sSQL) : Call gf_DropData(dsrestore) '#### Drop
            gf_TrxARHPEntry = False
        End Try
    End Function
#End Region


#End Region

#Region "Insert AR Acc. Code"
#Region "pf_MARAccCode"
    Private Function pf_MARAccCode(ByRef ldataset As DataSet) As Boolean
        Dim ParamCompany As SqlParameter
        Dim ParamCode, ParamDescription, ParamDataType, ParamARAccCode As SqlParameter
        Dim ParamNewAccCode As SqlParameter
        Dim ParamSetupUsePercentage, ParamSetupNonDeductExpPercentageOffset, ParamSetupDeductAggregateIncome, ParamSetupPartialAllowable As SqlParameter
        Dim sStoredProName As String
        Dim i As Integer
        Try
            pf_MARAccCode = True

            sStoredProName = "Finproc_M_AR_AccCodeInsert"

            '===== Set Table =====
            With ldataset
                If .Tables.Count > 0 Then
                    dtMARAccCode = .Tables(.Tables.IndexOf("M_AR_AccCode"))
                End If
            End With

            ' The parameter objects are built once and given new values for each row.
            ParamCompany = New SqlParameter("@CompanyID", SqlDbType.Int)
            ParamCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            ParamDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            ParamDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            ParamARAccCode = New SqlParameter("@Fin_AR_Offset_AccCode", SqlDbType.Int)
            ParamSetupUsePercentage = New SqlParameter("@SetupUsePercentage", SqlDbType.Bit)
            ParamSetupNonDeductExpPercentageOffset = New SqlParameter("@SetupNonDeductExpPercentageOffset", SqlDbType.Decimal)
            ParamSetupDeductAggregateIncome = New SqlParameter("@SetupDeductAggregateIncome", SqlDbType.Bit)
            ParamSetupPartialAllowable = New SqlParameter("@SetupPartialAllowable", SqlDbType.Bit)
            ParamNewAccCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            With dtMARAccCode
                ' Adding a column that already exists throws DuplicateNameException, so running
                ' this twice on the same DataSet ends in the Catch and returns False.
                .Columns.Add("Fin_AR_New_AccCode", GetType(String))
                If .Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ParamCompany.Value = gCompanyID
                        ParamCode.Value = IsDBStrNull(.Rows(i).Item("Code"))
                        ParamDescription.Value = IsDBStrNull(.Rows(i).Item("Description"))
                        ParamDataType.Value = IsDBStrNull(.Rows(i).Item("DataType"))
                        ' The offset is resolved against rows already processed. For example, if
                        ' row 0 has Fin_AR_AccCode X and receives key 57, a later row with
                        ' Fin_AR_Offset_AccCode X sends 57. An offset that names a row further
                        ' down has no key yet and sends 0.
                        ParamARAccCode.Value = pf_ARAccCode(IsDBStrNull(.Rows(i).Item("Fin_AR_Offset_AccCode")))
                        ' The three bit flags are passed as the raw cell values, so a DBNull cell
                        ' reaches the procedure as NULL.
                        ParamSetupUsePercentage.Value = .Rows(i).Item("SetupUsePercentage")
                        ParamSetupNonDeductExpPercentageOffset.Value = IsDBNumberNull(.Rows(i).Item("SetupNonDeductExpPercentageOffset"))
                        ParamSetupDeductAggregateIncome.Value = .Rows(i).Item("SetupDeductAggregateIncome")
                        ParamSetupPartialAllowable.Value = .Rows(i).Item("SetupPartialAllowable")
                        ' The same output parameter object is reused, so after each call its Value
                        ' holds that row's returned key.
                        ParamNewAccCode.Direction = ParameterDirection.Output
                        If clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProName, New SqlParameter() {ParamCompany, ParamCode, ParamDescription, ParamDataType, ParamARAccCode, ParamSetupUsePercentage, ParamSetupNonDeductExpPercentageOffset, ParamSetupDeductAggregateIncome, ParamSetupPartialAllowable, ParamNewAccCode}) = 0 Then
                            pf_MARAccCode = False : Exit Function
                        End If
                        ' The key is stored in the String column; pf_ARAccCode converts it back
                        ' with CInt.
                        .Rows(i).Item("Fin_AR_New_AccCode") = ParamNewAccCode.Value
                    Next
                End If
            End With
        Catch ex As Exception
            pf_MARAccCode = False
            ' Unlike the transaction imports, the handler is called here with True as its second
            ' argument.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Maps an original account code to the key that pf_MARAccCode assigned. It returns 0 when the
    ''' table is empty, no row matches, the matching row has no usable key yet, or the lookup
    ''' throws. If the code appears more than once, only the first match is used.
    ''' </summary>
    Private Function pf_ARAccCode(ByRef sFin_AR_AccCode As String) As Integer
        Dim dr() As DataRow
        Try
            pf_ARAccCode = 0
            With dtMARAccCode
                If .Rows.Count > 0 Then
                    ' Single quotes are doubled to suit the DataTable filter syntax, so code A'1
                    ' becomes Fin_AR_AccCode = 'A''1'. Without this, a quote would end the literal
                    ' and break the expression.
                    dr = .Select("Fin_AR_AccCode = '" & Replace(sFin_AR_AccCode, "'", "''") & "'")
                    If dr.Length > 0 Then
                        If IsDBNumberNothing(dr(0).Item("Fin_AR_New_AccCode")) = 0 Then
                            pf_ARAccCode = 0
                        Else
                            ' The key column holds strings, so CInt parses the text; a value it
                            ' cannot convert throws into the Catch, which returns 0.
                            pf_ARAccCode = CInt(dr(0).Item("Fin_AR_New_AccCode"))
                        End If
                    Else
                        pf_ARAccCode = 0
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            pf_ARAccCode = 0
        End Try
    End Function
#End Region


End Class
