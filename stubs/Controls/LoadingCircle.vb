' Stand-in for Microsoft.Tools.LoadingCircle.LoadingCircle (an outside control that cannot be
' had): a ring of spokes that turns while Active. Active is a plain flag that other threads may
' set; the control's own timer reads it.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Microsoft.Tools.LoadingCircle

    Public Class LoadingCircle
        Inherits Control

        Public Enum StylePresets
            MacOSX
            Firefox
            IE7
            Custom
        End Enum

        Private mActive As Boolean
        Private mColor As Color = Color.DarkGray
        Private mInnerRadius As Integer = 5
        Private mOuterRadius As Integer = 11
        Private mNumberSpoke As Integer = 12
        Private mSpokeThickness As Integer = 2
        Private mStylePreset As StylePresets = StylePresets.Custom
        Private mPosition As Integer
        Private WithEvents mTimer As Timer

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            mTimer = New Timer
            mTimer.Interval = 100
            mTimer.Enabled = True
        End Sub

        Public Property Active() As Boolean
            Get
                Return System.Threading.Volatile.Read(mActive)
            End Get
            Set(ByVal value As Boolean)
                ' Writing Active here only sets the flag. The timer keeps ticking from
                ' construction, and nothing is redrawn, so turning it off leaves the last frame on
                ' screen until the next paint. The LoadingCircle control instead starts or stops
                ' its timer in this setter.
                System.Threading.Volatile.Write(mActive, value)
            End Set
        End Property

        Public Property Color() As Color
            Get
                Return mColor
            End Get
            Set(ByVal value As Color)
                mColor = value
                Me.Invalidate()
            End Set
        End Property

        Public Property InnerCircleRadius() As Integer
            Get
                Return mInnerRadius
            End Get
            Set(ByVal value As Integer)
                mInnerRadius = value
                Me.Invalidate()
            End Set
        End Property

        Public Property OuterCircleRadius() As Integer
            Get
                Return mOuterRadius
            End Get
            Set(ByVal value As Integer)
                mOuterRadius = value
                Me.Invalidate()
            End Set
        End Property

        Public Property NumberSpoke() As Integer
            Get
                Return mNumberSpoke
            End Get
            Set(ByVal value As Integer)
                mNumberSpoke = Math.Max(1, value)
                Me.Invalidate()
            End Set
        End Property

        Public Property SpokeThickness() As Integer
            Get
                Return mSpokeThickness
            End Get
            Set(ByVal value As Integer)
                mSpokeThickness = Math.Max(1, value)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>Milliseconds between two steps of the turn.</summary>
        Public Property RotationSpeed() As Integer
            Get
                Return mTimer.Interval
            End Get
            Set(ByVal value As Integer)
                mTimer.Interval = Math.Max(1, value)
            End Set
        End Property

        Public Property StylePreset() As StylePresets
            Get
                Return mStylePreset
            End Get
            Set(ByVal value As StylePresets)
                mStylePreset = value
                ' Only MacOSX changes the look here. Choosing Firefox or IE7 keeps the current
                ' radii, spoke count and thickness, whereas the LoadingCircle control applies its
                ' own set of values for each of those presets.
                If value = StylePresets.MacOSX Then
                    mInnerRadius = 5 : mOuterRadius = 11 : mNumberSpoke = 12 : mSpokeThickness = 2
                End If
                Me.Invalidate()
            End Set
        End Property

        Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            If Me.Active Then
                mPosition = (mPosition + 1) Mod mNumberSpoke
                Me.Invalidate()
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not Me.Active Then Exit Sub
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim center As New PointF(Me.Width / 2.0F, Me.Height / 2.0F)
            For i As Integer = 0 To mNumberSpoke - 1
                Dim angle As Double = 2 * Math.PI * i / mNumberSpoke
                ' The newest spoke is darkest; the ones behind fade out.
                Dim age As Integer = (mPosition - i + mNumberSpoke) Mod mNumberSpoke
                Dim alpha As Integer = 255 - age * (200 \ mNumberSpoke)
                Using pen As New Pen(Color.FromArgb(Math.Max(40, alpha), mColor), mSpokeThickness)
                    pen.StartCap = LineCap.Round
                    pen.EndCap = LineCap.Round
                    e.Graphics.DrawLine(pen, _
                        center.X + CSng(mInnerRadius * Math.Cos(angle)), center.Y + CSng(mInnerRadius * Math.Sin(angle)), _
                        center.X + CSng(mOuterRadius * Math.Cos(angle)), center.Y + CSng(mOuterRadius * Math.Sin(angle)))
                End Using
            Next
        End Sub
    End Class

End Namespace
