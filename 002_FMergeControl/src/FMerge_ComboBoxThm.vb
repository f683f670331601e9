Imports System.ComponentModel

''' <summary>
''' Labelled, themed combo box.
''' </summary>
Public Class FMerge_ComboBoxThm
    Inherits FMerge_ThmBase

    Public Enum DropDwonStyle
        Simple = ComboBoxStyle.Simple
        DropDown = ComboBoxStyle.DropDown
        DropDownList = ComboBoxStyle.DropDownList
    End Enum

    Private WithEvents cmbThm As ComboBox

    Public Event SelectedIndexChanged As EventHandler

    Public Sub New()
        MyBase.New(New ComboBox)
        cmbThm = CType(Me.Controls(0), ComboBox)
    End Sub

    Protected Overrides ReadOnly Property InnerControl() As Control
        Get
            Return cmbThm
        End Get
    End Property

    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return cmbThm.Text
        End Get
        Set(ByVal Value As String)
            cmbThm.Text = Value
        End Set
    End Property

    Public Property DropDownStyle() As DropDwonStyle
        Get
            Return CType(cmbThm.DropDownStyle, DropDwonStyle)
        End Get
        Set(ByVal Value As DropDwonStyle)
            cmbThm.DropDownStyle = CType(Value, ComboBoxStyle)
        End Set
    End Property

    Public Property DataSource() As Object
        Get
            Return cmbThm.DataSource
        End Get
        Set(ByVal Value As Object)
            cmbThm.DataSource = Value
        End Set
    End Property

    Public Property DisplayMember() As String
        Get
            Return cmbThm.DisplayMember
        End Get
        Set(ByVal Value As String)
            cmbThm.DisplayMember = Value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return cmbThm.ValueMember
        End Get
        Set(ByVal Value As String)
            cmbThm.ValueMember = Value
        End Set
    End Property

    Public Property FormattingEnabled() As Boolean
        Get
            Return cmbThm.FormattingEnabled
        End Get
        Set(ByVal Value As Boolean)
            cmbThm.FormattingEnabled = Value
        End Set
    End Property

    Public Property SelectedText() As String
        Get
            Return cmbThm.SelectedText
        End Get
        Set(ByVal Value As String)
            cmbThm.SelectedText = Value
        End Set
    End Property

    Public Property SelectedValue() As Object
        Get
            Return cmbThm.SelectedValue
        End Get
        Set(ByVal Value As Object)
            cmbThm.SelectedValue = Value
        End Set
    End Property

    Private Sub cmbThm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbThm.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

End Class
