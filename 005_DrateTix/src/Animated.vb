''' <summary>
''' A small form that shows a green spinning loading indicator near the bottom-right corner of the
''' primary screen and closes itself once the spinner stops. The spinner is switched off when the
''' form deactivates or is disposed. On each TimerAnimated tick the form checks the spinner and
''' closes if it is inactive. FormOption is the outside switch that shows the form at 80% opacity on
''' top, or hides it.
''' </summary>
Public Class Animated
    Private Sub Animated_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        LoadingCircle1.Active = False
    End Sub

    Private Sub Animated_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LoadingCircle1.Active = False
    End Sub

    Private Sub Animated_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True
            Me.AllowTransparency = True

            With LoadingCircle1
                .Color = Color.Green
                .InnerCircleRadius = 9
                .NumberSpoke = 16
                .OuterCircleRadius = 20
                .RotationSpeed = 100
                .SpokeThickness = 2
                .Active = True
            End With

            ' With a 1920-wide working area and a 200-wide form, X is 1920 - 200 - 10 = 1710, and
            ' Y sits 70 pixels above the bottom of the working area.
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10, Screen.PrimaryScreen.WorkingArea.Height - 70)

        Catch ex As Exception
            ' Any failure while configuring disposes the form rather than leaving a half-set-up
            ' splash on screen.
            Me.Dispose()
        End Try
    End Sub

    Private Sub Animated_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub TimerAnimated_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerAnimated.Tick
        ' Deactivate and Disposed clear Active, so this tick is what actually closes the form
        ' after it loses focus.
        If LoadingCircle1.Active = False Then
            Me.Close()
        End If
    End Sub

    Enum AnimeForm
        ShowForm
        HideForm
    End Enum

    Public WriteOnly Property FormOption() As Animated.AnimeForm
        Set(ByVal value As Animated.AnimeForm)
            If value = Animated.AnimeForm.ShowForm Then
                Me.Opacity = 0.8
                Me.Show()
                Me.BringToFront()
            Else
                Me.Hide()
            End If
        End Set
    End Property

End Class
