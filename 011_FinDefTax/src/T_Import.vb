''' <summary>
''' Restore: reads a backup file written by T_Export (Export\&lt;Company&gt;-&lt;Year&gt;-&lt;time&gt;.xml, encrypted
''' when a password was set) back into the database through clsImport. CreateNewCo is set by the
''' company selection, where the backup comes in as a new company.
''' </summary>
Public Class T_Import

    Public Shared CreateNewCo As Boolean

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        OpenFileDialog.InitialDirectory = Application.StartupPath & "\Export"
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocation.Text = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub T_Import_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The company selection sets CreateNewCo for its own dialog; opened from the menu the restore is over the current company.
        CreateNewCo = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
