''' <summary>
''' Semi-transparent notification form showing a spinning loading indicator near the bottom-right of
''' the primary screen's working area. Setting FormOption to ShowForm shows it at 80% opacity on
''' top, and any other value hides it. On load it styles the spinner and activates it. Each
''' TimerAnimated tick closes the form once some caller has cleared the spinner's Active flag, and
''' disposal also clears it. Any failure during load disposes the form instead of raising an error.
''' </summary>
Public Class Animated
#Region "Enumerations"
    Public Enum AnimeForm
        ShowForm
        HideForm
    End Enum
#End Region

#Region "Property"
    Public WriteOnly Property FormOption() As AnimeForm
        Set(ByVal value As AnimeForm)
            Select Case value
                Case AnimeForm.ShowForm
                    Me.Opacity = 0.8
                    Me.Show()
                    Me.BringToFront()
                Case Else
                    Me.Hide()
            End Select
        End Set
    End Property
#End Region

#Region "Private Methods"
    Private Sub Animated_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LoadingCircle1.Active = False
    End Sub
    Private Sub Animated_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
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
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10, Screen.PrimaryScreen.WorkingArea.Height - 70)
        Catch ex As Exception
            Me.Dispose()
        End Try
    End Sub
    Private Sub TimerAnimated_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAnimated.Tick
        If Not LoadingCircle1.Active Then
            Me.Close()
        End If
    End Sub
#End Region
End Class
