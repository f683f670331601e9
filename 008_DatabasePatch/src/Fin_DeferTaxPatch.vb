' Windows form that lets the user choose an install folder and run the deferred tax patch against
' it. On load it applies the default folder and locks the folder controls. The checkbox switches
' between that default and a folder the user types or browses to. Patching goes ahead only when
' the chosen folder holds FinDefTax.exe, and the connection string is built before the form is
' handed to the patch class.
Option Explicit On

Imports System.IO
Public Class Fin_DeferTaxPatch

    Dim pclsFinDeferTaxPatch As New clsFinDeferTaxPatch
    Dim strDefLocation = "C:\Program Files\Mimetia Technologies\FinDeferTax"

    Private Sub btnPatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatch.Click
        Try
            ' Checks for the executable so that a wrong folder is reported to the user instead of
            ' being patched.
            If File.Exists(txtLocation.Text & "\FinDefTax.exe") Then
                Cursor.Current = Cursors.WaitCursor
                ' Must run before the patch, since database connections are opened from the string
                ' this builds.
                Call gclsConnection.LoadConnectionInfomation(txtLocation.Text)
                Call pclsFinDeferTaxPatch.PatchApplication(Me)
                Cursor.Current = Cursors.Default
            Else
                Call gclsError.gf_ErrorHandler("InvalidLocation", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch e1 As Exception
            Call gclsError.gf_ErrorHandler(e1, True)
        End Try
    End Sub

    Private Sub Fin_DeferTaxPatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call gf_ApplicationMain()
        txtLocation.Enabled = False
        btnBrowse.Enabled = False
        ' If the box was unchecked, this raises CheckedChanged, which applies the same locked
        ' default.
        chkDefault.Checked = True
        txtLocation.Text = strDefLocation
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocation.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    Private Sub chkDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        If chkDefault.Checked = True Then
            ' Re-checking throws away any browsed path. Unchecking keeps the current text as a
            ' starting point.
            txtLocation.Text = strDefLocation
            txtLocation.Enabled = False
            btnBrowse.Enabled = False
        Else
            txtLocation.Enabled = True
            btnBrowse.Enabled = True
        End If
    End Sub
End Class
