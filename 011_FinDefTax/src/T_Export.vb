''' <summary>
''' Form that exports data through a clsExport instance, gated by the "BackUp" permission for
''' viewing and for processing. Load hands the form to that instance for setup. Shown closes the
''' form when viewing is denied. Export runs only after the process-permission check, the password
''' checks and gf_ValidateBackUp all pass.
''' </summary>
Public Class T_Export

    ''' <summary>
    ''' One instance serves both the load-time setup and ExportData, so both act on the same object.
    ''' </summary>
    Dim pclsExport As New clsExport

    Private Sub T_Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsExport.gf_IntializeForm(Me)
        pclsExport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub T_Export_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Denial reuses the Close branch of ToolBar_Click, closing the form as Modified.Clean.
        If gf_ValidateAllowViewForm("BackUp", UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
            Exit Sub
        End If

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Choosing C:\Data gives C:\Data\Export; cancelling keeps the current text.
            txtLocation.Text = FolderBrowserDialog.SelectedPath & "\Export"
        Else
            Exit Sub
        End If

    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToolStripButton.Click, CloseToolStripButton.Click
        ' Branches match on control names, so renaming either button silently disables it.
        Select Case sender.name
            Case "ExportToolStripButton"
                If Not gf_ValidateAllowProcessForm("BackUp", UserGroupId) Then
                    Exit Sub
                End If

                If chkSetPassword.Checked And txtPassword.Text = "" Then
                    gclsError.gf_ErrorHandler("ExportPasswordReq", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    Exit Sub
                End If

                ' This runs whether or not the box is checked, so two empty fields match and
                ' export proceeds.
                If txtPassword.Text = txtConfirm.Text Then
                    With pclsExport
                        If .gf_ValidateBackUp Then
                            .ExportData(Me)
                        End If
                    End With
                Else
                    gclsError.gf_ErrorHandler("ExportConfirmPassword", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    Exit Sub
                End If

            Case "CloseToolStripButton"
                gf_CloseForm(Me, Modified.Clean)
        End Select

    End Sub

    Private Sub chkSetPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSetPassword.CheckedChanged
        ' Disabling leaves any typed text in place.
        If chkSetPassword.Checked = True Then
            txtPassword.Enabled = True
            txtConfirm.Enabled = True
        Else
            txtPassword.Enabled = False
            txtConfirm.Enabled = False
        End If

    End Sub

End Class
