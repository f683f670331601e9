Imports System.ComponentModel

''' <summary>
''' Labelled, themed number box (an FMerge_NumberBox with its label).
''' </summary>
Public Class FMerge_NumberBoxThm
    Inherits FMerge_ThmBase

    Private WithEvents nbThm As FMerge_NumberBox

    Public Sub New()
        MyBase.New(New FMerge_NumberBox)
        nbThm = CType(Me.Controls(0), FMerge_NumberBox)
    End Sub

    Protected Overrides ReadOnly Property InnerControl() As Control
        Get
            Return nbThm
        End Get
    End Property

    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return nbThm.Text
        End Get
        Set(ByVal Value As String)
            nbThm.Text = Value
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return nbThm.DataType
        End Get
        Set(ByVal Value As String)
            nbThm.DataType = Value
        End Set
    End Property

    Public Property DecimalPoint() As Short
        Get
            Return nbThm.DecimalPoint
        End Get
        Set(ByVal Value As Short)
            nbThm.DecimalPoint = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return nbThm.MaxLength
        End Get
        Set(ByVal Value As Integer)
            nbThm.MaxLength = Value
        End Set
    End Property

    Public Property Multiline() As Boolean
        Get
            Return nbThm.Multiline
        End Get
        Set(ByVal Value As Boolean)
            nbThm.Multiline = Value
        End Set
    End Property

    Public Property TextAlign() As HorizontalAlignment
        Get
            Return nbThm.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            nbThm.TextAlign = Value
        End Set
    End Property

    Private Sub nbThm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbThm.TextChanged
        Me.OnTextChanged(e)
    End Sub

End Class
