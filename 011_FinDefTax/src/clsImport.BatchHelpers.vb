' Helpers for the import class that move data between DataSets and the database: inserting AR
' Excel-format batch definitions one row at a time through a stored procedure, bulk-copying a
' DataTable into a named table, dropping the tables listed in a DataSet, building CREATE TABLE
' text for the "_Restore" copies of six master tables, and clearing one company's data inside a
' transaction. Each helper returns a Boolean for success. The batch insert stores the table it
' picks from the DataSet in the class field dtTrxARFormatExcelBatch. The clear routine depends on
' gf_BeginTrans, gf_ExecuteStoredProcedure and then gf_CommitTrans or gf_RollbackTrans running in
' that order.
Imports FDTMS.FinFormFunction
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class clsImport
    Inherits clsData

#Region " Variables & Objects "
    'Place here any private variables and objects added to clsData class
    'Use prefix "m" with variable name to indicate private variables or objects

    Private dtTrxARFormatExcelBatch As DataTable

#End Region

#Region " Constructors "

#End Region

#Region " Destructors "

#End Region

#Region " Error Handlers "

#End Region

#Region " Public Methods "

#End Region

#Region " Private Methods "


#End Region

#Region "Delete & Restore Data"
    ''' <summary>
    ''' Inserts every row of the "Trx_AR_FormatExcel_Batch" table through
    ''' Finproc_Trx_AR_FormatExcel_BatchInsert, one call per row, and stops at the first row whose
    ''' call returns 0. No transaction is opened here, so rows inserted before a failure stay in the
    ''' database.
    ''' </summary>
    Private Function gf_TrxARFormatExcelBatch( _
                                                       ByRef lDataSet As DataSet _
                                                      ) As Boolean
        Try
            ' The result starts as True, so a table with no rows returns True without calling the
            ' database.
            gf_TrxARFormatExcelBatch = True

            Dim sSpName As String
            Dim i As Integer
            sSpName = "Finproc_Trx_AR_FormatExcel_BatchInsert"
            'If the dataset is not nothing then, get the appropriate datatable
            If lDataSet.Tables.Count > 0 Then
                ' If the DataSet has tables but none with this name, IndexOf gives -1 and the
                ' indexer throws. The Catch then logs the error and the method returns False.
                dtTrxARFormatExcelBatch = lDataSet.Tables.Item(lDataSet.Tables.IndexOf("Trx_AR_FormatExcel_Batch"))
            End If

            ' One set of parameters is built and reused for every row, and only their Value
            ' changes in the loop. The declared sizes bound each text value, for example 250
            ' characters for the batch name and 20 for the prefix.
            Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim pBatchName As New SqlParameter("@BatchName", SqlDbType.NVarChar, 250)
            Dim pDefaultDirectory As New SqlParameter("@DefaultDirectory", SqlDbType.NVarChar, 350)
            Dim pToDirectory As New SqlParameter("@ToDirectory", SqlDbType.NVarChar, 350)
            Dim pStartRow As New SqlParameter("@StartRow", SqlDbType.Int)
            Dim pAccountCode As New SqlParameter("@AccountCode", SqlDbType.NVarChar, 50)
            Dim pDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 50)
            Dim pDebit As New SqlParameter("@Debit", SqlDbType.NVarChar, 50)
            Dim pCredit As New SqlParameter("@Credit", SqlDbType.NVarChar, 50)
            Dim pPrefix As New SqlParameter("@Prefix", SqlDbType.NVarChar, 20)

            With dtTrxARFormatExcelBatch
                If .Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ' The company always comes from gCompanyID, so every inserted row belongs
                        ' to the current company whatever the source row holds.
                        pCompanyID.Value = gCompanyID
                        pBatchName.Value = clsExtended.IsDBStrNull(.Rows(i).Item("BatchName"))
                        pDefaultDirectory.Value = clsExtended.IsDBStrNull(.Rows(i).Item("DefaultDirectory"))
                        pToDirectory.Value = clsExtended.IsDBStrNull(.Rows(i).Item("ToDirectory"))
                        pStartRow.Value = clsExtended.IsDBNumberNothing(.Rows(i).Item("StartRow"))
                        pAccountCode.Value = clsExtended.IsDBStrNull(.Rows(i).Item("AccountCode"))
                        pDescription.Value = clsExtended.IsDBStrNull(.Rows(i).Item("Description"))
                        pDebit.Value = clsExtended.IsDBStrNull(.Rows(i).Item("Debit"))
                        pCredit.Value = clsExtended.IsDBStrNull(.Rows(i).Item("Credit"))
                        pPrefix.Value = clsExtended.IsDBStrNull(.Rows(i).Item("Prefix"))
                        ' A return value of 0 counts as failure and ends the method with False,
                        ' skipping the remaining rows.
                        If gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                                     sSpName, _
                                                       pCompanyID, _
                                                       pBatchName, _
                                                       pDefaultDirectory, _
                                                       pToDirectory, _
                                                       pStartRow, _
                                                       pAccountCode, _
                                                       pDescription, _
                                                       pDebit, _
                                                       pCredit, _
                                                       pPrefix) = 0 Then
                            Return False
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            ' Any exception, including a missing column in a row, is passed to the shared error
            ' handler, and the method returns False.
            gclsError.gf_ErrorHandler(ex, True)
            gf_TrxARFormatExcelBatch = False
        End Try
    End Function

    'Bulk Copy to Destination SQL
    Private Function gf_BulkCopy(ByRef sTableName As String, ByRef dtbl As DataTable) As Boolean

        ' Copies every row of dtbl into the table named sTableName over a new connection built
        ' from strConnection. SqlBulkCopy with no column mappings matches columns by ordinal
        ' position, so dtbl's column order must follow the destination table.
        Try
            gf_BulkCopy = True

            Dim connectionString As String = strConnection

            ' Open a connection to the database.
            Using sourceConnection As New SqlConnection(connectionString)
                sourceConnection.Open()

                ' Set up the bulk copy object.
                Using bulkCopy As New SqlBulkCopy(sourceConnection)
                    ' sTableName is used as given, so a name with spaces or special characters
                    ' must already be bracketed by the caller.
                    bulkCopy.DestinationTableName = sTableName

                    ' Write from the source to the destination.
                    Try
                        ' A failure while writing is only written to the console and gives False;
                        ' it does not reach gclsError. Errors from opening the connection go to
                        ' the outer Catch instead and are logged.
                        bulkCopy.WriteToServer(dtbl)
                    Catch ex As Exception
                        sourceConnection.Close()
                        Console.WriteLine(ex.Message)
                        Return False
                    End Try

                    sourceConnection.Close()

                End Using
            End Using


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_BulkCopy = False
        End Try

    End Function

    'Drop the selected table
    Private Function gf_DropData(ByRef lDataSet As DataSet) As Boolean

        Try
            ' The result starts as True, so a DataSet with no tables or no rows counts as success.
            gf_DropData = True

            Dim strSQL As String
            Dim i As Integer

            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For i = 0 To .Rows.Count - 1
                                ' Each name comes from the "Name" column of the first table. Every
                                ' "]" is doubled so the name stays a single bracketed identifier,
                                ' for example a name of a]b gives DROP TABLE [a]]b].
                                strSQL = "DROP TABLE [" & Replace(Convert.ToString(.Rows(i).Item("Name")), "]", "]]") & "]"
                                ' Each DROP runs on its own. An exception stops the remaining
                                ' drops and makes the call return False.
                                gf_ExecuteDataset(strSQL)
                            Next
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Unlike the other helpers, a failure here is not passed to gclsError; the caller only
            ' sees False.
            gf_DropData = False
        End Try
    End Function

    'Create the table based on the information provided
    Private Function gf_CreateCommonTblStr(ByRef sType As String, ByRef sSQL As String) As Boolean
        ' Writes into sSQL, passed ByRef, the CREATE TABLE text for the "_Restore" copy of the
        ' master table named by sType, and returns True only when sType matches one of the six
        ' cases. Each restore table keeps the source key and adds a column for a new key, such as
        ' Fin_New_AR_Item_Code. The column types Fin_Code_Int, Fin_Code_NvarChar, Fin_Description
        ' and Fin_Value must already exist as types in the target database for the statement to
        ' run.
        Try
            ' Clearing sSQL first means an unknown sType leaves it empty, and the comparison at
            ' the end then returns False.
            sSQL = ""
            Select Case sType
                Case "M_AR_AssetItem"
                    sSQL = "CREATE TABLE M_AR_AssetItem_Restore(" + _
                                    "Fin_AR_Item_Code Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Fin_AR_SubCategory_Code Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "Fin_AR_BizSource_Code Fin_Code_Int NULL, " + _
                                    "Fin_AR_Location_Code Fin_Code_Int NULL, " + _
                                    "Fin_AR_Department_Code Fin_Code_Int NULL, " + _
                                    "DepreciationRatePercentage Fin_Value NULL, " + _
                                    "DepreciationRateDenominator Fin_Value NULL, " + _
                                    "DepreciationRateNumerator Fin_Value NULL, " + _
                                    "TypeOfFinancingCode Fin_Code_NvarChar NULL, " + _
                                    "ThresholdAmount Fin_Value NULL, " + _
                                    "UseThreshold bit NULL, " + _
                                    "RestrictCarryForward bit NULL, " + _
                                    "NetBookValueRestriction bit NULL, " + _
                                    "NetBookValueRestrictionType NVARCHAR(50) NULL, " + _
                                    "NetBookValueRestrictionAmt Fin_Value NULL, " + _
                                    "IsDisposalItem BIT NULL, " + _
                                    "Fin_New_AR_Item_Code Fin_Code_Int NULL" + _
                                    ")"
                Case "M_AR_CAItem"
                    sSQL = "CREATE TABLE M_AR_CAItem_Restore(" + _
                                    "Fin_AR_CAItem_Code Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "Fin_AR_Item_Code Fin_Code_Int NULL, " + _
                                    "DateOfPurchase datetime NULL, " + _
                                    "Fin_Class_Code Fin_Code_Int NULL, " + _
                                    "AnnualAllowanceRateFactor BIT NULL, " + _
                                    "IsDisposalItem BIT NULL, " + _
                                    "Fin_New_AR_CAItem_Code Fin_Code_Int NULL" + _
                                    ")"
                Case "M_AR_BizSource"
                    sSQL = "CREATE TABLE M_AR_BizSource_Restore(" + _
                                    "Fin_AR_BizSource_Code Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "IsSystem BIT NULL, " + _
                                    "PioneerStatus BIT NULL, " + _
                                    "Fin_New_AR_BizSource_Code Fin_Code_Int NULL" + _
                                    ")"
                Case "M_AR_Location"
                    sSQL = "CREATE TABLE M_AR_Location_Restore(" + _
                                    "Fin_AR_Location_Code Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "Fin_New_AR_Location_Code Fin_Code_Int NULL" + _
                                    ")"
                Case "M_AR_Department"
                    sSQL = "CREATE TABLE M_AR_Department_Restore(" + _
                                    "Fin_AR_Department_Code Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "Fin_New_AR_Department_Code Fin_Code_Int NULL" + _
                                    ")"
                ' In this table the added column is Fin_AR_New_AccCode, unlike the Fin_New_ prefix
                ' used by the other five tables.
                Case "M_AR_AccCode"
                    sSQL = "CREATE TABLE M_AR_AccCode_Restore(" + _
                                    "Fin_AR_AccCode Fin_Code_Int NULL, " + _
                                    "CompanyID Fin_Code_Int NULL, " + _
                                    "Code Fin_Code_NvarChar NULL, " + _
                                    "Description Fin_Description NULL, " + _
                                    "DataType Fin_Code_NvarChar NULL, " + _
                                    "Fin_AR_Offset_AccCode Fin_Code_Int NULL, " + _
                                    "SetupUsePercentage BIT NULL, " + _
                                    "SetupNonDeductExpPercentageOffset Fin_Value NULL, " + _
                                    "SetupDeductAggregateIncome BIT NULL, " + _
                                    "SetupPartialAllowable BIT NULL, " + _
                                    "Fin_AR_New_AccCode Fin_Code_Int NULL" + _
                                    ")"
            End Select
            ' For example, sType "M_AR_Location" gives a six-column statement and True, while
            ' "M_AR_Other" gives "" and False. If an exception is caught below, the function
            ' returns its default value of False.
            gf_CreateCommonTblStr = (sSQL <> "")

        Catch ex As Exception

        End Try
    End Function
#End Region

#Region "Clear Database"
    ''' <summary>
    ''' Deletes the stored data for one company through Finproc_M_CompanyProfileDelete inside a
    ''' transaction. It returns True only when the procedure call and the commit both finish without
    ''' an exception.
    ''' </summary>
    Private Function pf_clearData(ByVal sCompanyId As String) As Boolean
        Dim pCommand As SqlParameter
        Dim sSpName As String
        Try
            'clear the data stored in Database
            sSpName = "Finproc_M_CompanyProfileDelete"

            ' The company ID is sent as text of up to 100 characters, while the batch insert above
            ' sends it as an Int.
            pCommand = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 100)

            gf_BeginTrans()

            pCommand.Value = sCompanyId
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSpName, pCommand)

            gf_CommitTrans()

            Return True
        Catch ex As Exception
            ' Any exception, whether from the procedure or from the commit, rolls back the
            ' transaction and returns False without going to the error handler.
            gf_RollbackTrans()

            Return False
        End Try
    End Function
#End Region

End Class
