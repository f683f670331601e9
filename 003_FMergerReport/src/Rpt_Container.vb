''' <summary>
''' Form that, on load, resizes itself to the primary screen's working area less 5 pixels wide and
''' 80 high.
''' </summary>
Public Class Rpt_Container

    Private Sub Rpt_Container_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 5
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height - 80
    End Sub

End Class
