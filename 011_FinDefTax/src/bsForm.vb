' Remembers a search text taken from the summary grid's filter label and applies it as a row
' filter on the grid's DataTable. The text is stored on a grid cell double-click or when the tabs
' leave the first page. It is applied on returning to the first page and on either toolbar arrow
' click. An empty text or the dotted placeholder means no filtering.
Imports DrateTix

Public Class bsForm
    Inherits System.Windows.Forms.Form

    Private dsData As New DataGridView
    ''' <summary>
    ''' Last stored filter text, shared by all handlers.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabInfomation.SelectedIndexChanged, tabInfomation.Click
        If Me.tabInfomation.SelectedIndex = 0 Then
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            ' The grid must be bound to a DataTable for this read to work.
            dtTable = dgvSummary.dgvData.DataSource
            ' Tries columns from the second to the next-to-last: with five columns, indexes 1, 2
            ' and 3.
            For intColumnIncr As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(intColumnIncr).DataType.Equals(GetType(System.String)) Then
                    ' Each string column replaces the previous RowFilter, and single quotes are
                    ' doubled, so O'Neil becomes 'O''Neil' in the expression.
                    dtTable.DefaultView.RowFilter = "" + dtTable.Columns(intColumnIncr).ColumnName + " Like '%" + lFilter.Replace("'", "''") + "%'"
                End If
                ' Stops at the first column with a length limit whose filter leaves rows;
                ' otherwise the last filter set stays applied.
                If dtTable.Columns(intColumnIncr).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Leaving the first page while the placeholder shows clears the stored text.
            If Me.dgvSummary.lblFilter.Text = ".........." Then
                lFilter = ""
                Exit Sub
            End If
            lFilter = Me.dgvSummary.lblFilter.Text
        End If
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' Stores the label text current when the grid raises its cell double-click event.
        lFilter = Me.dgvSummary.lblFilter.Text
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        ' Same search as the tab handler's first-page branch.
        If lFilter = "" Or lFilter = ".........." Then
            Exit Sub
        End If

        dtTable = dgvSummary.dgvData.DataSource
        For intColumnIncr As Integer = 1 To dtTable.Columns.Count - 2
            If dtTable.Columns(intColumnIncr).DataType.Equals(GetType(System.String)) Then
                dtTable.DefaultView.RowFilter = "" + dtTable.Columns(intColumnIncr).ColumnName + " Like '%" + lFilter.Replace("'", "''") + "%'"
            End If
            If dtTable.Columns(intColumnIncr).MaxLength > 0 Then
                If dtTable.DefaultView.Count > 0 Then
                    dgvSummary.dgvData.DataSource = dtTable
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        ' Identical to the down-arrow handler.
        If lFilter = "" Or lFilter = ".........." Then
            Exit Sub
        End If

        dtTable = dgvSummary.dgvData.DataSource
        For intColumnIncr As Integer = 1 To dtTable.Columns.Count - 2
            If dtTable.Columns(intColumnIncr).DataType.Equals(GetType(System.String)) Then
                dtTable.DefaultView.RowFilter = "" + dtTable.Columns(intColumnIncr).ColumnName + " Like '%" + lFilter.Replace("'", "''") + "%'"
            End If
            If dtTable.Columns(intColumnIncr).MaxLength > 0 Then
                If dtTable.DefaultView.Count > 0 Then
                    dgvSummary.dgvData.DataSource = dtTable
                    Exit For
                End If
            End If
        Next

    End Sub

End Class
