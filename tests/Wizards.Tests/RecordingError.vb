Imports System.Windows.Forms

''' <summary>
''' The error object the parts are given (late-bound gclsError): records each message key and
''' exception instead of showing a message box, which would block an unattended run.
''' </summary>
Public Class RecordingError
    Public ReadOnly Keys As New List(Of String)
    Public ReadOnly Errors As New List(Of Exception)

    Public Sub gf_ErrorHandler(ByVal inExeption As Exception, Optional ByVal bDisplayMessage As Boolean = False)
        Errors.Add(inExeption)
    End Sub

    Public Function gf_ErrorHandler(ByVal errorKey As String, ByVal msgboxButton As MessageBoxButtons, ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        Keys.Add(errorKey)
        Return DialogResult.OK
    End Function
End Class
