' Dialog that asks for a password twice and closes on OK only when both entries match and
' gf_PasswordVerification accepts it against Connser. OkCancelMsg is set to 1 on OK and 0 on
' Cancel.
Imports DrateTix
Imports System.Windows.Forms

Public Class M_PasswordVerification

    Private pclsError As New clsError
    Public OkCancelMsg As Integer

    Private Sub M_PasswordVerification_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPassword.Text = ""
        txtConfirmPassword.Text = ""
    End Sub

    ''' <summary>
    ''' Both checks run even after the first fails. Both set their error on txtPassword, so a failed
    ''' password check replaces the mismatch message.
    ''' </summary>
    Private Function Validation() As Boolean
        ErrorProvider.Clear()
        Validation = True
        If (txtPassword.Text <> txtConfirmPassword.Text) Then
            ErrorProvider.SetError(txtPassword, clsError.resourcesError.GetString("InvalidConfirmPassword"))
            Validation = False
        End If
        If (clsExtended.gf_PasswordVerification(Connser, txtPassword.Text) = False) Then
            ErrorProvider.SetError(txtPassword, clsError.resourcesError.GetString("InvalidPassword"))
            Validation = False
        End If
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure the dialog stays open and OkCancelMsg is left unchanged.
        If Validation() = True Then
            OkCancelMsg = 1
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OkCancelMsg = 0
        Me.Close()
    End Sub
End Class
