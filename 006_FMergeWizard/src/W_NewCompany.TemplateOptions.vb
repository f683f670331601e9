' Four CheckedChanged handlers each copy one checkbox's new state into column index 4 of every row
' of one DataGridView, so a single tick selects or clears that column for the whole grid. The
' handlers share no state and touch only their own grid. Rows added after a toggle keep whatever
' column 4 value they are given, because nothing re-applies the checkbox.
Partial Public Class W_NewCompany
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires on every change of ChkDefIncomeTD, including changes made in code, and writes to
    ''' dgvDeferredIncome. Cells.Item(4) requires the grid to have at least five columns, or the
    ''' write throws.
    ''' </summary>
    Private Sub ChkDefIncomeTD_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkDefIncomeTD.CheckedChanged
        If ChkDefIncomeTD.Checked Then
            With dgvDeferredIncome
                ' An empty grid skips the loop and nothing changes.
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = True
                    Next
                End If
            End With
        Else
            ' Unticking writes False into every row, even rows the user ticked one by one.
            With dgvDeferredIncome
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = False
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Works like the handler above, but ChkDDIncomePD drives dgvDoubleNonTax.
    ''' </summary>
    Private Sub ChkDDIncomePD_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkDDIncomePD.CheckedChanged
        If ChkDDIncomePD.Checked Then
            With dgvDoubleNonTax
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = True
                    Next
                End If
            End With
        Else
            With dgvDoubleNonTax
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = False
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Works like the handler above, but ChkDefExUnGain drives dgvDeferredExpenditure.
    ''' </summary>
    Private Sub ChkDefExUnGain_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkDefExUnGain.CheckedChanged
        If ChkDefExUnGain.Checked Then
            With dgvDeferredExpenditure
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = True
                    Next
                End If
            End With
        Else
            With dgvDeferredExpenditure
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = False
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Works like the handler above, but ChkNonBuss drives dgvNonBusinessIncome.
    ''' </summary>
    Private Sub ChkNonBuss_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkNonBuss.CheckedChanged
        If ChkNonBuss.Checked Then
            With dgvNonBusinessIncome
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = True
                    Next
                End If
            End With
        Else
            With dgvNonBusinessIncome
                If .Rows.Count > 0 Then
                    For i As Integer = 0 To .Rows.Count - 1
                        .Rows.Item(i).Cells.Item(4).Value = False
                    Next
                End If
            End With
        End If
    End Sub

End Class
