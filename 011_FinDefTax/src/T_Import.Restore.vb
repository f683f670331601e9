Partial Public Class T_Import

    Private pclsImport As New clsImport

    ''' <summary>
    ''' Runs only with the BackUp process right, and the form closes only when gf_ImportData returns
    ''' True, so it stays open after a failure.
    ''' </summary>
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        If Not gf_ValidateAllowProcessForm("BackUp", UserGroupId) Then
            Exit Sub
        End If
        If pclsImport.gf_ImportData(Me, txtLocation.Text, txtPassword.Text, CreateNewCo) Then
            Me.Close()
        End If
    End Sub

End Class
