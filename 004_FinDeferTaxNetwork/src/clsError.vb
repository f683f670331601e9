Option Explicit On
Option Strict On
Imports System.Resources
Imports System.Reflection

Public Class clsError


    ''' <summary>
    ''' Shows the exception message with OK and a stop icon, under a title made of the product name
    ''' and version.
    ''' </summary>
    Public Sub gf_ErrorHandler(ByVal inExeption As Exception, Optional ByVal bDisplayMessage As Boolean = False)
        MessageBox.Show(inExeption.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    ''' <summary>
    ''' Looks up the message text by resource key and returns the button the user pressed, so the
    ''' caller can branch on it.
    ''' </summary>
    Public Function gf_ErrorHandler(ByVal errorKey As String, ByVal msgboxButton As MessageBoxButtons, ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        Dim dialogResult As DialogResult = MessageBox.Show(resourcesError.GetString(errorKey), Application.ProductName & " " & Application.ProductVersion, msgboxButton, msgBoxIncon)

        Return dialogResult
    End Function

    Public Class resourcesError
        Private Shared gResourcesManager As ResourceManager

        ''' <summary>
        ''' Must run before GetString; resource keys are then matched without regard to case.
        ''' </summary>
        Public Shared Sub InitializeResources()
            Dim assm As Assembly = Assembly.GetExecutingAssembly()
            'Setup Resource manager
            gResourcesManager = New ResourceManager("DatabasePatch.Resources", assm)
            'Setup case sensitivity
            gResourcesManager.IgnoreCase = True
        End Sub
        ''' <summary>
        ''' Any failure, including a missing key or an uninitialised manager, returns a marker
        ''' instead of throwing; for example, key E12 gives [?:E12].
        ''' </summary>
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
