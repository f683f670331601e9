''' <summary>
''' Lets the user export a template file: on load the shared helper sets up the form, and the window
''' caption decides whether the Qualifying or Capital Allowance radio button is fixed and hidden or
''' left for the user. On show, a view-permission check closes the form if it fails. Browse fills
''' the folder, and Generate checks process permission and non-empty inputs before passing the whole
''' form to ExportData.
''' </summary>
Public Class T_GenerateTemplate
    Private pclsGenerateTemplate As New clsGenerateTemplate

    Private Sub T_GenerateTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsGenerateTemplate.gf_IntializeForm(Me)
        Call pclsGenerateTemplate.gf_SetMaxlength(Me, "", Nothing)
        ' The caption must match exactly; any other caption shows both buttons with Qualifying
        ' preselected.
        If Me.Text = "Generate Template (Qualifying and Non Qualifying)" Then
            Me.rdbtnQ.Checked = True
            Me.rdbtnCAD.Checked = False
            Me.rdbtnQ.Visible = False
            Me.rdbtnCAD.Visible = False
        ElseIf Me.Text = "Generate Template (Capital Allowance)" Then
            Me.rdbtnQ.Checked = False
            Me.rdbtnCAD.Checked = True
            Me.rdbtnQ.Visible = False
            Me.rdbtnCAD.Visible = False
        Else
            Me.rdbtnQ.Visible = True
            Me.rdbtnCAD.Visible = True
            Me.rdbtnQ.Checked = True
            Me.rdbtnCAD.Checked = False
        End If
    End Sub

    Private Sub T_GenerateTemplate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Closing goes through ToolBar_Click, so a denied user leaves by the same path as the
        ' Close button.
        If gf_ValidateAllowViewForm("SingleSetupTranx", UserGroupId, False) = False Then
            Call ToolBar_Click(Me.CloseToolStripButton, e)
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If Me.FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtLocation.Text = Me.FolderBrowserDialog.SelectedPath
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GenerateToolStripButton.Click, CloseToolStripButton.Click
        ' The branch is chosen by the sender's control name, so renaming a toolbar button makes
        ' its click do nothing.
        Select Case sender.name
            Case "GenerateToolStripButton"
                If gf_ValidateAllowProcessForm("SingleSetupTranx", UserGroupId) = True Then
                    ' Either field being empty stops the export.
                    If Me.txtFileName.Text = "" Or Me.txtLocation.Text = "" Then
                        Call gclsError.gf_ErrorHandler("InvalidFileName", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                        Exit Sub
                    Else
                        Call pclsGenerateTemplate.ExportData(Me)
                    End If
                End If
            Case "CloseToolStripButton"
                Call gf_CloseForm(Me, Modified.Clean)
        End Select
    End Sub
End Class
