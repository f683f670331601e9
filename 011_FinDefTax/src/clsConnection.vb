Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' The shared members hold one connection string and one open transaction for the whole process,
''' and the shared execute helpers run their SQL against them. The instance members read and write
''' the server settings in FMerge_theme.xml and set strConnection from them.
''' </summary>
Public Class clsConnection

    ''' <summary>
    ''' Used as the Initial Catalog for a named server, while the .mdf name below is attached to the
    ''' local instance. Both fields have no declared type, so they are Object.
    ''' </summary>
    Public strDbFilename = "DETv1.1"
    Public strDbFilenameLocal = "DETv1.1.mdf"

    ''' <summary>
    ''' Empty until a load function runs, and every shared helper builds its connections from it.
    ''' </summary>
    Public Shared strConnection As String
    ''' <summary>
    ''' Only one transaction can exist at a time, because every caller shares this field and the
    ''' connection below.
    ''' </summary>
    Shared objSQLTransaction As SqlTransaction

    Shared objSQLConnection As SqlConnection

    ''' <summary>
    ''' Each call opens a new connection and overwrites both shared fields. Until commit or
    ''' rollback, gf_ExecuteDataset and the bSQLTrans overload of gf_ExecuteStoredProcedure route
    ''' their work through this Serializable transaction.
    ''' </summary>
    Public Shared Sub gf_BeginTrans()
        ' BEGIN SQL TRANSACTION.
        objSQLConnection = New SqlConnection()
        objSQLConnection.ConnectionString = strConnection
        objSQLConnection.Open()
        objSQLTransaction = objSQLConnection.BeginTransaction(IsolationLevel.Serializable, "Begin")
    End Sub

    Public Shared Sub gf_CommitTrans()
        Try
            ' COMMIT SQL TRANSACTION.
            objSQLTransaction.Commit()
            objSQLConnection.Close()
            objSQLTransaction.Dispose()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        Finally
            ' Closes the connection even when Commit threw and the handler ran.
            If Not objSQLConnection Is Nothing Then
                objSQLConnection.Close()
            End If
        End Try
    End Sub

    Public Shared Sub gf_RollbackTrans()
        Try
            ' ROLLBACK SQL TRANSACTION.
            objSQLTransaction.Rollback()
            objSQLConnection.Close()
            objSQLTransaction.Dispose()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    Public Shared Function gf_ExecuteStoredProcedure(ByVal commandType As CommandType, ByVal commandText As String, _
                ByVal ParamArray commandParameters As SqlParameter()) As Object

        ' Always runs on a fresh connection from strConnection, so it ignores any open
        ' transaction.
        Return SqlHelper.ExecuteNonQuery(strConnection, commandType, commandText, commandParameters)

    End Function

    ''' <summary>
    ''' bSQLTrans is not read. Routing depends only on the shared transaction: a finished one is
    ''' disposed and the work runs standalone, a transaction on an open connection is joined, and
    ''' any other state runs on a fresh connection.
    ''' </summary>
    Public Shared Function gf_ExecuteStoredProcedure(ByVal bSQLTrans As Boolean, ByVal commandType As CommandType, ByVal commandText As String, _
                ByVal ParamArray commandParameters As SqlParameter()) As Object

        If Not objSQLTransaction Is Nothing Then
            If objSQLTransaction.Connection Is Nothing Then
                ' The field still refers to the disposed object, so later calls take this same
                ' branch until gf_BeginTrans replaces it.
                objSQLTransaction.Dispose()
                Return SqlHelper.ExecuteNonQuery(strConnection, commandType, commandText, commandParameters)
            Else
                If objSQLTransaction.Connection.State = ConnectionState.Open Then
                    'Execute sql command in SQL Transaction(can commit or rollback)
                    Return SqlHelper.ExecuteNonQuery(objSQLTransaction, commandType, commandText, commandParameters)
                Else
                    Return SqlHelper.ExecuteNonQuery(strConnection, commandType, commandText, commandParameters)
                End If
            End If
        Else
            Return SqlHelper.ExecuteNonQuery(strConnection, commandType, commandText, commandParameters)
        End If

    End Function

    Public Shared Function gf_ExecuteStoredProcedureDataSet(ByVal commandType As CommandType, ByVal commandText As String, _
                ByVal ParamArray commandParameters As SqlParameter()) As DataSet

        ' commandType is not passed on to the call.
        Return SqlHelper.ExecuteDataset(strConnection, commandText, commandParameters)

    End Function

    Public Shared Function gf_ExecuteStoredProcedureDataSet(ByVal bSQLTrans As Boolean, ByVal commandType As CommandType, _
                ByVal commandText As String, ByVal ParamArray commandParameters As SqlParameter()) As DataSet

        ' Uses the shared transaction unconditionally, so gf_BeginTrans must have been called
        ' first. Neither bSQLTrans nor commandType is read.
        Return SqlHelper.ExecuteDataset(objSQLTransaction, commandText, commandParameters)

    End Function

    ''' <summary>
    ''' Runs plain SQL text with the same three-way routing as the bSQLTrans overload of
    ''' gf_ExecuteStoredProcedure.
    ''' </summary>
    Public Shared Function gf_ExecuteDataset(ByVal strSQL As String) As DataSet
        If Not objSQLTransaction Is Nothing Then
            If objSQLTransaction.Connection Is Nothing Then
                objSQLTransaction.Dispose()
                Return SqlHelper.ExecuteDataset(strConnection, CommandType.Text, strSQL)
            Else
                If objSQLTransaction.Connection.State = ConnectionState.Open Then
                    'Execute sql command in SQL Transaction(can commit or rollback)
                    Return SqlHelper.ExecuteDataset(objSQLTransaction, CommandType.Text, strSQL)
                Else
                    Return SqlHelper.ExecuteDataset(strConnection, CommandType.Text, strSQL)
                End If
            End If
        Else
            Return SqlHelper.ExecuteDataset(strConnection, CommandType.Text, strSQL)
        End If
    End Function

    ''' <summary>
    ''' Reads row 0 of M_MimetiaServer by column position (IsNetwork, ServerName, UserId,
    ''' UserPassword). A network setting builds SQL authentication against the named server;
    ''' otherwise it attaches the local .mdf with integrated security. The result is True only when
    ''' a row exists. An exception leaves the default False.
    ''' </summary>
    Public Function LoadConnectionInfomation() As Boolean
        Dim dtblSeverReg As New DataTable
        Dim strXMLFileName As String
        Dim fs As System.IO.FileStream
        Dim mySeverReg As M_SeverReg
        Dim dtsGetservInfo As New DataSet
        strXMLFileName = Application.StartupPath & "\FMerge_theme.xml"
        ' The file is opened outside the Try, so a missing file throws to the caller instead of
        ' reaching the handler.
        fs = New System.IO.FileStream(strXMLFileName, FileMode.Open)
        Try
            dtsGetservInfo.ReadXml(fs)
            fs.Close()
            ' IndexOf returns -1 when the table is absent. Tables(-1) then throws, and the Catch
            ' handles it.
            dtblSeverReg = dtsGetservInfo.Tables(dtsGetservInfo.Tables.IndexOf("M_MimetiaServer"))
            If dtblSeverReg.Rows.Count > 0 Then
                With dtblSeverReg.Rows(0)
                    'Define Table info.
                    myServer.IsNetwork = .Item(0)
                    myServer.ServerName = .Item(1).ToString
                    myServer.UserId = .Item(2).ToString
                    myServer.UserPassword = .Item(3).ToString

                End With
                If myServer.IsNetwork Then
                    strConnection = "Data Source=" & myServer.ServerName & ";Initial Catalog=" & strDbFilename & ";User ID=" & myServer.UserId & ";Password=" & myServer.UserPassword
                Else
                    strConnection = "Data Source=.\SQLEXPRESS;AttachDbFilename=|DataDirectory|" & strDbFilenameLocal & ";Integrated Security=True;Connect Timeout=30;User Instance=False"
                End If

                Return True
            Else
                ' With no saved row, the function returns False and shows M_SeverReg so the user
                ' can enter a server.
                LoadConnectionInfomation = False
                mySeverReg = New M_SeverReg
                mySeverReg.ShowDialog()
            End If
        Catch ex As Exception
            fs.Close()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' Chooses the server by whether ServerName is non-empty rather than by IsNetwork, and tests
    ''' the connection. If the test fails, it reports the "NoConn" error and falls back to the local
    ''' instance.
    ''' </summary>
    Public Function SelCompLoadConnectionInfomation() As Boolean
        Dim dtblSeverReg As New DataTable
        Dim strXMLFileName As String
        Dim fs As System.IO.FileStream
        Dim mySeverReg As M_ConnServer
        Dim dtsGetservInfo As New DataSet
        strXMLFileName = Application.StartupPath & "\FMerge_theme.xml"
        fs = New System.IO.FileStream(strXMLFileName, FileMode.Open)
        Try
            dtsGetservInfo.ReadXml(fs)
            fs.Close()
            dtblSeverReg = dtsGetservInfo.Tables(dtsGetservInfo.Tables.IndexOf("M_MimetiaServer"))
            If dtblSeverReg.Rows.Count > 0 Then
                With dtblSeverReg.Rows(0)
                    'Define Table info.
                    myServer.IsNetwork = .Item(0)
                    myServer.ServerName = .Item(1).ToString
                    myServer.UserId = .Item(2).ToString
                    myServer.UserPassword = .Item(3).ToString

                End With
                If myServer.ServerName <> "" Then
                    strConnection = "Data Source=" & myServer.ServerName & ";Initial Catalog=" & strDbFilename & ";User ID=" & myServer.UserId & ";Password=" & myServer.UserPassword
                    Connser = 0
                    ' CheckConnectionString actually opens the connection, so an unreachable
                    ' server is detected here.
                    If Not CheckConnectionString(strConnection) Then
                        Dim dr As DialogResult
                        dr = gclsError.gf_ErrorHandler("NoConn", MessageBoxButtons.OK, MessageBoxIcon.Error, 1)
                        strConnection = "Data Source=.\SQLEXPRESS;AttachDbFilename=|DataDirectory|" & strDbFilenameLocal & ";Integrated Security=True;Connect Timeout=30;User Instance=False"
                        Connser = 1
                    End If
                Else
                    mySeverReg = New M_ConnServer
                    mySeverReg.ShowDialog()
                End If

            End If
            ' Returns True even when the table has no rows, unlike LoadConnectionInfomation.
            Return True
        Catch ex As Exception
            fs.Close()
            SelCompLoadConnectionInfomation = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' Writes the server to connect to as the only row of M_MimetiaServer in FMerge_theme.xml beside
    ''' the program (M_SeverReg, M_ConnServer).
    ''' </summary>
    Public Function gf_SaveServerInfomation(ByVal bIsNetwork As Boolean, ByVal sServerName As String, ByVal sUserId As String, ByVal sUserPassword As String) As Boolean
        Dim strXMLFileName As String
        Dim fs As System.IO.FileStream
        Dim dtsServInfo As New DataSet
        Dim dtblSeverReg As DataTable
        Dim drSeverReg As DataRow

        strXMLFileName = Application.StartupPath & "\FMerge_theme.xml"
        fs = New System.IO.FileStream(strXMLFileName, FileMode.Open)
        Try
            dtsServInfo.ReadXml(fs)
            ' The stream must be closed before WriteXml reopens the same file for writing.
            fs.Close()
            ' The M_MimetiaServer table must already exist in the file, because the new row takes
            ' its columns from that table's schema.
            dtblSeverReg = dtsServInfo.Tables(dtsServInfo.Tables.IndexOf("M_MimetiaServer"))
            drSeverReg = dtblSeverReg.NewRow
            drSeverReg.Item("IsNetwork") = bIsNetwork
            drSeverReg.Item("ServerName") = sServerName
            drSeverReg.Item("UserId") = sUserId
            drSeverReg.Item("UserPassword") = sUserPassword
            ' Clearing the old rows first leaves the new row as row 0, which is where both load
            ' functions read it.
            dtblSeverReg.Rows.Clear()
            dtblSeverReg.Rows.Add(drSeverReg)
            ' Writing the schema lets ReadXml restore the column types, so IsNetwork comes back as
            ' a Boolean.
            dtsServInfo.WriteXml(strXMLFileName, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            fs.Close()
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This parameter hides the shared field of the same name and is not changed. The result is
    ''' True only when Open succeeds.
    ''' </summary>
    Public Function CheckConnectionString(ByRef strConnection As String) As Boolean
        Dim objCon As SqlConnection = Nothing
        Try
            objCon = New SqlConnection(strConnection)
            objCon.Open()
            CheckConnectionString = True
            objCon.Close()
        Catch ex As Exception
            CheckConnectionString = False
            If Not objCon Is Nothing Then
                objCon.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Looks up the typed credentials, stores gGroupId and gLoginId, registers the activation key
    ''' through gf_NetworkCount and tags that row with the login. If the credentials do not match,
    ''' it shows the error, closes inform, and opens the login dialog modally with mdiMain disabled,
    ''' then returns False.
    ''' </summary>
    Public Function ChangeGlobalModuleLoginId(ByRef inform As M_CompanySelection, ByRef sConnection As String, ByRef iConnectServer As Integer) As Boolean
        Dim strSql As String
        Dim mySQLDataSet As DataSet
        Dim sActivation As String
        Try
            ChangeGlobalModuleLoginId = True


            ' Single quotes are doubled so the typed values stay inside their SQL string literals.
            strSql = "SELECT LoginId, UserLogin,UserPassword,GroupId FROM M_User WITH (NOLOCK) WHERE UserLogin ='" & Replace(gUserKeyIn, "'", "''") & "' AND UserPassword='" & Replace(gUserPasswrdKeyIn, "'", "''") & "'"


            mySQLDataSet = gf_ExecuteDataset(strSql)

            With mySQLDataSet.Tables(0)
                If .Rows.Count > 0 Then
                    gGroupId = .Rows(0).Item("GroupId")
                    gLoginId = .Rows(0).Item("LoginId")
                    sActivation = gActivationKey

                    ' The doubled key is concatenated directly into gf_NetworkCount's statements
                    ' and into the UPDATE and DELETE below.
                    sActivation = sActivation.Replace("'", "''")
                    'For Enforce Only allow ??? user to login ???(Default is 1) Purpose
                    If Not gf_NetworkCount(sActivation) Then
                        Return False
                    End If
                    strSql = "UPDATE M_SystemNetwork SET LoginId = '" & gLoginId & "' WHERE LogInKey='" & sActivation & "'"
                    gf_ExecuteDataset(strSql)
                    If iConnectServer = 1 Then
                        ' Runs through gf_ExecuteSQL on its own connection from sConnection,
                        ' outside any shared transaction.
                        strSql = "DELETE FROM M_SystemNetwork WHERE LogInKey='" & sActivation & "'"
                        gf_ExecuteSQL(strSql, sConnection)
                    End If
                Else
                    gclsError.gf_ErrorHandler("InvalidLogin", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    ChangeGlobalModuleLoginId = False
                    inform.Hide()
                    inform.Close()
                    mdiMain.Enabled = False
                    Dim imLoginForm As M_Login = New M_Login
                    mdiMain.Hide()
                    mdiMain.Show()
                    imLoginForm.ShowDialog()
                    mdiMain.Enabled = True

                End If

            End With

        Catch ex As Exception
            ChangeGlobalModuleLoginId = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Enforces the concurrent-login limit. Any existing row for the same key is removed first, so
    ''' a repeated login is not counted twice; the function then compares rows + 1 with Fin_Network.
    ''' With 2 rows and a limit of 3, 3 is not greater than 3, so the key is inserted and the
    ''' function returns True. With 3 rows, 4 &gt; 3 gives an error and False. A limit of 0 returns
    ''' True without inserting a row.
    ''' </summary>
    Public Shared Function gf_NetworkCount(ByRef sActivationKey As String) As Boolean


        Dim strSQL As String
        Dim mySQLDataSet As DataSet

        Try
            gf_NetworkCount = True


            strSQL = "SELECT * FROM M_SystemNetwork WITH (NOLOCK) WHERE LogInKey='" & sActivationKey & "'"

            mySQLDataSet = gf_ExecuteDataset(strSQL)
            With mySQLDataSet
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        strSQL = "DELETE FROM M_SystemNetwork WHERE LogInKey='" & sActivationKey & "'"
                        gf_ExecuteDataset(strSQL)
                    End If
                End If
            End With

            strSQL = "SELECT COUNT(LogInKey) AS LogIn,(SELECT Fin_Network FROM M_SystemSetting WITH (NOLOCK)) AS AllowLogIn FROM M_SystemNetwork WITH (NOLOCK)"
            mySQLDataSet = gf_ExecuteDataset(strSQL)

            With mySQLDataSet
                If .Tables.Count > 0 Then
                    Dim dtblNetwork As DataTable = .Tables(0)
                    If .Tables(0).Rows.Count > 0 Then
                        If clsExtended.IsDBNumberNull(dtblNetwork.Rows(0).Item("LogIn").ToString()) + 1 > clsExtended.IsDBNumberNull(dtblNetwork.Rows(0).Item("AllowLogIn").ToString()) Then
                            If clsExtended.IsDBNumberNull(dtblNetwork.Rows(0).Item("AllowLogIn").ToString()) > 0 Then
                                gclsError.gf_ErrorHandler("InvalidNetwork", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                Return False
                            End If
                        Else
                            strSQL = "INSERT INTO M_SystemNetwork (LogInKey) VALUES ('" & sActivationKey & "')"
                            gf_ExecuteDataset(strSQL)
                        End If

                    End If
                End If
            End With

        Catch ex As Exception
            ' Any failure returns False without showing a message.
            Return False
        End Try
    End Function
    Private Function gf_ExecuteSQL(ByVal strSql As String, ByRef sConnection As String) As Boolean
        Dim objConn As New SqlConnection()
        Dim objComm As New SqlCommand()

        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If

        objConn.ConnectionString = sConnection
        ' Opened before the Try, so connection failures propagate to the caller, and only
        ' SqlException is caught below.
        objConn.Open()
        objComm = New SqlCommand(strSql, objConn)
        Try
            objComm.ExecuteNonQuery()
            Return True
        Catch ex As SqlException
            MessageBox.Show(ex.Message.ToString)
            Return False
        Finally
            objConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Fills a DataSet from SQL text on a new connection from strConnection and never joins the
    ''' shared transaction. An empty connection string or empty text throws ArgumentNullException;
    ''' the text check runs after the connection is opened.
    ''' </summary>
    Public Shared Function gf_NewExecuteDataset(ByVal commandText As String) As DataSet
        If String.IsNullOrEmpty(strConnection) Then
            Throw New ArgumentNullException("connectionString")
        End If

        Dim connection As SqlConnection = Nothing
        Try
            connection = New SqlConnection(strConnection)
            connection.Open()

            If connection Is Nothing Then
                Throw New ArgumentNullException("connection")
            End If

            Dim command As SqlCommand = New SqlCommand()
            Dim resuleDataSet As DataSet = New DataSet()
            Dim mustCloseConnection As Boolean = False
            Dim commandParameters As SqlParameter() = Nothing
            Dim transaction As SqlTransaction = Nothing
            Dim commandTypeText As CommandType = CommandType.Text


            If command Is Nothing Then
                Throw New ArgumentNullException("command")
            End If
            If String.IsNullOrEmpty(commandText) Then
                Throw New ArgumentNullException("commandText")
            End If


            ' The connection was opened above, so mustCloseConnection stays False. The connection
            ' is released by the Dispose in the outer Finally.
            If connection.State <> ConnectionState.Open Then
                connection.Open()
                mustCloseConnection = True
            Else
                mustCloseConnection = False
            End If

            command.Connection = connection
            command.CommandText = commandText
            If transaction IsNot Nothing Then
                If transaction.Connection Is Nothing Then
                    Throw New ArgumentException("The transaction was rollbacked or commited, please provide an open transaction.", "transaction")
                End If
                command.Transaction = transaction
            End If

            command.CommandType = commandTypeText

            Dim dataAdapter = New SqlDataAdapter(command)
            Try
                dataAdapter.Fill(resuleDataSet)
                command.Parameters.Clear()
            Finally
                If Not dataAdapter Is Nothing Then
                    dataAdapter.Dispose()
                End If
            End Try

            If mustCloseConnection Then
                connection.Close()
            End If

            Return resuleDataSet

        Finally
            If connection IsNot Nothing Then
                connection.Dispose()
            End If
        End Try
    End Function

End Class
