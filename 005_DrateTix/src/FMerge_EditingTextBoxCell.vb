''' <summary>
''' Base of the entry grid's own cells (lookup, calendar, masked text, number, link label, text).
''' Each hosts its own editing control (EditType) and fills it itself. Mono's DataGridViewTextBoxCell
''' puts its plain text box into the grid's editing slot whatever EditType says, and disposes the
''' control the grid made; under Mono that set-up is left out, since the grid has already placed
''' the cell's own control.
''' </summary>
Public Class FMerge_EditingTextBoxCell
    Inherits DataGridViewTextBoxCell

    Private Shared ReadOnly blnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        If blnMono AndAlso Not TypeOf Me.DataGridView.EditingControl Is DataGridViewTextBoxEditingControl Then Exit Sub
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
    End Sub

End Class
