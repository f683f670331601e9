''' <summary>
''' The start-up splash: the product and its version, shown modally by mdiMain before anything else
''' runs, closing itself after a moment.
''' </summary>
Public Class SplashFrom

    Private Sub SplashFrom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub tmrSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        tmrSplash.Enabled = False
        Me.Close()
    End Sub

End Class
