''' <summary>
''' Shown at start when FMerge_theme.xml names no server: registers the database server (network)
''' or the local one (standalone) in that file. The program then closes; it connects on its next start.
''' </summary>
Public Class M_SeverReg

    Private Sub rbtnNetwork_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnNetwork.CheckedChanged
        txtServerName.Enabled = rbtnNetwork.Checked
        txtUserId.Enabled = rbtnNetwork.Checked
        txtPassword.Enabled = rbtnNetwork.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rbtnNetwork.Checked And txtServerName.Text.Trim = "" Then
            gclsError.gf_ErrorHandler("ServerBlank", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
            Exit Sub
        End If
        If gclsConnection.gf_SaveServerInfomation(rbtnNetwork.Checked, txtServerName.Text.Trim, txtUserId.Text, txtPassword.Text) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
