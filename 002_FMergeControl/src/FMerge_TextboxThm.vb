Imports System.ComponentModel

''' <summary>
''' Labelled, themed text box (an Fmerge_TextBox with its label).
''' </summary>
Public Class FMerge_TextboxThm
    Inherits FMerge_ThmBase

    Private WithEvents txtThm As Fmerge_TextBox

    Public Sub New()
        MyBase.New(New Fmerge_TextBox)
        txtThm = CType(Me.Controls(0), Fmerge_TextBox)
    End Sub

    Protected Overrides ReadOnly Property InnerControl() As Control
        Get
            Return txtThm
        End Get
    End Property

    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return txtThm.Text
        End Get
        Set(ByVal Value As String)
            txtThm.Text = Value
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return txtThm.DataType
        End Get
        Set(ByVal Value As String)
            txtThm.DataType = Value
        End Set
    End Property

    Public Property DecimalPoint() As Short
        Get
            Return txtThm.DecimalPoint
        End Get
        Set(ByVal Value As Short)
            txtThm.DecimalPoint = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return txtThm.MaxLength
        End Get
        Set(ByVal Value As Integer)
            txtThm.MaxLength = Value
        End Set
    End Property

    Public Property Multiline() As Boolean
        Get
            Return txtThm.Multiline
        End Get
        Set(ByVal Value As Boolean)
            txtThm.Multiline = Value
        End Set
    End Property

    Public Property PasswordChar() As Char
        Get
            Return txtThm.PasswordChar
        End Get
        Set(ByVal Value As Char)
            txtThm.PasswordChar = Value
        End Set
    End Property

    Private Sub txtThm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThm.TextChanged
        Me.OnTextChanged(e)
    End Sub

End Class
