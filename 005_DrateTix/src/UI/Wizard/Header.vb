' A wizard header user control whose Title and Description properties read and write the text of
' the lblTitle and lblDescription labels. Every size change calls ResizeImageAndText.
' HeaderDesigner supplies its design-time behavior.
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Text

Namespace UI.Wizard
<Designer(GetType(HeaderDesigner))> _
Partial Public Class Header

    Public Sub New()
        ' Wizard Headerコントロール生成
        InitializeComponent()
    End Sub

    Private Sub ResizeImageAndText()
    End Sub

    Private Sub Header_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.ResizeImageAndText()
    End Sub

    ''' <summary>
    ''' The Category attribute files this property under Appearance in the property grid, and
    ''' Description below likewise.
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    Public Property Title() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTitle.Text = Value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property Description() As String
        Get
            Return Me.lblDescription.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDescription.Text = Value
        End Set
    End Property

End Class
End Namespace
