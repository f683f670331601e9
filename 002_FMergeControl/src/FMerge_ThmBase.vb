Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Common part of the "Thm" controls: a label (LabelText) on the left and the edit control
''' filling the rest, on a gradient from BackColor to BackColor2.
''' </summary>
Public MustInherit Class FMerge_ThmBase
    Inherits System.Windows.Forms.UserControl

    Protected WithEvents lblThm As Label
    Private clrBackColor2 As Color = Color.Empty

    Protected Sub New(ByVal inner As Control)
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        lblThm = New Label
        lblThm.AutoSize = True
        lblThm.BackColor = Color.Transparent
        lblThm.TextAlign = ContentAlignment.MiddleLeft
        Me.Controls.Add(inner)
        Me.Controls.Add(lblThm)
        Me.Size = New Size(250, 27)
    End Sub

    Protected MustOverride ReadOnly Property InnerControl() As Control

    Public Property LabelText() As String
        Get
            Return lblThm.Text
        End Get
        Set(ByVal Value As String)
            lblThm.Text = Value
            Me.PerformLayout()
        End Set
    End Property

    Public Property BackColor2() As Color
        Get
            Return clrBackColor2
        End Get
        Set(ByVal Value As Color)
            clrBackColor2 = Value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        If InnerControl Is Nothing Then Exit Sub
        Dim intLeft As Integer = 3
        If lblThm.Text <> "" Then
            lblThm.Location = New Point(3, Math.Max(0, (Me.Height - lblThm.Height) \ 2))
            intLeft = lblThm.Right + 4
        End If
        Dim intTop As Integer = Math.Max(0, (Me.Height - InnerControl.Height) \ 2)
        If InnerControl.Dock = DockStyle.None Then
            InnerControl.SetBounds(intLeft, intTop, Math.Max(10, Me.Width - intLeft - 3), InnerControl.Height)
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        Dim rect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
        Using path As GraphicsPath = FMerge_Panel.RoundedPath(rect, 0)
            FMerge_Panel.gf_FillGradient(e.Graphics, path, rect, Me.BackColor, clrBackColor2, LinearGradientMode.Horizontal)
        End Using
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)
        InnerControl.Focus()
    End Sub

End Class
