''' <summary>
''' The sessions logged in to the database (M_SystemNetwork) with their user and company; an
''' administrator kicks one out with the button on its row. Plain toolbar form, as T_Export and
''' T_GenerateTemplate.
''' </summary>
Public Class M_UserLoginTool
    Private pclsUserLoginTool As New clsUserLoginTool

    Private Sub M_UserLoginTool_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsUserLoginTool.gf_IntializeForm(Me)
    End Sub

    Private Sub M_UserLoginTool_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' View rights of the login information tool; without them the form closes as it shows.
        If gf_ValidateAllowViewForm("LoginInfoTool", UserGroupId, False) = False Then
            Call ToolBar_Click(Me.CloseToolStripButton, e)
        End If
    End Sub

    ''' <summary>
    ''' The Kick Out button of a row: the user's own session is refused; another is removed once the
    ''' warning is answered OK, and the list is read again.
    ''' </summary>
    Private Sub dgvUserLoginTool_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUserLoginTool.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If dgvUserLoginTool.Columns(e.ColumnIndex).Name <> "KickOut" Then Exit Sub

        With dgvUserLoginTool.Rows(e.RowIndex)
            If CStr(.Cells("LogInKey").Value) = gActivationKey Then
                gclsError.gf_ErrorHandler("KickOwnSelf", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                Exit Sub
            End If

            If gf_KickOutUserInfo(CStr(.Cells("UserLogin").Value)) = Windows.Forms.DialogResult.OK Then
                pclsUserLoginTool.gf_DeleteRecord(CStr(.Cells("LoginId").Value), CStr(.Cells("CompanyID").Value), CStr(.Cells("LogInKey").Value))
                Call pclsUserLoginTool.gf_IntializeForm(Me)
            End If
        End With
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripButton.Click
        Select Case sender.name
            Case "CloseToolStripButton"
                Call gf_CloseForm(Me, Modified.Clean)
        End Select
    End Sub
End Class
