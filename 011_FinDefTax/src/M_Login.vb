''' <summary>
''' Log-in screen: user ID and password, and the server or standalone version label. The checks
''' are clsLogin's: the network seat count, the database version, then the user.
''' </summary>
Public Class M_Login

    Private Sub M_Login_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        gclsLogin.gf_IntializeForm(txtVersion)
        txtUserID.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If gclsLogin.gf_NetworkCount() Then
            If gclsLogin.gf_NetworkVersion(Me) Then
                ' On success this hides the log-in and shows the company selection.
                gclsLogin.gf_RetrieveRecord(Me, txtUserID.Text, txtPassword.Text)
                If Not Me.Visible Then
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaving the log-in leaves the program (mdiMain logs out when it closes).
        mdiMain.Close()
    End Sub

End Class
