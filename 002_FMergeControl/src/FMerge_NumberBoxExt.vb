' Wraps the number box ExtFMerge_NumberBox inside the panel ExtFMerge_Panel and forwards
' Multiline, MaxLength, Text and DataType to the inner box. The panel's border style drives the
' layout. Fixed3D gives the inner box its own 3D border and docks it to fill the panel. Any other
' style removes the inner border, and the Resize handler places the box inset within the panel,
' whose background turns white.
Imports System.ComponentModel

Public Class FMerge_NumberBoxExt

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FMerge_NumberBoxExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Insets the inner box 10 pixels horizontally and 4 vertically inside the panel; for
        ' example, a 200 by 30 panel gives a box 180 wide and 22 high.
        ExtFMerge_NumberBox.Location = New System.Drawing.Point(Me.ExtFMerge_Panel.DisplayRectangle.X + 10, Me.ExtFMerge_Panel.DisplayRectangle.Y + 4)
        Me.ExtFMerge_NumberBox.Width = Me.ExtFMerge_Panel.Width - 20
        Me.ExtFMerge_NumberBox.Height = Me.ExtFMerge_Panel.Height - 8

        ' Reads the panel's current border style, so when called from the Borderstyle setter it
        ' still sees the previous value.
        If Me.Borderstyle = Windows.Forms.BorderStyle.Fixed3D Then
            Me.ExtFMerge_Panel.BackColor = System.Drawing.Color.White
        Else
            Me.ExtFMerge_Panel.BackColor = System.Drawing.Color.Transparent
        End If
    End Sub
    Private Sub NonGradientResize()
        Me.ExtFMerge_NumberBox.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        Me.ExtFMerge_NumberBox.Dock = DockStyle.Fill
        Me.ExtFMerge_Panel.BackColor = System.Drawing.Color.Transparent
        Me.Refresh()
    End Sub

    <Category("FMerge_Custom"), Description("Set the control to run in single line or multiple line.")> _
    Public Property Multiline() As Boolean
        Get
            ' Scroll bars are set when the property is read, not when it is written, so they only
            ' follow a Multiline change after a later read.
            If ExtFMerge_NumberBox.Multiline = True Then
                Me.ExtFMerge_NumberBox.ScrollBars = ScrollBars.Both
            Else
                Me.ExtFMerge_NumberBox.ScrollBars = ScrollBars.None
            End If
            Return ExtFMerge_NumberBox.Multiline
        End Get
        Set(ByVal Value As Boolean)
            Me.ExtFMerge_NumberBox.Multiline = Value
        End Set
    End Property

    <Category("FMerge_Custom"), Description("Set the control maxlength.")> _
     Public Property MaxLength() As Integer
        Get
            Return ExtFMerge_NumberBox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            Me.ExtFMerge_NumberBox.MaxLength = Value
        End Set
    End Property

    <Category("FMerge_Custom"), Description("Set the control text value.")> _
    Public Shadows Property Text() As String
        Get
            Return ExtFMerge_NumberBox.Text
        End Get
        Set(ByVal Value As String)
            Me.ExtFMerge_NumberBox.Text = Value
        End Set
    End Property

    <Category("FMerge_Custom"), Description("Set the control data type.")> _
    Public Property DataType() As String
        Get
            Return ExtFMerge_NumberBox.DataType
        End Get
        Set(ByVal Value As String)
            Me.ExtFMerge_NumberBox.DataType = Value
        End Set
    End Property

    <Category("FMerge_Custom"), Description("Set the border style.")> _
    Public Property Borderstyle() As System.Windows.Forms.BorderStyle
        Get
            Return ExtFMerge_Panel.BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            If Value = Windows.Forms.BorderStyle.Fixed3D Then
                NonGradientResize()
            Else
                Me.ExtFMerge_NumberBox.Dock = DockStyle.None
                Me.ExtFMerge_NumberBox.BorderStyle = Windows.Forms.BorderStyle.None
                FMerge_NumberBoxExt_Resize(Nothing, Nothing)
                ' Replaces the colour the Resize call picked from the old border style, since the
                ' panel's style is only updated on the setter's last line.
                ExtFMerge_Panel.BackColor = System.Drawing.Color.White
                Me.Refresh()
            End If
            ExtFMerge_Panel.BorderStyle = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub

End Class
