Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Closes every message box the code under test opens and keeps its text, so that an unexpected
''' box fails the test instead of waiting for a click.
''' </summary>
Public Class MessageBoxCatcher
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Public Sub New()
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                Dim fld As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Texts.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    Public Sub AssertNone()
        Xunit.Assert.True(Texts.Count = 0, "message boxes: " & String.Join(" | ", Texts))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class
