''' <summary>
''' Tab control that carries the tool strip of the form it sits on (ToolBar).
''' </summary>
Public Class FMerge_TabControl
    Inherits System.Windows.Forms.TabControl

    Private tsToolBar As ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public Property ToolBar() As ToolStrip
        Get
            Return tsToolBar
        End Get
        Set(ByVal Value As ToolStrip)
            tsToolBar = Value
        End Set
    End Property

End Class
