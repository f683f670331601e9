Imports System.Windows.Forms

''' <summary>
''' A tool's window as the user works it: its fields by name, its buttons, the message boxes it shows read
''' and closed (a question answered with the given button).
''' </summary>
Public Class ToolWindow
    Implements IDisposable

    Public ReadOnly Form As Form
    Public ReadOnly Messages As New List(Of String)
    Private sAnswer As String = ""
    Private WithEvents tmrMessages As New Timer With {.Interval = 100}

    Public Sub New(ByVal frmTool As Form)
        Form = frmTool
        Run(Sub() Form.Show())
    End Sub

    Public Function Field(Of T As Control)(ByVal sName As String) As T
        Return CType(Form.Controls.Find(sName, True)(0), T)
    End Function

    Public Sub Type(ByVal sName As String, ByVal sText As String)
        Field(Of Control)(sName).Text = sText
    End Sub

    ''' <summary>Clicks a button of the window; a question it asks is answered with sReply.</summary>
    Public Sub Click(ByVal sName As String, Optional ByVal sReply As String = "")
        sAnswer = sReply
        Run(Sub() Field(Of Button)(sName).PerformClick())
        sAnswer = ""
    End Sub

    ''' <summary>A step of the window's controller, its messages read and closed.</summary>
    Public Sub Run(ByVal actStep As Action)
        tmrMessages.Start()
        Try
            actStep()
            Application.DoEvents()
        Finally
            tmrMessages.Stop()
        End Try
    End Sub

    Private Sub tmrMessages_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMessages.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If frmOpen IsNot Form AndAlso frmOpen.Visible AndAlso frmOpen.Modal Then
                Dim fiText As Reflection.FieldInfo = frmOpen.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Messages.Add(If(fiText Is Nothing, frmOpen.Text, CStr(fiText.GetValue(frmOpen))))
                Dim btnReply As Button = frmOpen.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = sAnswer)
                If btnReply IsNot Nothing Then
                    btnReply.PerformClick()
                Else
                    frmOpen.Close()
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() Form.Dispose())
        tmrMessages.Dispose()
    End Sub
End Class
