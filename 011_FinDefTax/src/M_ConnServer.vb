''' <summary>
''' Company selection's "Connect Server" when FMerge_theme.xml names no server: connects the program
''' to the database server given here and keeps it in that file.
''' </summary>
Public Class M_ConnServer

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sConnection As String

        If txtServerName.Text.Trim = "" Then
            gclsError.gf_ErrorHandler("ServerBlank", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
            Exit Sub
        End If
        ' The catalog name comes from gclsConnection; unlike the server name, the user ID and
        ' password are used untrimmed.
        sConnection = "Data Source=" & txtServerName.Text.Trim & ";Initial Catalog=" & gclsConnection.strDbFilename & ";User ID=" & txtUserId.Text & ";Password=" & txtPassword.Text
        ' The connection is tested before anything is stored, so a failure leaves the saved server
        ' information and myServer unchanged.
        If Not gclsConnection.CheckConnectionString(sConnection) Then
            gclsError.gf_ErrorHandler("NoConn", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            Exit Sub
        End If
        ' The globals change only when saving succeeds; otherwise the form stays open for another
        ' try.
        If gclsConnection.gf_SaveServerInfomation(True, txtServerName.Text.Trim, txtUserId.Text, txtPassword.Text) Then
            myServer.IsNetwork = True
            myServer.ServerName = txtServerName.Text.Trim
            myServer.UserId = txtUserId.Text
            myServer.UserPassword = txtPassword.Text
            clsConnection.strConnection = sConnection
            Connser = 0
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
