' Shows error messages and yes/no prompts in message boxes captioned with the product name and
' version. Message keys become text through resourcesError.GetString. That lookup uses a shared
' ResourceManager that InitializeResources must create first; until then each lookup fails inside
' its Try and yields the bracketed key.
Option Explicit On
Imports System.Text
Imports System.Reflection
Imports Microsoft.VisualBasic

Public Class clsError

    ''' <summary>
    ''' Shows the exception's full ToString text, including its type, message and stack trace, with
    ''' only an OK button.
    ''' </summary>
    Overloads Sub gf_ErrorHandler(ByVal inExeption As Exception, Optional ByVal bDisplayMessage As Boolean = False)

        MessageBox.Show(inExeption.ToString, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ' Return error string from key
    Public Overloads Function gf_ErrorHandler(ByVal errorKey As String, ByVal msgboxButton As MessageBoxButtons, ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        Dim dialog As DialogResult
        ' A key with no resource text still shows a box, with the "[?:key]" placeholder; the
        ' caller gets back whichever button was pressed.
        dialog = MessageBox.Show(resourcesError.GetString(errorKey), Application.ProductName & " " & Application.ProductVersion, msgboxButton, msgBoxIncon)
        Return dialog

    End Function

#Region "Openorsaveorcloseorduplicate"

    Overloads Sub gf_ErrorHandler(ByVal s As String)
        MessageBox.Show((s), Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

#Region "gf_GetError"
    Public Class resourcesError

        Shared gResourcesManager As System.Resources.ResourceManager


        Shared Sub InitializeResources()
            Dim assem As Assembly = Assembly.GetExecutingAssembly()


            ' Looks for the DrateTix.Resources resource set in the running assembly; IgnoreCase
            ' lets keys match whatever their letter case.
            gResourcesManager = New System.Resources.ResourceManager("DrateTix.Resources", assem)
            gResourcesManager.IgnoreCase = True
        End Sub

        Public Overloads Shared Function GetString(ByVal key As String) As String

            Try
                Dim s As String
                s = gResourcesManager.GetString(key)

                ' VB string equality treats Nothing and "" as equal, so a missing key and an empty
                ' resource value both fall through to the placeholder.
                If Nothing = s Then

                    Throw New System.Exception()

                Else

                    Return s

                End If
            Catch
                ' For example, key ERR01 with no entry gives "[?:ERR01]"; this also covers a
                ' manager that was never initialized.
                Return String.Format("[?:{0}]", key)

            End Try

        End Function
    End Class

    Public Function gf_GetError(ByVal errorKey As String) As String
        Dim src As String

        src = resourcesError.GetString(errorKey)
        Return src


    End Function
#End Region

#Region "getDialogResult"
    Function gf_DialogResult(ByVal errorKey As String) As DialogResult

        Dim r As DialogResult
        Try
            Dim s As String
            s = resourcesError.GetString(errorKey)
            ' The caption is left empty; if anything throws, the empty Catch lets the function end
            ' and return DialogResult.None.
            r = MessageBox.Show(s, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            Return r

        Catch ex As Exception

        End Try

    End Function

#End Region
End Class
