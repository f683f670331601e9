Option Explicit On
Option Strict Off

''' <summary>
''' Catalog checks the patch steps make before they change the database (008's UpdateDatabase and
''' 010's table and procedure steps). Each returns False when the query fails.
''' </summary>
Public Class clsExtended

#Region "Check Is New Column Exits"
    ''' <summary>
    ''' Check Is New Column Exits
    ''' </summary>
    ''' <param name="sTableName">Table Name</param>
    ''' <param name="sColumnName">Column Name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckIsNewColumnExits(ByRef sTableName As String, ByRef sColumnName As String) As Boolean
        ' Matches the table name in any schema, because INFORMATION_SCHEMA.COLUMNS is not filtered
        ' by TABLE_SCHEMA. A failed query reports False, so the caller goes on to the ALTER TABLE.
        Try
            Dim sSQL As String
            sSQL = "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & sTableName & "' AND COLUMN_NAME = '" & sColumnName & "'"

            Dim dsCheck As New DataSet
            dsCheck = clsConnection.gf_ExecuteDataset(sSQL)

            If dsCheck.Tables(0).Rows.Count > 0 Then
                CheckIsNewColumnExits = True
            Else
                CheckIsNewColumnExits = False
            End If

        Catch ex As Exception
            CheckIsNewColumnExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
#End Region

#Region "Check Is New Store Proc Exits"
    ''' <summary>
    ''' Check Is New Store Procedure Exits
    ''' </summary>
    ''' <param name="sStoredProcName">Stored Procedure Name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckIsNewStoredProcExits(ByRef sStoredProcName As String) As Boolean
        ' OBJECT_ID resolves the name against the connection's default schema. The ISPROCEDURE
        ' test makes a view or function with the same name count as absent. A failed query reports
        ' False, so the caller runs the _Create script.
        Try
            Dim sSQL As String
            sSQL = "SELECT * FROM DBO.SYSOBJECTS WHERE ID = OBJECT_ID('" & sStoredProcName & "') AND OBJECTPROPERTY(ID,'ISPROCEDURE')= 1"

            Dim dsCheck As New DataSet
            dsCheck = clsConnection.gf_ExecuteDataset(sSQL)

            If dsCheck.Tables(0).Rows.Count > 0 Then
                CheckIsNewStoredProcExits = True
            Else
                CheckIsNewStoredProcExits = False
            End If

        Catch ex As Exception
            CheckIsNewStoredProcExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Check Is New Table Exits"
    ''' <summary>
    ''' Check Is New Table Exits
    ''' </summary>
    ''' <param name="sTableName">Table Name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckIsNewTableExits(ByRef sTableName As String) As Boolean
        ' sys.tables lists tables only, in any schema; a view with the same name counts as absent.
        ' A failed query reports False, so the caller tries the CREATE TABLE.
        Try
            Dim sSQL As String
            sSQL = "SELECT * FROM sys.tables Where Name='" & sTableName & "'"

            Dim dsCheck As New DataSet
            dsCheck = clsConnection.gf_ExecuteDataset(sSQL)

            If dsCheck.Tables(0).Rows.Count > 0 Then
                CheckIsNewTableExits = True
            Else
                CheckIsNewTableExits = False
            End If

        Catch ex As Exception
            CheckIsNewTableExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Check Is New View Exits"
    ''' <summary>
    ''' Check Is New View Exits
    ''' </summary>
    ''' <param name="sObjectName">View or constraint name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks>Any object of that name counts, so key and foreign-key constraints are found too.</remarks>
    Public Shared Function CheckIsNewViewExits(ByRef sObjectName As String) As Boolean
        Try
            Dim sSQL As String
            sSQL = "SELECT * FROM DBO.SYSOBJECTS WHERE ID = OBJECT_ID(@ObjectName)"

            Dim dsCheck As New DataSet
            dsCheck = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, New SqlClient.SqlParameter("@ObjectName", sObjectName))

            If dsCheck.Tables(0).Rows.Count > 0 Then
                CheckIsNewViewExits = True
            Else
                CheckIsNewViewExits = False
            End If

        Catch ex As Exception
            CheckIsNewViewExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Check Is Index STATISTICS Exits"
    ''' <summary>
    ''' Check Is Index or Statistics Exits
    ''' </summary>
    ''' <param name="sIndexName">Index or statistics name</param>
    ''' <param name="sTableName">Table Name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks>sys.stats lists every index's statistics as well as statistics made on their own.</remarks>
    Public Shared Function CheckIsIndexSTATISTICSExits(ByRef sIndexName As String, ByRef sTableName As String) As Boolean
        Try
            Dim sSQL As String
            sSQL = "SELECT * FROM sys.stats WHERE name = @IndexName AND object_id = OBJECT_ID(@TableName)"

            Dim dsCheck As New DataSet
            dsCheck = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, New SqlClient.SqlParameter("@IndexName", sIndexName), New SqlClient.SqlParameter("@TableName", sTableName))

            If dsCheck.Tables(0).Rows.Count > 0 Then
                CheckIsIndexSTATISTICSExits = True
            Else
                CheckIsIndexSTATISTICSExits = False
            End If

        Catch ex As Exception
            CheckIsIndexSTATISTICSExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

End Class
