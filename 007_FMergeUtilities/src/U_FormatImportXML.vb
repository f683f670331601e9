''' <summary>
''' A form that takes an XML file path and an optional password, then passes itself and its progress
''' bar to a helper object that runs the import. The constructor gives the helper the connection and
''' error objects before the Load handler initializes the form through it. Every message is shown
''' through the helper's error handler by key.
''' </summary>
Public Class U_FormatImportXML

    Private pclsUFormatImportXML As New clsUFormatImportXML


    Public Sub New(ByVal clsConnection As Object, ByVal clsError As Object)
        InitializeComponent()
        ' These are set in the constructor so they exist before Load runs and before any toolbar
        ' click calls gclsError.
        pclsUFormatImportXML.clsConnection = clsConnection
        pclsUFormatImportXML.gclsError = clsError
    End Sub


    Private Sub U_FormatImportXML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call pclsUFormatImportXML.gf_IntializeForm(Me)
    End Sub


    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            txtLocation.Text = OpenFileDialog.FileName()
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportToolStripButton.Click, CloseToolStripButton.Click
        ' Dispatch uses the late-bound control name, so renaming either button silently skips its
        ' branch.
        Select Case sender.name
            Case "ImportToolStripButton"
                ' A password is needed only when the checkbox is ticked; an empty one stops here,
                ' before any path checks.
                If chkSetPassword.Checked And txtPassword.Text = "" Then
                    pclsUFormatImportXML.gclsError.gf_ErrorHandler("ImportPasswordReq", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ' An empty path reports "SelectFile" and a missing file reports "InvalidFile",
                    ' so ImportData runs only on an existing file.
                    If txtLocation.Text <> "" Then
                        If System.IO.File.Exists(txtLocation.Text) Then
                            If Not pclsUFormatImportXML.ImportData(Me, ProgressBar) Then
                                pclsUFormatImportXML.gclsError.gf_ErrorHandler("XMLUpgradeFailed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                pclsUFormatImportXML.gclsError.gf_ErrorHandler("XMLUpgradeSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' The bar is reset only on success; after a failure it keeps its
                                ' last value.
                                ProgressBar.Value = 0
                            End If

                        Else
                            pclsUFormatImportXML.gclsError.gf_ErrorHandler("InvalidFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        pclsUFormatImportXML.gclsError.gf_ErrorHandler("SelectFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Case "CloseToolStripButton"
                Me.Close()
        End Select
    End Sub

    Private Sub chkSetPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSetPassword.CheckedChanged
        ' The password box is editable only while the checkbox is ticked.
        If chkSetPassword.Checked Then
            txtPassword.Enabled = True
        Else
            txtPassword.Enabled = False
        End If
    End Sub
End Class
