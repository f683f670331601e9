Imports System.IO

Public Class m_RegisterUser

    ''' <summary>
    ''' Sets up the first wizard step. setMaxlength runs before any typing, so each user-info box is
    ''' capped to its column's schema length. The activation key is copied into txtUniqueKey, and
    ''' pf_SaveRecord later stores that text as ActivationKey.
    ''' </summary>
    Private Sub m_RegisterUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        Me.AllowTransparency = True
        setMaxlength()
        GrpUserInfo.Visible = True
        GrpUserInfo.BackColor = Color.Transparent
        GrpUserInfo.Dock = DockStyle.Fill
        txtUniqueKey.Text = sActivationKey
        ' A trial begins once on this machine: with its trial row there is no second Demo.
        chkDemo.Enabled = Not myLicenseStructure.TrialVersion
    End Sub

    Private Sub btnUserNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserNext.Click
        GrpUserInfo.Visible = False

        GrpActivationOption.Visible = True
        GrpActivationOption.BackColor = Color.Transparent
        GrpActivationOption.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Exactly one branch runs. Online is checked first, then Demo, and anything else, including
    ''' the Support option, falls to manual key entry. The mutually exclusive checkbox handlers keep
    ''' at most one option ticked.
    ''' </summary>
    Private Sub btnActivationNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivationNext.Click
        BtnWebNext.Enabled = False
        BtnWebPrevious.Enabled = True
        GrpActivationOption.Visible = False
        If chkOnline.Checked Then
            'CheckKey Webservice
            GrpWebService.Visible = True
            GrpWebService.BackColor = Color.Transparent
            GrpWebService.Dock = DockStyle.Fill

            ' An empty string from the internet-key lookup counts as failure, and the option panel
            ' is shown again. Any non-empty result moves on to confirmation, with the product key
            ' shown as the activation key, " - ", then sUniqueKey.
            If Len(gclsRegsiterUser.gf_RetrieveInternetKey(Me)) = 0 Then
                BtnWebNext.Enabled = False
                BtnWebPrevious.Enabled = True
                GrpActivationOption.Visible = True
            Else
                GrpConfirmation.Visible = True
                GrpConfirmation.BackColor = Color.Transparent
                GrpConfirmation.Dock = DockStyle.Fill
                txtProductKey.Text = txtUniqueKey.Text & " - " & sUniqueKey
                txtProductKey.Enabled = False
            End If

        ElseIf chkDemo.Checked Then
            ' save record
            pf_SaveRecord()
            'Trial
            GrpCompleteDemo.Visible = True
            GrpCompleteDemo.BackColor = Color.Transparent
            GrpCompleteDemo.Dock = DockStyle.Fill
        Else
            'Manual enter
            txtKey1.Text = ""
            txtKey2.Text = ""
            txtKey3.Text = ""
            txtKey4.Text = ""
            GrpConfirmation.Visible = True
            GrpConfirmation.BackColor = Color.Transparent
            GrpConfirmation.Dock = DockStyle.Fill
            txtProductKey.Text = txtUniqueKey.Text & " - " & sUniqueKey
            txtProductKey.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Text box limits are read from the column MaxLength values in the first table of drSecurity's
    ''' DataSet. That table must already be loaded, or the column lookups fail. The key boxes take 8
    ''' characters each, 32 in all, matching the four 8-character slices BtnSimulateKey makes.
    ''' </summary>
    Private Sub setMaxlength()
        With drSecurity.DataSet.Tables(0)

            txtCompanyName.MaxLength = .Columns("CompanyName").MaxLength
            txtCompanyRegister.MaxLength = .Columns("CompanyRegister").MaxLength
            txtUserName.MaxLength = .Columns("RegisterUser").MaxLength
            txtUserEmail.MaxLength = .Columns("RegisterEmail").MaxLength
            txtUniqueKey.MaxLength = .Columns("RegisterUnique").MaxLength
            txtKey1.MaxLength = 8
            txtKey2.MaxLength = 8
            txtKey3.MaxLength = 8
            txtKey4.MaxLength = 8
        End With
    End Sub

    ''' <summary>
    ''' Replaces this machine's security row and writes the file. The first row whose column 4
    ''' equals sUniqueKey is deleted; Exit For stops after that one match. A new row is then added
    ''' and the whole DataSet is written with its schema to ExportPath. The complete panel is shown
    ''' and the version table is appended. The demo caller shows GrpCompleteDemo afterwards, on top
    ''' of this panel.
    ''' </summary>
    Private Sub pf_SaveRecord(Optional ByVal blnComplete As Boolean = False)
        Dim drRow As DataRow
        drRow = drSecurity.DataSet.Tables(0).NewRow
        For intCount As Integer = 0 To drSecurity.DataSet.Tables(0).Rows.Count - 1
            If drSecurity.DataSet.Tables(0).Rows(intCount).Item(4).ToString = sUniqueKey Then
                drSecurity.DataSet.Tables(0).Rows(intCount).Delete()
                Exit For
            End If
        Next
        With drRow
            .Item("CompanyName") = txtCompanyName.Text
            .Item("CompanyRegister") = txtCompanyRegister.Text
            .Item("RegisterUser") = txtUserName.Text
            .Item("RegisterEmail") = txtUserEmail.Text
            .Item("RegisterUnique") = sUniqueKey
            .Item("ActivationKey") = txtUniqueKey.Text ' System Generated Key
            .Item("RegisterKey") = ""
            ' ProductID is the four key boxes joined in order.
            .Item("ProductID") = txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text
            ' The blnComplete flag is True only from a verified key, and then TrialVersion is
            ' forced False. Otherwise it follows the Demo checkbox.
            If blnComplete Then
                .Item("TrialVersion") = False
            Else
                .Item("TrialVersion") = chkDemo.Checked
            End If
            ' For a trial, ActivationKey holds the current date and time as text in place of the
            ' generated key.
            If chkDemo.Checked Then .Item("ActivationKey") = CStr(Now)
        End With
        drSecurity.DataSet.Tables(0).Rows.Add(drRow)
        drSecurity.WriteXml(ExportPath, XmlWriteMode.WriteSchema)
        GrpConfirmation.Visible = False
        GrpComplete.Visible = True
        GrpComplete.BackColor = Color.Transparent
        GrpComplete.Dock = DockStyle.Fill
        ' This must come after WriteXml, because CreateVersionTable reads back the file just
        ' written.
        CreateVersionTable()
    End Sub

    ''' <summary>
    ''' Saves only when the entered key verifies. A save with True records a full, non-trial
    ''' licence. Any exception is caught and ignored, so the panel simply stays as it was.
    ''' </summary>
    Public Sub BtnConfirmFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmFinish.Click

        Try
            If pf_VerifyLicenseKey() Then
                pf_SaveRecord(True)
            Else
                MessageBox.Show("The product key is your provide is invalid " & vbCrLf & "Please contact your application vendor for confirmation" & vbCrLf & "or log in to " & myApplicationProfile.CompanyWeb & " ", myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The expected input is the application code, then the activation key text, then sUniqueKey,
    ''' joined with no separator. It is checked with MD5 against the 32 characters from the four
    ''' boxes. If an exception is caught, the function ends without a Return and so gives False.
    ''' </summary>
    Private Function pf_VerifyLicenseKey() As Boolean
        Try
            Dim strKeys As String = ""
            strKeys = myApplicationProfile.ApplicationCode & txtUniqueKey.Text & sUniqueKey

            If clsEncryption.SimpleHash.VerifyHash(strKeys, "MD5", txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds a key from the same string pf_VerifyLicenseKey checks and spreads the hash over the
    ''' four boxes. Mid takes characters 1–8, 9–16, 17–24 and 25–32. If the hash is shorter, the
    ''' later boxes get fewer characters or none.
    ''' </summary>
    Private Sub BtnSimulateKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSimulateKey.Click
        Dim strhashKey, strKeys As String
        strKeys = ""
        strKeys = myApplicationProfile.ApplicationCode & txtUniqueKey.Text & sUniqueKey
        strhashKey = clsEncryption.SimpleHash.ComputeHash(strKeys, "MD5", Nothing)
        txtKey1.Text = Mid(strhashKey, 1, 8)
        txtKey2.Text = Mid(strhashKey, 9, 8)
        txtKey3.Text = Mid(strhashKey, 17, 8)
        txtKey4.Text = Mid(strhashKey, 25, 8)
    End Sub
    ''' <summary>
    ''' Restarts the application once the licence has been saved.
    ''' </summary>
    Private Sub BtnCompleteFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCompleteFinish.Click
        Application.Restart()
    End Sub

    Private Sub BtnCheckKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCheckKey.Click
        pf_VerifyLicenseKey()
    End Sub

    ''' <summary>
    ''' Moves from the web-service step to confirmation.
    ''' </summary>
    Private Sub BtnWebNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnWebNext.Click
        GrpWebService.Visible = False
        GrpConfirmation.BackColor = Color.Transparent
        GrpConfirmation.Dock = DockStyle.Fill
        GrpConfirmation.Visible = True
    End Sub


    ''' <summary>
    ''' Reuses btnUserNext_Click to bring back the activation-option panel.
    ''' </summary>
    Private Sub BtnGrpConfirmationBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGrpConfirmationBack.Click
        btnUserNext_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns to the first step and hides every later panel this handler knows about.
    ''' </summary>
    Private Sub BtnGrpActivationOptionBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGrpActivationOptionBack.Click
        GrpUserInfo.Visible = True

        GrpWebService.Visible = False
        GrpConfirmation.Visible = False
        GrpActivationOption.Visible = False
        GrpUserInfo.BackColor = Color.Transparent
        GrpUserInfo.Dock = DockStyle.Fill
    End Sub

    Private Sub BtnWebPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnWebPrevious.Click
        btnUserNext_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving the first step quits the application, with nothing saved.
    ''' </summary>
    Private Sub btnUserback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserback.Click
        Application.Exit()
    End Sub

    Private Sub btnCompleteDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompleteDemo.Click
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Appends an M_Version table to the saved file. The file is read into a fresh DataSet, a
    ''' one-row table with DetVer and patchVer is added, and everything is written back with its
    ''' schema. After this call drSecurity refers to the new version table, not the security table.
    ''' Errors are swallowed, which leaves the file as pf_SaveRecord wrote it.
    ''' </summary>
    Private Sub CreateVersionTable()

        Try
            Dim ds As New DataSet
            Dim sr As FileStream
            sr = New FileStream(ExportPath, FileMode.Open)
            ds.ReadXml(sr)
            sr.Close()
            drSecurity = New DataTable("M_Version")

            Dim udkey As New DataColumn("DETVersion", GetType(System.String))
            drSecurity.Columns.Add(udkey)

            udkey = New DataColumn("PatchVersion", GetType(System.String))
            drSecurity.Columns.Add(udkey)
            Dim udRow As DataRow = drSecurity.NewRow
            udRow.Item("DETVersion") = DetVer
            udRow.Item("PatchVersion") = patchVer
            drSecurity.Rows.Add(udRow)

            ds.Tables.Add(drSecurity)
            ds.WriteXml(ExportPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the three activation options mutually exclusive. Unchecking the others raises their
    ''' own CheckedChanged handlers, but those act only when checked, so the calls do not loop.
    ''' </summary>
    Private Sub chkSupport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSupport.CheckedChanged
        If chkSupport.Checked Then
            chkDemo.Checked = False
            chkOnline.Checked = False
        End If
    End Sub

    Private Sub chkDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDemo.CheckedChanged
        If chkDemo.Checked Then
            chkSupport.Checked = False
            chkOnline.Checked = False
        End If
    End Sub

    Private Sub chkOnline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnline.CheckedChanged
        If chkOnline.Checked Then
            chkDemo.Checked = False
            chkSupport.Checked = False
        End If
    End Sub
End Class
