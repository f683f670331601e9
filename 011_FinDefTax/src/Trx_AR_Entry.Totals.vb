' Fills the derived cells of two grids on the entry form, one of ACV fields and one of AD fields,
' each with qualifying, non-qualifying and total columns. Each row total is the sum of its two
' columns, and each column's carried-forward balance is the sum of that column's rows. The total
' column's carried-forward cell is summed from total cells written earlier in the same pass, so
' those must be filled first.
Partial Public Class Trx_AR_Entry
    Inherits bsForm

    ''' <summary>
    ''' Recalculates from the current text box contents and writes only the Total and BalCF boxes,
    ''' so calling it again on unchanged input gives the same output.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim ldblTotal As Double
        ' Each text is converted with IsDBNumberNull before adding; for example, a qualifying
        ' value of 100 and a non-qualifying one of 50 give 150, which FormatNumber writes with the
        ' regional default decimals and grouping.
        ldblTotal = IsDBNumberNull(txtACVQualifyingHistAdj.Text) + IsDBNumberNull(txtACVNonQualifyingHistAdj.Text)
        txtACVTotalHistAdj.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingBalBF.Text) + IsDBNumberNull(txtACVNonQualifyingBalBF.Text)
        txtACVTotalBalBF.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingAddition.Text) + IsDBNumberNull(txtACVNonQualifyingAddition.Text)
        txtACVTotalAddition.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingHPInstall.Text) + IsDBNumberNull(txtACVNonQualifyingHPInstall.Text)
        txtACVTotalHPInstall.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingTransfer.Text) + IsDBNumberNull(txtACVNonQualifyingTransfer.Text)
        txtACVTotalTransfer.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingDisp.Text) + IsDBNumberNull(txtACVNonQualifyingDisp.Text)
        txtACVTotalDisp.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVQualifyingAdjImpair.Text) + IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
        txtACVTotalAdjImpair.Text = FormatNumber(ldblTotal)

        ' Adds all seven qualifying rows, including the brought-forward balance; disposals and
        ' impairments are added as entered, so any reduction comes only from the sign of the
        ' entered value.
        ldblTotal = IsDBNumberNull(txtACVQualifyingHistAdj.Text) + IsDBNumberNull(txtACVQualifyingBalBF.Text) + IsDBNumberNull(txtACVQualifyingAddition.Text) + _
                   IsDBNumberNull(txtACVQualifyingHPInstall.Text) + IsDBNumberNull(txtACVQualifyingTransfer.Text) + IsDBNumberNull(txtACVQualifyingDisp.Text) + IsDBNumberNull(txtACVQualifyingAdjImpair.Text)
        txtACVQualifyingBalCF.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtACVNonQualifyingHistAdj.Text) + IsDBNumberNull(txtACVNonQualifyingBalBF.Text) + IsDBNumberNull(txtACVNonQualifyingAddition.Text) + _
                    IsDBNumberNull(txtACVNonQualifyingHPInstall.Text) + IsDBNumberNull(txtACVNonQualifyingTransfer.Text) + IsDBNumberNull(txtACVNonQualifyingDisp.Text) + IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
        txtACVNonQualifyingBalCF.Text = FormatNumber(ldblTotal)

        ' Reads the total boxes just written above rather than the raw inputs, so it sums the
        ' formatted row totals; moving it before those row sums would pick up stale values.
        ldblTotal = IsDBNumberNull(txtACVTotalHistAdj.Text) + IsDBNumberNull(txtACVTotalBalBF.Text) + IsDBNumberNull(txtACVTotalAddition.Text) + _
                    IsDBNumberNull(txtACVTotalHPInstall.Text) + IsDBNumberNull(txtACVTotalTransfer.Text) + IsDBNumberNull(txtACVTotalDisp.Text) + IsDBNumberNull(txtACVTotalAdjImpair.Text)
        txtACVTotalBalCF.Text = FormatNumber(ldblTotal)

        'Charging Period
        ldblTotal = IsDBNumberNull(txtADQualifyingHisAdj.Text) + IsDBNumberNull(txtADNonQualifyingHisAdj.Text)
        txtADTotalHisAdj.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtADQualifingBalBF.Text) + IsDBNumberNull(txtADNonQualifingBalBF.Text)
        txtADTotalBalBF.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) + IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text)
        txtADTotalCharrgePeriod.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtADQualifyingTransfer.Text) + IsDBNumberNull(txtADNonQualifyingTransfer.Text)
        txtADTotalTransfer.Text = FormatNumber(ldblTotal)
        ldblTotal = IsDBNumberNull(txtADQualifyingDisposal.Text) + IsDBNumberNull(txtADNonQualifyingDisposal.Text)
        txtADTotalDisposal.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtADQualifyingAdjImpair.Text) + IsDBNumberNull(txtADNonQualifyingAdjImpair.Text)
        txtADTotalAdjImpair.Text = FormatNumber(ldblTotal)

        ' The AD columns sum six rows, with no HPInstall row as in the ACV grid.
        ldblTotal = IsDBNumberNull(txtADQualifyingHisAdj.Text) + IsDBNumberNull(txtADQualifingBalBF.Text) + IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) + _
                   IsDBNumberNull(txtADQualifyingTransfer.Text) + IsDBNumberNull(txtADQualifyingDisposal.Text) + IsDBNumberNull(txtADQualifyingAdjImpair.Text)
        txtADQualifyingBalCF.Text = FormatNumber(ldblTotal)

        ldblTotal = IsDBNumberNull(txtADNonQualifyingHisAdj.Text) + IsDBNumberNull(txtADNonQualifingBalBF.Text) + IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text) + _
                   IsDBNumberNull(txtADNonQualifyingTransfer.Text) + IsDBNumberNull(txtADNonQualifyingDisposal.Text) + IsDBNumberNull(txtADNonQualifyingAdjImpair.Text)
        txtADNonQualifyingBalCF.Text = FormatNumber(ldblTotal)

        ' Same order rule as the ACV grid: this depends on the AD total boxes filled by the row
        ' sums above.
        ldblTotal = IsDBNumberNull(txtADTotalHisAdj.Text) + IsDBNumberNull(txtADTotalBalBF.Text) + IsDBNumberNull(txtADTotalCharrgePeriod.Text) + _
                   IsDBNumberNull(txtADTotalTransfer.Text) + IsDBNumberNull(txtADTotalDisposal.Text) + IsDBNumberNull(txtADTotalAdjImpair.Text)
        txtADTotalBalCF.Text = FormatNumber(ldblTotal)

    End Sub

End Class
