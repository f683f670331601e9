Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Busy indicator: a ring of segments with one bright segment moving round, one step every
''' AutoIncrementFrequency milliseconds; TransistionSegment segments behind it fade out.
''' </summary>
Public Class FMerge_CircularProgress
    Inherits System.Windows.Forms.UserControl

    Private Const SegmentCount As Integer = 12
    Private WithEvents tmrProgress As Timer
    Private dblFrequency As Double = 100
    Private intTransition As Integer = 3
    Private intPosition As Integer = 0

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        tmrProgress = New Timer
        tmrProgress.Interval = CInt(dblFrequency)
    End Sub

    Public Property AutoIncrementFrequency() As Double
        Get
            Return dblFrequency
        End Get
        Set(ByVal Value As Double)
            dblFrequency = Value
            tmrProgress.Interval = Math.Max(1, CInt(Value))
        End Set
    End Property

    Public Property TransistionSegment() As Integer
        Get
            Return intTransition
        End Get
        Set(ByVal Value As Integer)
            intTransition = Math.Max(0, Math.Min(SegmentCount - 1, Value))
        End Set
    End Property

    ' It turns while it is shown.
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        tmrProgress.Enabled = Me.Visible AndAlso Not Me.DesignMode
    End Sub

    Private Sub tmrProgress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick
        intPosition = (intPosition + 1) Mod SegmentCount
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim size As Integer = Math.Min(Me.Width, Me.Height) - 4
        If size <= 4 Then Exit Sub
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim rect As New Rectangle((Me.Width - size) \ 2, (Me.Height - size) \ 2, size, size)
        Dim sweep As Single = 360.0F / SegmentCount
        Using pen As New Pen(Color.LightGray, Math.Max(2, size \ 6))
            For i As Integer = 0 To SegmentCount - 1
                Dim behind As Integer = (intPosition - i + SegmentCount) Mod SegmentCount
                If behind <= intTransition Then
                    pen.Color = Color.FromArgb(255 - behind * (200 \ (intTransition + 1)), Me.ForeColor)
                Else
                    pen.Color = Color.LightGray
                End If
                e.Graphics.DrawArc(pen, rect, i * sweep - 90, sweep - 4)
            Next
        End Using
    End Sub

End Class
