Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Panel painted with a gradient from BackColor to BackColor2, with rounded corners
''' (Curvature) and an optional border colour.
''' </summary>
Public Class FMerge_Panel
    Inherits System.Windows.Forms.Panel

    Private clrBackColor2 As Color = Color.Empty
    Private clrBorderColor As Color = Color.Empty
    Private intCurvature As Integer = 0
    Private enmGradientMode As LinearGradientMode = LinearGradientMode.Vertical

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Public Property BackColor2() As Color
        Get
            Return clrBackColor2
        End Get
        Set(ByVal Value As Color)
            clrBackColor2 = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return clrBorderColor
        End Get
        Set(ByVal Value As Color)
            clrBorderColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(0)> _
    Public Property Curvature() As Integer
        Get
            Return intCurvature
        End Get
        Set(ByVal Value As Integer)
            intCurvature = Math.Max(0, Value)
            Me.Invalidate()
        End Set
    End Property

    Public Property GradientMode() As LinearGradientMode
        Get
            Return enmGradientMode
        End Get
        Set(ByVal Value As LinearGradientMode)
            enmGradientMode = Value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        Dim rect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = RoundedPath(rect, intCurvature)
            gf_FillGradient(e.Graphics, path, rect, Me.BackColor, clrBackColor2, enmGradientMode)
            If Not clrBorderColor.IsEmpty Then
                Using pen As New Pen(clrBorderColor)
                    e.Graphics.DrawPath(pen, path)
                End Using
            End If
        End Using
    End Sub

    Friend Shared Function RoundedPath(ByVal rect As Rectangle, ByVal curve As Integer) As GraphicsPath
        Dim path As New GraphicsPath
        ' The curvature is the corner diameter, at most the shorter side.
        Dim d As Integer = Math.Min(curve, Math.Min(rect.Width, rect.Height))
        If d <= 1 Then
            path.AddRectangle(rect)
        Else
            path.AddArc(rect.X, rect.Y, d, d, 180, 90)
            path.AddArc(rect.Right - d, rect.Y, d, d, 270, 90)
            path.AddArc(rect.Right - d, rect.Bottom - d, d, d, 0, 90)
            path.AddArc(rect.X, rect.Bottom - d, d, d, 90, 90)
            path.CloseFigure()
        End If
        Return path
    End Function

    ' With no second colour (Color.Empty) the first colour fills alone.
    Friend Shared Sub gf_FillGradient(ByVal g As Graphics, ByVal path As GraphicsPath, ByVal rect As Rectangle, ByVal color1 As Color, ByVal color2 As Color, ByVal mode As LinearGradientMode)
        If color2.IsEmpty OrElse color1 = color2 Then
            Using br As New SolidBrush(color1)
                g.FillPath(br, path)
            End Using
        Else
            Using br As New LinearGradientBrush(New Rectangle(rect.X, rect.Y, rect.Width + 1, rect.Height + 1), color1, color2, mode)
                g.FillPath(br, path)
            End Using
        End If
    End Sub

End Class
