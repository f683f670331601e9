Option Strict On
Option Explicit On

Imports System.Resources

' The work flow's own error class, in the shape of the new-company wizard's: message texts are read
' from this assembly's errorMessage resources (errorMessage.resx).
Public Class clsError
    Public Sub gf_ErrorHandler( _
        ByVal inExeption As Exception, _
        Optional ByVal bDisplayMessage As Boolean = False)

        ' Shows the exception's full text (type, message and stack trace) in an error box titled
        ' with the product name and version.
        MessageBox.Show(inExeption.ToString, Application.ProductName & " " & Application.ProductVersion, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Function gf_ErrorHandler( _
                    ByVal errorKey As String, _
                    ByVal msgboxButton As MessageBoxButtons, _
                    ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        ' The text comes from resourcesError.GetString, so an unknown key shows its placeholder
        ' rather than failing, and the button the user chose is returned.
        Return MessageBox.Show(resourcesError.GetString(errorKey), _
                    Application.ProductName & " " & Application.ProductVersion, _
                    msgboxButton, msgBoxIncon)
    End Function

    Public Class resourcesError
        Private Shared gResourcesManager As System.Resources.ResourceManager

        Public Shared Sub InitializeResources()
            ' The base name is looked up among this assembly's embedded resources, and
            ' InitializeResources must run before GetString finds any text.
            gResourcesManager = New ResourceManager("Fin_WorkFlow.errorMessage", System.Reflection.Assembly.GetExecutingAssembly)
            gResourcesManager.IgnoreCase = True
        End Sub

        Public Shared Function GetString(ByVal key As String) As String
            Try
                ' If InitializeResources has not run, gResourcesManager is Nothing and this call
                ' throws, so the Catch returns the placeholder.
                Dim retrival As String = gResourcesManager.GetString(key)
                If Nothing = retrival Then
                    Throw New System.Exception
                Else
                    Return retrival
                End If
            Catch
                ' For example, key "SaveFailed" with no entry returns "[?:SaveFailed]".
                Return String.Format("[?:{0}]", key)
            End Try
        End Function

    End Class
End Class
