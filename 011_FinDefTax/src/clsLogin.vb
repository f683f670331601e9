Imports System.Data.SqlClient

''' <summary>
''' Handles sign-in: license and server settings come from XML files in the startup folder,
''' credentials are checked against M_User, the session is recorded in M_SystemNetwork, and in
''' network mode the file version is checked against the database version.
''' </summary>
Public Class clsLogin
    Inherits clsData

    ''' <summary>
    ''' Holds the stored password of the last matching M_User row. CheckPassword assigns it only
    ''' when a row is found, so a failed lookup leaves the earlier value in place. An unset value
    ''' compares as an empty string in VB.
    ''' </summary>
    Public ComparePwd As String
    ''' <summary>
    ''' Filled by gf_LoadSecurity, which gf_NetworkCount calls.
    ''' </summary>
    Public myLicenseStructure As LicenseStructure = New LicenseStructure
    ''' <summary>
    ''' Filled by gf_LoadServerStandAlone, which gf_IntializeForm(TextBox) calls. Until then
    ''' IsNetwork is False, so gf_NetworkVersion skips its check.
    ''' </summary>
    Public myServerStandAlone As ServerStandAlone = New ServerStandAlone
    Public Structure LicenseStructure
        Public CompanyName As String
        Public CompanyRegister As String
        Public RegisterUser As String
        Public RegisterEmail As String
        Public RegisterUnique As String
        Public RegisterKey As String
        Public ProductID As String
        Public TrialVersion As Boolean
        Public ActivationKey As String
    End Structure

    Public Structure ServerStandAlone
        Public IsNetwork As Boolean
        Public ServerName As String
        Public UserId As String
        Public UserPassword As String
    End Structure
    ''' <summary>
    ''' Set from the DETVersion column of the license file's M_Version table. gf_NetworkCount must
    ''' run before gf_NetworkVersion, or this value is still unset when the two are compared.
    ''' </summary>
    Private FinVersion As String

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
    ''' <summary>
    ''' The Try only sets the result to True and nothing in it can throw, so this overload returns
    ''' True for any form.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As M_Login) As Boolean
        Try
            gf_Validate = True

        Catch eT As Exception
            gclsError.gf_ErrorHandler(eT, False)
        End Try
    End Function

    ''' <summary>
    ''' Signs in in two steps. CheckPassword fills ComparePwd, and only if that equals the typed
    ''' password is the user row read and the session globals set. The form is then hidden while
    ''' company selection runs.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As M_Login, ByRef UserID As String, ByRef Password As String) As Boolean

        Dim stSQL As String
        Dim oDS As DataSet
        Dim msgResult As DialogResult

        Try
            oDS = New DataSet

            ' The return value is not used; the outcome is read from the ComparePwd field. For
            ' example, if no row matches on the first attempt, ComparePwd is still unset and
            ' compares as "", so any non-empty password goes to InvalidLogin.
            CheckPassword(UserID, Password)
            If ComparePwd <> Password Then
                msgResult = gclsError.gf_ErrorHandler("InvalidLogin", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            Else

                ' Single quotes are doubled so the typed values stay inside the SQL string
                ' literals. NOLOCK reads the row without waiting on locks.
                stSQL = "SELECT LoginId, UserLogin,UserPassword,GroupId, UserName FROM M_User WITH (NOLOCK) WHERE UserLogin ='" & UserID.Replace("'", "''") & "' AND UserPassword='" & Password.Replace("'", "''") & "'"
                oDS = clsConnection.gf_ExecuteDataset(stSQL)
                Dim oDT As DataTable
                oDT = oDS.Tables(0)
                If oDT.Rows.Count > 0 Then
                    ' These globals hold the signed-in user for the rest of the application.
                    gUserKeyIn = UserID
                    gUserPasswrdKeyIn = Password
                    gGroupId = oDT.Rows(0).Item("GroupId")
                    gLoginId = oDT.Rows(0).Item("LoginId")
                    globalModule.gLoginName = oDT.Rows(0).Item("UserName")
                    intLoginId = CInt(gLoginId)
                    Dim SqlActivationKey As String
                    ' gActivationKey holds the ProductID stored by gf_NetworkCount, so that call
                    ' has to come first.
                    SqlActivationKey = gActivationKey
                    SqlActivationKey = SqlActivationKey.Replace("'", "''")
                    ' Ties this login to the M_SystemNetwork row for the key. clsMain.LogoutRemove
                    ' deletes the same row at logout.
                    stSQL = "UPDATE M_SystemNetwork SET LoginId = '" & gLoginId & "' WHERE LogInKey='" & SqlActivationKey & "'"
                    clsConnection.gf_ExecuteDataset(stSQL)
                    inForm.Hide()
                    Dim frmLogin As M_CompanySelection
                    frmLogin = New M_CompanySelection
                    ' ShowDialog blocks here until the company selection form closes.
                    frmLogin.ShowDialog()

                Else
                    msgResult = gclsError.gf_ErrorHandler("InvalidLogin", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    If msgResult = DialogResult.Cancel Then Exit Function
                End If
                oDT = Nothing
            End If
        Catch eT As Exception
            gclsError.gf_ErrorHandler(eT, False)
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored password for the user and password pair, or "" if an exception occurs.
    ''' When no row matches, it returns whatever ComparePwd held before.
    ''' </summary>
    Function CheckPassword(ByVal UserID As String, ByVal sPassword As String) As String
        Dim sSql As String
        Dim oDs As DataSet

        Try
            CheckPassword = ""
            oDs = New DataSet
            sSql = "select UserPassword From M_User WHERE UserLogin ='" & UserID.Replace("'", "''") & "' AND UserPassword='" & sPassword.Replace("'", "''") & "'"
            oDs = clsConnection.gf_ExecuteDataset(sSql)
            Dim oDt As DataTable
            oDt = oDs.Tables(0)
            If oDt.Rows.Count > 0 Then
                ComparePwd = oDt.Rows(0).Item("UserPassword")
            End If
            oDt = Nothing

            CheckPassword = ComparePwd
        Catch eT As Exception
            gclsError.gf_ErrorHandler(eT, False)
            CheckPassword = ""
        End Try
    End Function

    ''' <summary>
    ''' Parses the license XML into a DataSet and copies its fields into myLicenseStructure and
    ''' FinVersion. A missing file makes FileMode.Open throw, which the outer Catch reports, and the
    ''' function then returns False.
    ''' </summary>
    Private Function gf_LoadSecurity() As Boolean
        Dim oDR As DataRow
        Dim stSecretKey As Object
        Dim oDt As Object
        Dim stFileName As String
        Dim oFs As System.IO.FileStream
        Dim oDS As DataSet
        Try
            stSecretKey = New DataTable
            oDt = New DataTable
            oDS = New DataSet
            stFileName = Application.StartupPath & "\" & "LanleTor.lic"
            oFs = New System.IO.FileStream(stFileName, IO.FileMode.Open)
            ' A parse error is only shown, and the code goes on with any tables that were loaded.
            ' If a required table is missing, IndexOf gives -1, Tables(-1) throws, and the outer
            ' Catch handles it.
            Try
                oDS.ReadXml(oFs)
            Catch oExcept As Exception
                MsgBox(oExcept.ToString)
            End Try
            oFs.Close()
            oFs.Dispose()

            stSecretKey = oDS.Tables(oDS.Tables.IndexOf("M_SecurityInformation"))
            Dim i As Integer
            ' Both the row count and the rows come from the DataSet's first table. Each row
            ' overwrites every field, so the last row's values remain.
            For i = 0 To oDS.Tables(0).Rows.Count - 1
                oDR = stSecretKey.DataSet.Tables(0).Rows(i)
                With oDR
                    myLicenseStructure.CompanyName = .Item("CompanyName")
                    myLicenseStructure.CompanyRegister = .Item("CompanyRegister")
                    myLicenseStructure.RegisterUser = .Item("RegisterUser")
                    myLicenseStructure.RegisterEmail = .Item("RegisterEmail")
                    myLicenseStructure.RegisterUnique = .Item("RegisterUnique")
                    myLicenseStructure.RegisterKey = .Item("RegisterKey")
                    myLicenseStructure.ProductID = .Item("ProductID")
                    myLicenseStructure.ActivationKey = .Item("ActivationKey")
                    ' The text is converted implicitly to Boolean, so it must be a value VB
                    ' accepts, such as "True" or "False".
                    myLicenseStructure.TrialVersion = CStr(.Item("TrialVersion"))
                End With
            Next

            oDt = oDS.Tables(oDS.Tables.IndexOf("M_Version"))
            ' As with the license rows, the last M_Version row's DETVersion is the one kept.
            For i = 0 To oDt.Rows.Count - 1
                oDR = oDt.DataSet.Tables("M_Version").Rows(i)
                With oDR
                    FinVersion = .Item("DETVersion")
                End With
            Next
            gf_LoadSecurity = True
        Catch eT As Exception
            MsgBox(eT.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Loads the license and publishes ProductID as gActivationKey. An empty or unset ActivationKey
    ''' returns True without any check; otherwise clsConnection.gf_NetworkCount decides based on the
    ''' ProductID. The result of gf_LoadSecurity is ignored, so a failed load leaves the fields
    ''' empty and gives True.
    ''' </summary>
    Public Function gf_NetworkCount() As Boolean
        Try
            gf_LoadSecurity()
            gActivationKey = myLicenseStructure.ProductID
            If myLicenseStructure.ActivationKey = "" Then
                gf_NetworkCount = True
                Exit Function
            End If
            If clsConnection.gf_NetworkCount(myLicenseStructure.ProductID) = False Then
                gf_NetworkCount = False
                Exit Function
            End If
            gf_NetworkCount = True
        Catch eT As Exception
            ' After an exception is shown, the result stays at its default of False.
            MsgBox(eT.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Reads server settings from the first row of M_MimetiaServer. An empty table leaves the
    ''' structure at its defaults, with IsNetwork False and the names unset.
    ''' </summary>
    Private Function gf_LoadServerStandAlone() As Boolean
        Dim stSecretKey As Object
        Dim stFileName As String
        Dim oFs As System.IO.FileStream
        Dim oDS As DataSet
        Try
            stSecretKey = New DataTable
            oDS = New DataSet
            stFileName = Application.StartupPath & "\" & "FMerge_theme.xml"
            oFs = New System.IO.FileStream(stFileName, IO.FileMode.Open)
            Try
                oDS.ReadXml(oFs)
            Catch oExcept As Exception
                MsgBox(oExcept.ToString)
            End Try
            oFs.Close()
            oFs.Dispose()
            stSecretKey = oDS.Tables(oDS.Tables.IndexOf("M_MimetiaServer"))
            If stSecretKey.Rows.Count > 0 Then
                With stSecretKey.Rows(0)
                    ' Each column is converted implicitly to the field's type, so a value VB
                    ' cannot convert makes the whole load fail.
                    myServerStandAlone.IsNetwork = .Item("IsNetwork")
                    myServerStandAlone.ServerName = .Item("ServerName")
                    myServerStandAlone.UserId = .Item("UserId")
                    myServerStandAlone.UserPassword = .Item("UserPassword")
                End With
            End If
            gf_LoadServerStandAlone = True
        Catch eT As Exception
            MsgBox(eT.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Loads server settings, then labels the version box according to the mode. If the load fails,
    ''' IsNetwork stays False and "Standalone" is shown.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblVersion As TextBox) As Boolean
        Try

            gf_LoadServerStandAlone()
            If myServerStandAlone.IsNetwork = True Then
                lblVersion.Text = "Server Version 3.6.0"
            Else
                lblVersion.Text = "Standalone Version 3.6.0"

            End If

        Catch eT As Exception
            MsgBox(eT.ToString)
        End Try
    End Function

    '------checking Version if Network-----
    Public Function gf_NetworkVersion(ByRef inForm As M_Login) As Boolean
        Dim stSQL As String
        Dim msgResult As DialogResult
        Dim oDs As DataSet
        Try

            ' Only network installs compare versions. Standalone mode, or an empty M_SystemSetting
            ' table, returns True, and any exception returns False without a message.
            If myServerStandAlone.IsNetwork = True Then
                stSQL = "SELECT Fin_Version FROM M_SystemSetting WITH (NOLOCK)"
                oDs = clsConnection.gf_ExecuteDataset(stSQL)
                If oDs.Tables(0).Rows.Count > 0 Then
                    Dim SqlVersion As String
                    SqlVersion = clsExtended.IsDBStrNull(oDs.Tables(0).Rows(0)("Fin_Version"))
                    ' For example, a file version of "3.6" against a database value of "3.5" shows
                    ' InvalidVersion and returns False.
                    If FinVersion <> SqlVersion Then
                        msgResult = gclsError.gf_ErrorHandler("InvalidVersion", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
