Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Runs a step of a program's window while the message boxes it shows are read and closed by a
''' timer, as a user would read and close them.
''' </summary>
Public Class MessageWatch
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly frmWindow As Form
    Private WithEvents tmrMessages As New Timer With {.Interval = 200}

    Public Sub New(ByVal frmProgramWindow As Form)
        frmWindow = frmProgramWindow
    End Sub

    Public Sub Run(ByVal actStep As Action)
        tmrMessages.Start()
        Try
            actStep()
        Finally
            tmrMessages.Stop()
            Application.DoEvents()
        End Try
    End Sub

    Private Sub tmrMessages_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMessages.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            ' A window of another thread (a progress window) closes itself.
            If frmOpen IsNot frmWindow AndAlso frmOpen.Visible AndAlso Not frmOpen.InvokeRequired Then
                Messages.Add(MessageText(frmOpen))
                frmOpen.Close()
            End If
        Next
    End Sub

    ''' <summary>The text of a message box: its text fields and labels other than the caption.</summary>
    Private Shared Function MessageText(ByVal frmMessage As Form) As String
        Dim lstText As New List(Of String)
        For Each fiText As FieldInfo In frmMessage.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fiText.FieldType Is GetType(String) Then
                Dim sText As String = CStr(fiText.GetValue(frmMessage))
                If Len(sText) > 0 AndAlso sText <> frmMessage.Text Then lstText.Add(sText)
            End If
        Next
        For Each ctlText As Control In frmMessage.Controls
            If TypeOf ctlText Is Label Then lstText.Add(ctlText.Text)
        Next
        Return String.Join(" ", lstText)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrMessages.Dispose()
    End Sub
End Class
