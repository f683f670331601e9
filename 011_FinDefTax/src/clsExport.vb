Imports System.Xml
Imports System.Data.SqlClient
Imports System.Security
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Text


''' <summary>
''' Exports one company's database rows to a single XML file and can encrypt that file with a key
''' derived from a password. The T_Export overload of gf_IntializeForm prepares the form first.
''' ExportData then makes sure the target folder exists and calls gs_ExportData, which lists the
''' user tables and loads each one's rows for gCompanyID into one shared DataSet through
''' ExecuteDataset. ExportData then adds M_SystemSetting, writes the DataSet with its schema,
''' optionally runs Encrypt, and records an audit entry. gf_ValidateBackUp is a separate check that
''' counts company logins whose key differs from the current activation key.
''' </summary>
Public Class clsExport
    Inherits clsData

    ''' <summary>
    ''' These base-class overrides have no body, so each returns its type's default value. The real
    ''' form setup is in the T_Export overload below.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Each time the form opens, the folder is reset to the Export folder under the program
    ''' directory and the folder box is locked. The password controls are unchecked, disabled and
    ''' hidden, so an export from this state skips encryption.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As T_Export) As Boolean


        Dim sSql As String
        Dim lds As DataSet
        Try

            'Enable Close Button
            inForm.tsExport.Items("CloseToolStripButton").Enabled = True

            inForm.txtLocation.Text = Application.StartupPath & "\Export"
            inForm.txtLocation.Enabled = False

            inForm.chkSetPassword.Checked = False
            inForm.txtPassword.Enabled = False
            inForm.txtConfirm.Enabled = False

            inForm.lblPassword.Visible = False
            inForm.lblConfirm.Visible = False
            inForm.chkSetPassword.Visible = False
            inForm.txtPassword.Visible = False
            inForm.txtConfirm.Visible = False

            ' The window title comes from M_Menu, using the form's Name as the menu code. If no
            ' row matches, the form keeps its designer caption.
            sSql = "SELECT Description FROM M_Menu WHERE Code= " & "'" & inForm.Name & "'"

            lds = clsConnection.gf_ExecuteDataset(sSql)

            With lds.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.Text = .Rows(0).Item("Description")
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Runs the whole export. Nothing happens unless the folder can be found or created. Any
    ''' exception is reported through gclsError and is not rethrown. The only explicit return is
    ''' False, when the audit insert fails.
    ''' </summary>
    Function ExportData(ByRef inForm As T_Export) As Boolean
        Dim lds As New DataSet
        Dim sPath As String = "\Export"
        Dim sFileName As String
        Dim sSql As String

        Try

            If CheckFolderExists(inForm.txtLocation.Text) Then

                ' gs_ExportData fills lds first. M_SystemSetting is excluded from that table list
                ' and added here separately, unfiltered by company, so the file carries the
                ' settings as well.
                gs_ExportData(inForm.ProgressBar, lds)
                sSql = "SELECT * FROM M_SystemSetting WITH (NOLOCK)"
                ExecuteDataset(sSql, "M_SystemSetting", lds)

                ' Both branches build the same name: the folder, then company name, year and a
                ' minute-resolution timestamp in yyyyMMddHHmm form, with an .xml extension. Two
                ' exports in the same minute write to the same file name.
                If inForm.txtLocation.Text = Application.StartupPath & sPath Then
                    sFileName = inForm.txtLocation.Text & "\" & gCompanyName & "-" & gCurrentYear & "-" & Date.Now.ToString("yyyyMMddHHmm") & ".xml"
                Else
                    sFileName = inForm.txtLocation.Text & "\" & gCompanyName & "-" & gCurrentYear & "-" & Date.Now.ToString("yyyyMMddHHmm") & ".xml"
                End If

                ' WriteSchema puts the table definitions, including the keys that ExecuteDataset
                ' adds with AddWithKey, in the file ahead of the data. A reader can then rebuild
                ' the tables with the same structure.
                lds.WriteXml(sFileName, XmlWriteMode.WriteSchema)

                ' Encryption rewrites the file already saved on disk, so the plain XML exists
                ' briefly before it is replaced.
                If inForm.chkSetPassword.Checked = True Then Encrypt(sFileName, inForm.txtPassword.Text)

                'Audit Trail
                With inForm
                    If clsExtended.gf_AuditTrialInsert(.Name, sFileName, "", "", "", "", "", "", "", "", "", "", "", "Process", False) = False Then
                        Return False
                    End If
                End With


                gclsError.gf_ErrorHandler("ExportSuccess",
                                           MessageBoxButtons.OK, MessageBoxIcon.Information, True)

                ' The bar goes back to zero only after a successful run. After an exception it
                ' stays where it stopped.
                inForm.ProgressBar.Value = 0
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Appends one DataTable per exported table to lExportDataset, named after the source table.
    ''' ProgressBar may be Nothing. Exceptions are rethrown so the caller's handler reports them.
    ''' </summary>
    Sub gs_ExportData(ByRef ProgressBar As ProgressBar, ByRef lExportDataset As DataSet)

        Dim lds As DataSet
        Dim sSql As String
        Try
            'Merge Data from all table
            sSql = "SELECT name FROM sys.all_objects WITH (NOLOCK) " & _
                   "WHERE type ='U' AND " & _
                   "      name NOT IN ('trace_xe_action_map', 'trace_xe_event_map', 'Temp_Rpt_QuanliyingSummary', 'sysdiagrams', " & _
                   "                   'M_SystemSetting', 'M_SystemNetwork', 'Sys_SystemPatch', 'Sys_Audit_Trial', " & _
                   "                   'Sys_AuditTrial_GroupFile', 'Sys_Report_Main', 'Sys_Report_Detail', 'Sys_UserPrivilege_Main', " & _
                   "                   'Sys_UserPrivilege_Sub', 'Sys_UserPrivilege_Detail', 'M_SystemParameter', 'M_SystemNetwork', " & _
                   "                   'M_SystemAccCode', 'M_Menu', 'M_Reports', 'M_TableSequence', 'M_User', 'M_UserGroup', " & _
                   "                   'M_UserGroup_Details', 'M_New_GroupAccess', 'M_New_UserGroup', 'M_GroupAccess', " & _
                   "                   'M_UserGroup_Access') ORDER BY name"
            'Get All Table
            lds = clsConnection.gf_ExecuteDataset(sSql)

            ' The bar's maximum is the number of tables, and it advances by one per table. For
            ' example, 40 tables means 40 steps.
            With lds.Tables(0)
                If Not ProgressBar Is Nothing Then
                    ProgressBar.Maximum = .Rows.Count
                End If
                'Execute each command from SQL Statement, to export data from all existing table
                For i As Integer = 0 To .Rows.Count - 1

                    ' These detail tables are filtered by joining to their main table on the
                    ' shared entry code. The company filter then applies through that join. Any
                    ' other table is filtered directly on its own CompanyID column.
                    If .Rows(i)(0) = "Trx_AR_Entry_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_Entry_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_Entry_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"

                    ElseIf .Rows(i)(0) = "Trx_AR_CAEntry_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_CAEntry_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_CAEntry_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    ElseIf .Rows(i)(0) = "Trx_AR_Transfer_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_Transfer_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_Transfer_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    ElseIf .Rows(i)(0) = "Trx_AR_Disposal_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_Disposal_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_Disposal_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    ElseIf .Rows(i)(0) = "Trx_AR_HPEntry_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_HPEntry_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_HPEntry_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    ElseIf .Rows(i)(0) = "Trx_AR_EquityComponents_Details" Then
                        sSql = "SELECT A.* FROM Trx_AR_EquityComponents_Details A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_EquityComponents_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_EquityComponents_Code = B.Fin_AR_EquityComponents_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    ElseIf .Rows(i)(0) = "Trx_AR_FLEntry_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_FLEntry_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_FLEntry_Main B WITH (NOLOCK) " & _
                               "ON      A.Fin_AR_FLEntry_Code = B.Fin_AR_FLEntry_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"

                    ElseIf .Rows(i)(0) = "Trx_AR_FLPayment_Entry_Detail" Then
                        sSql = "SELECT A.* FROM Trx_AR_FLPayment_Entry_Detail A WITH (NOLOCK) " & _
                               "INNER JOIN Trx_AR_FLPayment_Entry_Main B WITH (NOLOCK) " & _
                                "ON      A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                               "WHERE CompanyID = '" & gCompanyID & "'"
                    Else
                        ' The table name comes from sys.all_objects and is used unquoted. Every
                        ' table that reaches this branch must have a CompanyID column, or the
                        ' query fails and the export stops.
                        sSql = "SELECT * FROM " & .Rows(i)(0) & " WHERE CompanyID='" & gCompanyID & "'"
                    End If

                    ' The source table name becomes the DataTable name, so each table appears
                    ' under its own element in the XML.
                    ExecuteDataset(sSql, .Rows(i)(0), lExportDataset)
                    If Not ProgressBar Is Nothing Then
                        ProgressBar.Increment(1)
                    End If

                Next

            End With

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when the folder already exists. When the folder is missing, it creates it and
    ''' grants Everyone read access.
    ''' </summary>
    Public Function CheckFolderExists(ByVal sDBPath As String)

        ' Purpose   : To check the file path exists or not
        ' Input     : sDBPath, Location of DB file
        ' Output    : Yes (True) / No (False)
        ' Date      : 14 February 2008
        ' Changes   : None

        ' Check folder exist or not
        If Not System.IO.Directory.Exists(sDBPath) Then
            Try
                System.IO.Directory.CreateDirectory(sDBPath)
                AddDirectorySecurity(sDBPath, "Everyone", FileSystemRights.Read, AccessControlType.Allow)

                Return True
            Catch ex As Exception
                Dim Str As String
                Dim strMsg As System.Exception
                strMsg = ex
                Str = strMsg.ToString
                ' The folder stays made when only its access rule fails (folder ACLs are Windows-only).
                Return System.IO.Directory.Exists(sDBPath)
            End Try
        Else
            Return True
        End If

    End Function 'CheckFolderExists

    ''' <summary>
    ''' Reads the folder's current access list and appends one rule to it, leaving existing rules in
    ''' place. The rule applies to the folder itself only, because no inheritance flags are given.
    ''' </summary>
    Private Sub AddDirectorySecurity(ByVal FileName As String, ByVal Account As String, ByVal Rights As FileSystemRights, ByVal ControlType As AccessControlType)
        ' Create a new DirectoryInfo object.
        Dim dInfo As New System.IO.DirectoryInfo(FileName)

        ' Get a DirectorySecurity object that represents the 
        ' current security settings.
        Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()

        ' Add the FileSystemAccessRule to the security settings. 
        dSecurity.AddAccessRule(New FileSystemAccessRule(Account, Rights, ControlType))

        ' Set the new access settings.
        dInfo.SetAccessControl(dSecurity)
    End Sub

    ''' <summary>
    ''' Opens a new connection for each call and always closes it in Finally, even when Fill throws.
    ''' Rows land in ds under sTblName.
    ''' </summary>
    Public Sub ExecuteDataset(ByVal strSql As String, ByVal sTblName As String, ByRef ds As DataSet)
        Dim dCmd As New SqlCommand
        Dim dConn As New SqlConnection(clsConnection.strConnection)
        Dim dDAdapter As SqlDataAdapter = Nothing

        Try
            dConn.Open()
            dCmd.Connection = dConn
            dCmd.CommandText = strSql
            dCmd.CommandType = CommandType.Text
            dDAdapter = New SqlDataAdapter(dCmd)
            ' AddWithKey makes Fill bring primary key information into the DataTable schema as
            ' well as the columns.
            dDAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

            dDAdapter.Fill(ds, sTblName)

        Finally
            If Not dDAdapter Is Nothing Then dDAdapter.Dispose()
            dConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the NewDataSet root element of the saved file with an XML Encryption EncryptedData
    ''' element, using Triple DES in CBC mode. The key is built from the password as normalised by
    ''' CheckPassword.
    ''' </summary>
    Private Sub Encrypt(ByVal sLocation As String, ByVal sPassword As String)
        ' Create a XmlDocument object and load a document.
        Dim xmlDoc As New XmlDocument
        ' Create an EncryptedXml object.
        Dim exml As New EncryptedXml(xmlDoc)
        ' Create an encryption key.
        Dim key As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
        Dim UE As New UTF8Encoding

        Dim ed As New EncryptedData()

        Try
            ' A load failure is only written to the console. The steps below then run against an
            ' empty document.
            xmlDoc.Load(sLocation)
        Catch e As Exception
            Console.WriteLine(e.Message)
        End Try

        sPassword = CheckPassword(sPassword)

        ' A Visual Basic array is declared with its upper bound, so this holds Length + 1 = 24
        ' bytes, the Triple DES key size. With 23 single-byte characters, the last byte stays
        ' zero.
        Dim bytes(sPassword.Length) As Byte
        UE.GetBytes(sPassword, 0, sPassword.Length, bytes, 0)
        key.Key = bytes
        ' Designate that section for encryption through "Element"
        Dim elementToEncrypt As XmlElement = xmlDoc.SelectSingleNode("/NewDataSet")

        ' With False, the whole element, tags included, is encrypted rather than only its content.
        ' The type URI set next must match that choice.
        Dim encryptedElement As Byte() = exml.EncryptData(elementToEncrypt, key, False)
        ed.Type = "http://www.w3.org/2001/04/xmlenc#Element"
        ' Specify an encryption method.
        ' Using Triple DES for encryption
        ed.EncryptionMethod = New EncryptionMethod("http://www.w3.org/2001/04/xmlenc#tripledes-cbc")
        ' Add the encrypted element data to the EncryptedData object.
        ed.CipherData = New CipherData
        ' Populating CipherData with encrypted element value
        ed.CipherData.CipherValue = encryptedElement
        ' Replace the element with the encrypted content.
        EncryptedXml.ReplaceElement(elementToEncrypt, ed, False)

        'Then save the encrypted xml file
        Try
            xmlDoc.Save(sLocation)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Forces the password to exactly 23 characters. Longer input is cut to its first 23
    ''' characters. Shorter input is padded with the first digit of each counter value. For example,
    ''' "abc" gains 20 characters, "0123456789" then "1111111111", giving "abc01234567891111111111".
    ''' </summary>
    Friend Shared Function CheckPassword(ByVal sPassword As String) As String
        If sPassword.Length > 23 Then
            sPassword = sPassword.Substring(0, 23)
        ElseIf sPassword.Length < 23 Then
            Dim iLength As Integer = 23 - sPassword.Length
            For iCnt As Integer = 0 To iLength - 1
                sPassword = sPassword & iCnt.ToString.Substring(0, 1)
            Next
        End If

        Return sPassword
    End Function

    ''' <summary>
    ''' Returns False, after a warning, when M_SystemNetwork holds any row for this company whose
    ''' LogInKey differs from the current activation key. It also returns False on any error, and
    ''' returns True otherwise.
    ''' </summary>
    Public Function gf_ValidateBackUp() As Boolean

        Dim ListCnt As Integer
        Dim sSQL As String
        Dim sLoginKey As String
        Try
            gf_ValidateBackUp = True

            Dim lds As New DataSet
            ListCnt = 0

            sLoginKey = gActivationKey
            ' Single quotes are doubled so the key can sit inside the SQL string literal.
            sLoginKey = sLoginKey.Replace("'", "''")

            sSQL = "SELECT COUNT(*) FROM M_SystemNetwork WITH (NOLOCK) WHERE LogInKey <> '" & sLoginKey & "' AND CompanyID = '" & gCompanyID & "'"
            lds = clsConnection.gf_ExecuteDataset(sSQL)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' COUNT(*) always yields exactly one row, so reading Rows(0) is safe
                        ' whenever the query returns a table.
                        ListCnt = .Rows(0)(0)
                    End With
                End If
            End With
            'Error Validate when Get Data from M_SystemNetwork table more than 1
            If ListCnt <> 0 Then
                'No Force Backup
                gclsError.gf_ErrorHandler("NoForceBackup",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning, True)

                gf_ValidateBackUp = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_ValidateBackUp = False
        End Try

    End Function

End Class
