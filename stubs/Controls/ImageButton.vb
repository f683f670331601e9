' Stand-in for VbPowerPack.ImageButton (an outside control library that cannot be had): a button
' that draws NormalImage and its text over TransparentColor, and raises Click(sender).
Imports System.Drawing
Imports System.Windows.Forms

Namespace VbPowerPack

    Public Enum ImageButtonSizeMode
        CenterImage = 0
        Scaled = 1
    End Enum

    Public Class ImageButton
        Inherits Control

        Private mNormalImage As Image
        Private mSizeMode As ImageButtonSizeMode = ImageButtonSizeMode.CenterImage
        Private mTextAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Private mDialogResult As DialogResult = DialogResult.None
        Private mTransparentColor As Color = Color.Empty

        ''' <summary>Raised on a mouse click, or Enter/Space while focused.</summary>
        Public Shadows Event Click(ByVal sender As Object)

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
            Me.TabStop = True
        End Sub

        Public Property NormalImage() As Image
            Get
                Return mNormalImage
            End Get
            Set(ByVal value As Image)
                mNormalImage = value
                Me.Invalidate()
            End Set
        End Property

        Public Property SizeMode() As ImageButtonSizeMode
            Get
                Return mSizeMode
            End Get
            Set(ByVal value As ImageButtonSizeMode)
                mSizeMode = value
                Me.Invalidate()
            End Set
        End Property

        Public Property TextAlign() As ContentAlignment
            Get
                Return mTextAlign
            End Get
            Set(ByVal value As ContentAlignment)
                mTextAlign = value
                Me.Invalidate()
            End Set
        End Property

        Public Property DialogResult() As DialogResult
            Get
                Return mDialogResult
            End Get
            Set(ByVal value As DialogResult)
                mDialogResult = value
            End Set
        End Property

        ''' <summary>Colour shown behind the image (the image's transparent parts).</summary>
        Public Property TransparentColor() As Color
            Get
                Return mTransparentColor
            End Get
            Set(ByVal value As Color)
                mTransparentColor = value
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Me.Invalidate()
        End Sub

        Private Sub PerformClick()
            If Not Me.Enabled Then Exit Sub
            If mDialogResult <> DialogResult.None Then
                Dim frm As Form = Me.FindForm()
                If frm IsNot Nothing Then frm.DialogResult = mDialogResult
            End If
            RaiseEvent Click(Me)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Me.CanFocus Then Me.Focus()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Left AndAlso Me.ClientRectangle.Contains(e.Location) Then PerformClick()
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Space Then PerformClick()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim back As Color = Me.BackColor
            If Not mTransparentColor.IsEmpty Then back = mTransparentColor
            Using br As New SolidBrush(back)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            End Using
            If mNormalImage IsNot Nothing Then
                Dim rect As Rectangle
                If mSizeMode = ImageButtonSizeMode.Scaled Then
                    rect = Me.ClientRectangle
                Else
                    rect = New Rectangle((Me.Width - mNormalImage.Width) \ 2, (Me.Height - mNormalImage.Height) \ 2, mNormalImage.Width, mNormalImage.Height)
                End If
                If Me.Enabled Then
                    e.Graphics.DrawImage(mNormalImage, rect)
                Else
                    ControlPaint.DrawImageDisabled(e.Graphics, mNormalImage, rect.X, rect.Y, back)
                End If
            End If
            If Me.Text <> "" Then
                TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ClientRectangle, If(Me.Enabled, Me.ForeColor, SystemColors.GrayText), TextFlags(mTextAlign))
            End If
            If Me.Focused Then ControlPaint.DrawFocusRectangle(e.Graphics, Rectangle.Inflate(Me.ClientRectangle, -2, -2))
        End Sub

        Private Shared Function TextFlags(ByVal align As ContentAlignment) As TextFormatFlags
            Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
            Select Case align
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    flags = flags Or TextFormatFlags.Left
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
                Case Else
                    flags = flags Or TextFormatFlags.HorizontalCenter
            End Select
            Select Case align
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    flags = flags Or TextFormatFlags.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
                Case Else
                    flags = flags Or TextFormatFlags.VerticalCenter
            End Select
            Return flags
        End Function
    End Class

End Namespace
