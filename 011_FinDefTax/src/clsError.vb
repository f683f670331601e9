Option Explicit On
Imports System.Resources
Imports System.Reflection

''' <summary>
''' The program's messages: an exception, or a key of the errorMessage resources, shown in a message
''' box captioned with the product name and version.
''' </summary>
Public Class clsError

    Public Overloads Sub gf_ErrorHandler(ByVal inExeption As Exception, Optional ByVal bDisplayMessage As Boolean = False)
        MessageBox.Show(inExeption.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ' Return the button pressed. A key that the errorMessage resources do not hold is text written by
    ' the caller ("Import failed.") and is shown as it is.
    Public Overloads Function gf_ErrorHandler(ByVal errorKey As String, Optional ByVal msgboxButton As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal msgBoxIncon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal bDisplayMessage As Boolean = True) As DialogResult
        Dim sMessage As String

        sMessage = resourcesError.GetString(errorKey)
        If sMessage = String.Format("[?:{0}]", errorKey) Then
            sMessage = errorKey
        End If
        Return MessageBox.Show(sMessage, Application.ProductName & " " & Application.ProductVersion, msgboxButton, msgBoxIncon)

    End Function

    Public Function gf_GetError(ByVal errorKey As String) As String
        Return resourcesError.GetString(errorKey)
    End Function

    Function gf_DialogResult(ByVal errorKey As String) As DialogResult
        Return MessageBox.Show(resourcesError.GetString(errorKey), Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function

    Public Class resourcesError
        Private Shared gResourcesManager As ResourceManager

        Public Shared Sub InitializeResources()
            Dim assm As Assembly = Assembly.GetExecutingAssembly()
            ' The same resources as My.Resources.errorMessage.
            gResourcesManager = New ResourceManager("FinDefTax.errorMessage", assm)
            gResourcesManager.IgnoreCase = True
        End Sub

        ' Before InitializeResources, or for a key not found, the text is "[?:key]".
        Public Shared Function GetString(ByVal key As String) As String
            Try
                Dim resval As String = gResourcesManager.GetString(key)
                If Nothing = resval Then
                    Throw New Exception()
                End If
                Return resval
            Catch
                Return String.Format("[?:{0}]", key)
            End Try
        End Function

    End Class
End Class
