' A ParentControlDesigner lets Header host dropped child controls at design time; property
' filtering keeps the base behavior.
Imports System.Windows.Forms.Design

Namespace UI.Wizard
Public Class HeaderDesigner
    Inherits ParentControlDesigner

    Protected Overrides Sub PreFilterProperties(ByVal properties As System.Collections.IDictionary)
        MyBase.PreFilterProperties(properties)
    End Sub

End Class
End Namespace
