' Stand-in for VbPowerPack.BlendPanel / BlendFill (an outside control library that cannot be had):
' a Panel whose background is a two-colour blend, with the members the designers set.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace VbPowerPack

    Public Enum BlendStyle
        Horizontal = 0
        Vertical = 1
        ToCenter = 2
    End Enum

    ''' <summary>The two colours of a blend and its direction.</summary>
    Public Class BlendFill
        Private mStyle As BlendStyle
        Private mStartColor As Color
        Private mFinishColor As Color

        Public Sub New(ByVal style As BlendStyle, ByVal startColor As Color, ByVal finishColor As Color)
            mStyle = style
            mStartColor = startColor
            mFinishColor = finishColor
        End Sub

        Public ReadOnly Property Style() As BlendStyle
            Get
                Return mStyle
            End Get
        End Property

        Public ReadOnly Property StartColor() As Color
            Get
                Return mStartColor
            End Get
        End Property

        Public ReadOnly Property FinishColor() As Color
            Get
                Return mFinishColor
            End Get
        End Property

        Public Sub Fill(ByVal g As Graphics, ByVal rect As Rectangle)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
            Select Case mStyle
                Case BlendStyle.ToCenter
                    ' From the start colour at the edges to the finish colour in the middle.
                    Using path As New GraphicsPath
                        path.AddRectangle(rect)
                        Using br As New PathGradientBrush(path)
                            br.CenterColor = mFinishColor
                            br.SurroundColors = New Color() {mStartColor}
                            g.FillRectangle(br, rect)
                        End Using
                    End Using
                Case Else
                    Dim mode As LinearGradientMode = LinearGradientMode.Horizontal
                    If mStyle = BlendStyle.Vertical Then mode = LinearGradientMode.Vertical
                    Using br As New LinearGradientBrush(rect, mStartColor, mFinishColor, mode)
                        g.FillRectangle(br, rect)
                    End Using
            End Select
        End Sub
    End Class

    Public Class BlendPanel
        Inherits Panel

        Private mBlend As BlendFill

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Blend() As BlendFill
            Get
                Return mBlend
            End Get
            Set(ByVal value As BlendFill)
                mBlend = value
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If mBlend Is Nothing Then
                MyBase.OnPaintBackground(e)
            Else
                mBlend.Fill(e.Graphics, Me.ClientRectangle)
            End If
        End Sub
    End Class

End Namespace
