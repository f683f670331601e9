Option Explicit On 
Option Strict Off

Imports System.Data.SqlClient
Imports LanleTor
Imports System.IO

''' <summary>
''' Prepares a server install from the form fields. It reads and rewrites the licence and settings
''' XML files in the folder named by txtLocation, attaches the database and stores the user count
''' and version. It also computes or checks activation keys.
''' </summary>
Public Class clsNetworkUpgrade

    ''' <summary>
    ''' CheckPrevousVersion sets this from the M_Version rows, and gf_UserLicenseUpdate writes it to
    ''' M_SystemSetting, so the former must run first.
    ''' </summary>
    Private Fin_Version As String

    ''' <summary>
    ''' Detaches any database already using DatabaseName, then attaches it from the first two paths
    ''' in FileList. Fewer than two entries throw an IndexOutOfRangeException that passes through
    ''' without the attach-failed wrapper.
    ''' </summary>
    Public Function gf_AttachDatabase(ByVal ConnectionString As String, ByVal DatabaseName As String, ByVal FileList() As String) As Boolean

        Dim conn As SqlConnection = New SqlConnection(ConnectionString)
        Try

            conn.Open()



            ' CHECKDB also replaces clsConnection.strConnection with ConnectionString and runs its
            ' query on its own connection, not on conn.
            If CHECKDB(ConnectionString, DatabaseName) = True Then
                Dim cmdDetach As New SqlCommand("sp_detach_db", conn)
                cmdDetach.CommandType = CommandType.StoredProcedure
                cmdDetach.Parameters.Add(New SqlParameter("@dbname", DatabaseName))
                cmdDetach.Parameters.Add(New SqlParameter("@skipchecks", "False"))
                cmdDetach.Parameters.Add(New SqlParameter("@keepfulltextindexfile", "False"))

                cmdDetach.ExecuteNonQuery()
            End If

            Dim cmdAttach As New SqlCommand("sp_attach_db", conn)
            cmdAttach.CommandType = CommandType.StoredProcedure
            cmdAttach.Parameters.Add(New SqlParameter("@dbname", DatabaseName))
            cmdAttach.Parameters.Add(New SqlParameter("@filename1", FileList(0).ToString))
            cmdAttach.Parameters.Add(New SqlParameter("@filename2", FileList(1).ToString))

            cmdAttach.ExecuteNonQuery()
            conn.Close()

            Return True
        Catch ex As SqlException
            Throw New ApplicationException("Attach database failed: " & ex.Message)
        Finally
            conn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns True when sysdatabases has a row named DatabaseName. Any error shows a message box
    ''' and returns False.
    ''' </summary>
    Public Function CHECKDB(ByVal ConnectionString As String, ByVal DatabaseName As String) As Boolean
        Dim dsData As DataSet

        Try
            clsConnection.strConnection = ConnectionString
            dsData = clsConnection.gf_ExecuteDataset("SELECT Count(*) as Count FROM sysdatabases " _
                    & "WHERE name = '" & Replace(DatabaseName, "'", "''") & "'")

            If dsData.Tables(0).Rows.Count > 0 Then
                If dsData.Tables(0).Rows(0).Item("Count") = 0 Then
                    Return False
                Else
                    Return True
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Replaces M_SystemSetting with one row holding the user count and Fin_Version. It then uses
    ''' netsh to open TCP port 1433 and to let the SQL Server and SQL Browser executables through
    ''' the firewall.
    ''' </summary>
    Public Function gf_UserLicenseUpdate(ByVal ConnectionString As String, ByRef inForm As Fin_DeferTaxNetwork) As Boolean

        Try
            Dim conn As SqlConnection = New SqlConnection(ConnectionString)
            Dim cmd As New SqlCommand
            conn.Open()
            cmd.CommandType = CommandType.Text
            cmd.Connection = conn

            cmd.CommandText = "DELETE FROM M_SystemSetting "
            cmd.ExecuteNonQuery()
            cmd.CommandType = CommandType.Text
            cmd.Connection = conn

            ' The user count goes in unquoted as a number; Fin_Version is quoted, with any
            ' embedded quote doubled.
            cmd.CommandText = "INSERT INTO M_SystemSetting (Fin_Network,Fin_Version) VALUES (" & inForm.numUserCount.Value & ",'" & Replace(Fin_Version, "'", "''") & "' )"
            cmd.ExecuteNonQuery()
            conn.Close()

            ' Shell starts netsh without waiting, so the True result does not confirm that the
            ' firewall commands succeeded.
            Shell("netsh firewall set portopening TCP 1433 MimetiaServer", AppWinStyle.MinimizedFocus)

            Shell("netsh firewall set allowedProgram ""C:" & Chr(92) & "Program Files" & Chr(92) & "Microsoft SQL Server" & Chr(92) & "90" & Chr(92) & "Shared" & Chr(92) & "sqlbrowser.exe"" SQLBrowser", AppWinStyle.MinimizedFocus)
            Shell("netsh firewall set allowedProgram ""C:" & Chr(92) & "Program Files" & Chr(92) & "Microsoft SQL Server" & Chr(92) & "MSSQL.1" & Chr(92) & "MSSQL" & Chr(92) & "Binn" & Chr(92) & "sqlservr.exe"" SQLServer", AppWinStyle.MinimizedFocus)

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the form's product key, user count and activation key into the licence file's
    ''' M_SecurityServer table. It then points the settings file at the new server through
    ''' CreateNewServer. Any error shows a message box and returns False.
    ''' </summary>
    Public Function UpdateVersion(ByRef inForm As Fin_DeferTaxNetwork) As Boolean

        Try
            Dim tblSecureServer As New DataTable
            Dim sFileName As String
            Dim drSecureServer As DataRow
            Dim fs As FileStream
            Dim dsSecurity As New DataSet
            Dim dfi As System.Globalization.DateTimeFormatInfo = _
            New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString()).DateTimeFormat
            Dim dfP As String = dfi.ShortDatePattern
            Dim dcActivation, dcAllowUser, dcLicense As DataColumn

            sFileName = inForm.txtLocation.Text & "\LanleTor.lic"
            fs = New FileStream(sFileName, FileMode.Open)

            dsSecurity.ReadXml(fs)
            fs.Close()

            tblSecureServer = New DataTable("M_SecurityServer")

            dcLicense = New DataColumn("ServerLicense", Type.GetType("System.String"))
            tblSecureServer.Columns.Add(dcLicense)

            dcAllowUser = New DataColumn("ServerAllowUser", Type.GetType("System.String"))
            tblSecureServer.Columns.Add(dcAllowUser)

            dcActivation = New DataColumn("ServerActivation", Type.GetType("System.String"))
            tblSecureServer.Columns.Add(dcActivation)

            drSecureServer = tblSecureServer.NewRow

            drSecureServer.Item("ServerLicense") = inForm.txtProductKey.Text
            drSecureServer.Item("ServerAllowUser") = inForm.numUserCount.Value
            ' The four key boxes are joined into one string; CheckPrevousVersion later splits it
            ' back into 8-character pieces.
            drSecureServer.Item("ServerActivation") = inForm.txtKey1.Text & inForm.txtKey2.Text & inForm.txtKey3.Text & inForm.txtKey4.Text

            ' Dropping the old table first avoids a duplicate-name error when the new one is
            ' added, so the file ends with a single row.
            If dsSecurity.Tables.IndexOf("M_SecurityServer") <> -1 Then
                dsSecurity.Tables.Remove("M_SecurityServer")
            End If

            tblSecureServer.Rows.Add(drSecureServer)

            dsSecurity.Tables.Add(tblSecureServer)

            dsSecurity.WriteXml(sFileName, XmlWriteMode.WriteSchema)

            CreateNewServer(inForm)

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads a previous server licence from the licence file into the form and returns True. It
    ''' returns False when M_SecurityServer is missing or empty. On an exception it shows the
    ''' message, sets ErrorPath to False and still returns True. Callers must therefore check
    ''' ErrorPath, which this method never sets to True.
    ''' </summary>
    Public Function CheckPrevousVersion(ByRef inForm As Fin_DeferTaxNetwork, ByRef ErrorPath As Boolean) As Boolean

        Try
            Dim drVersion, drSecureServer As DataRow
            Dim tblVersion, tblSecureServer As New DataTable
            Dim sFileName As String
            Dim fs As FileStream
            Dim dsSecurity As New DataSet

            CheckPrevousVersion = True
            Dim dfi As System.Globalization.DateTimeFormatInfo = _
            New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString()).DateTimeFormat
            Dim dfP As String = dfi.ShortDatePattern

            sFileName = inForm.txtLocation.Text & "\LanleTor.lic"
            fs = New FileStream(sFileName, FileMode.Open)

            dsSecurity.ReadXml(fs)
            fs.Close()

            tblVersion = dsSecurity.Tables(dsSecurity.Tables.IndexOf("M_Version"))

            If tblVersion.rows.count > 0 Then

                ' Each row overwrites Fin_Version, so the last row's value is kept.
                For v As Integer = 0 To tblVersion.Rows.Count - 1
                    drVersion = tblVersion.DataSet.Tables("M_Version").Rows(v)
                    With drVersion

                        Fin_Version = .Item("DETVersion").ToString

                    End With
                Next
            End If

            If dsSecurity.Tables.IndexOf("M_SecurityServer") = -1 Then
                CheckPrevousVersion = False
                Exit Function
            Else
                tblSecureServer = dsSecurity.Tables(dsSecurity.Tables.IndexOf("M_SecurityServer"))
                If tblSecureServer.rows.count > 0 Then

                    ' If the table holds several rows, the form ends up showing the last one.
                    For sc As Integer = 0 To tblSecureServer.Rows.Count - 1
                        drSecureServer = tblSecureServer.DataSet.Tables("M_SecurityServer").Rows(sc)
                        With drSecureServer

                            inForm.txtProductKey.Text = .Item("ServerLicense").ToString
                            inForm.numUserCount.Value = CType(.Item("ServerAllowUser"), Decimal)
                            ' Mid is 1-based, so the pieces are characters 1-8, 9-16, 17-24 and
                            ' 25-32; a 32-character activation string fills all four boxes.
                            inForm.txtKey1.Text = Mid(.Item("ServerActivation").ToString, 1, 8)
                            inForm.txtKey2.Text = Mid(.Item("ServerActivation").ToString, 9, 8)
                            inForm.txtKey3.Text = Mid(.Item("ServerActivation").ToString, 17, 8)
                            inForm.txtKey4.Text = Mid(.Item("ServerActivation").ToString, 25, 8)
                        End With
                    Next
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorPath = False
            MsgBox(ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Rebuilds the plain text from the product key, this machine's unique key and the user count.
    ''' It then checks the joined key boxes against the MD5 hash of that text. Any exception counts
    ''' as invalid.
    ''' </summary>
    Public Function LicenseKeyValidation(ByRef inForm As Fin_DeferTaxNetwork) As Boolean

        Try
            Dim oEncrypt As New clsEncryption
            Dim oSecurity As New clsSecurity

            ' Product key P, unique key U and 5 users give DETPU5. SimulateKey takes the middle
            ' part from txtSecureCode instead, so its keys pass here only when that code equals
            ' this machine's unique key.
            Dim sPlainText As String = "DET" & inForm.txtProductKey.Text & oSecurity.gf_LoadUniqueKey & CType(inForm.numUserCount.Value, String)
            Dim sHash As String = _
                inForm.txtKey1.Text & inForm.txtKey2.Text & inForm.txtKey3.Text & inForm.txtKey4.Text

            If clsEncryption.SimpleHash.VerifyHash(sPlainText, "MD5", sHash) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Hashes the form's product key, secure code and user count with MD5, passing Nothing as the
    ''' salt argument. It then spreads the hash over the four key boxes in 8-character pieces.
    ''' </summary>
    Public Sub SimulateKey(ByRef inForm As Fin_DeferTaxNetwork)

        Dim oEncrypt As New clsEncryption
        Dim sHash As String

        Dim oSecurity As New clsSecurity

        Dim sPlainText As String = "DET" & inForm.txtProductKey.Text & inForm.txtSecureCode.Text & CType(inForm.numUserCount.Value, String)
        sHash = clsEncryption.SimpleHash.ComputeHash(sPlainText, "MD5", Nothing)
        inForm.txtKey1.Text = Mid(sHash, 1, 8)
        inForm.txtKey2.Text = Mid(sHash, 9, 8)
        inForm.txtKey3.Text = Mid(sHash, 17, 8)
        inForm.txtKey4.Text = Mid(sHash, 25, 8)

    End Sub

    ''' <summary>
    ''' Returns the machine's unique key, the value LicenseKeyValidation uses where SimulateKey uses
    ''' the secure code.
    ''' </summary>
    Public Function SecureCode() As String
        Dim oSecurity As New clsSecurity
        Dim sCode As String
        sCode = oSecurity.gf_LoadUniqueKey
        Return sCode

    End Function
    ''' <summary>
    ''' Rewrites the M_MimetiaServer table in FMerge_theme.xml as one network row with the form's
    ''' server name and fixed sa credentials. LoadConnectionInfomation later turns that row into a
    ''' network connection string. Returns False when the table is missing or the rewrite fails.
    ''' </summary>
    Public Function CreateNewServer(ByRef inForm As Fin_DeferTaxNetwork) As Boolean

        Dim drMimetiaServer As DataRow
        Dim tblMimetiaServer As New DataTable
        Dim sFileName As String
        Dim fs As FileStream
        Dim dsThemeSource As New DataSet

        sFileName = inForm.txtLocation.Text & "\FMerge_theme.xml"
        ' Opening is outside the Try, so a missing file throws to the caller.
        fs = New FileStream(sFileName, FileMode.Open)
        CreateNewServer = True
        Try
            dsThemeSource.ReadXml(fs)
            fs.Close()

            If dsThemeSource.Tables.IndexOf("M_MimetiaServer") = -1 Then
                CreateNewServer = False
                Exit Function
            End If
            tblMimetiaServer = dsThemeSource.Tables(dsThemeSource.Tables.IndexOf("M_MimetiaServer"))

            ' NewRow creates a detached row with the table's columns, so it survives the Clear
            ' below and is then added as the only row.
            drMimetiaServer = tblMimetiaServer.DataSet.Tables("M_MimetiaServer").NewRow

            With drMimetiaServer
                .Item("IsNetwork") = True
                .Item("ServerName") = inForm.txtServerName.Text
                .Item("UserId") = "sa"
                .Item("UserPassword") = "YOUR_SA_PASSWORD"
            End With

            tblMimetiaServer.DataSet.Tables("M_MimetiaServer").Rows.Clear()

            tblMimetiaServer.DataSet.Tables("M_MimetiaServer").Rows.Add(drMimetiaServer)

            dsThemeSource.WriteXml(sFileName, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            ' Closes the stream if ReadXml failed; if it was already closed, this has no effect.
            fs.Close()
            CreateNewServer = False
        End Try

    End Function

End Class
