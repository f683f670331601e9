Namespace Global.FMergeControl

    ''' <summary>
    ''' DrateTix's grid under the name FMergeControl.FMerge_DataGridView, as the wizard and main
    ''' program designers place it.
    ''' </summary>
    Public Class FMerge_DataGridView
        Inherits DrateTix.FMerge_DataGridView

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyBase.New(container)
        End Sub

    End Class

End Namespace
