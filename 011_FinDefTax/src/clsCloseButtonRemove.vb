Imports System.Runtime.InteropServices

''' <summary>
''' Takes the Close item (and with it the X button) off a form's system menu, so a screen is left
''' through its own buttons. The system menu is a Windows call; elsewhere the form keeps its button.
''' </summary>
Public Class clsCloseButtonRemove

    Private Const SC_CLOSE As Integer = &HF060
    Private Const MF_BYCOMMAND As Integer = &H0

    <DllImport("user32.dll")> _
    Private Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function RemoveMenu(ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Boolean
    End Function

    Public Shared Sub Disable(ByVal inForm As Form)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            RemoveMenu(GetSystemMenu(inForm.Handle, False), SC_CLOSE, MF_BYCOMMAND)
        End If
    End Sub

End Class
