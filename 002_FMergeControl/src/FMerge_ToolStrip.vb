''' <summary>
''' Tool strip of the FMerge control family.
''' </summary>
Public Class FMerge_ToolStrip
    Inherits System.Windows.Forms.ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub
End Class
