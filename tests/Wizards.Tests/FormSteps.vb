Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What a user does on a wizard page: find a control by its designer name, type into it, press a
''' button; and what the page shows back (the error mark the wizard sets on a control).
''' </summary>
Friend Module FormSteps
    Public Function Ctl(ByVal frm As Form, ByVal sName As String) As Control
        Return frm.Controls.Find(sName, True)(0)
    End Function

    Public Sub Press(ByVal frm As Form, ByVal sName As String)
        CType(Ctl(frm, sName), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Public Sub Type(ByVal frm As Form, ByVal sName As String, ByVal sText As String)
        Ctl(frm, sName).Text = sText
    End Sub

    Public Function ErrorOn(ByVal frm As Form, ByVal sName As String) As String
        Dim ep As ErrorProvider = CType(frm.GetType.GetProperty("ErrorProvider", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm, Nothing), ErrorProvider)
        Return ep.GetError(Ctl(frm, sName))
    End Function
End Module
