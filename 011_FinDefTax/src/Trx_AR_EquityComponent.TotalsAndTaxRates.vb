' Derives the form's deferred tax results from the entered carrying amounts and tax rates, and
' reformats the two rate boxes after validation. ps_ComputeTotal reads each box through
' clsExtended.IsDBNumberNull and writes each result back as text, so later lines re-read boxes
' written by earlier ones and the line order matters. The txtCurrent focus handlers set and swap
' hints on mdiMain.InfoProvider.
Imports FMergeControl, FMergeMSC
Imports DrateTix
Imports System.Data.OleDb

Partial Public Class Trx_AR_EquityComponent
    Inherits FinDefTax.bsForm

#Region "Function"
    ''' <summary>
    ''' Rates are percentages and are divided by 100, e.g. 10,000 at rate 24 gives 2,400.
    ''' FormatNumber with False passes zero decimal places, so each result is rounded to a whole
    ''' number before later lines reuse it.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        txtBFTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtPrevTaxRate.Text))
        txtBFLiabilities.Text = FormatNumber(clsExtended.IsDBNumberNull(txtBFCarryingAmount.Text) * (clsExtended.IsDBNumberNull(txtBFTaxRate.Text) / 100), False)
        txtHATaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtPrevTaxRate.Text))
        txtHALiabilities.Text = FormatNumber(clsExtended.IsDBNumberNull(txtHACarryingAmount.Text) * (clsExtended.IsDBNumberNull(txtHATaxRate.Text) / 100), False)
        txtCFTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text))
        txtCFLiabilities.Text = FormatNumber(clsExtended.IsDBNumberNull(txtCFCarryAmount.Text) * (clsExtended.IsDBNumberNull(txtCFTaxRate.Text) / 100), False)
        ' Applies the previous rate minus the current rate to the BF plus HA amounts, e.g. 25 and
        ' 24 on 10,000 + 2,000 give 120. The result is positive when the rate falls.
        txtChgTaxRate.Text = FormatNumber(((clsExtended.IsDBNumberNull(txtPrevTaxRate.Text) - clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text)) / 100) * (clsExtended.IsDBNumberNull(txtHACarryingAmount.Text) + clsExtended.IsDBNumberNull(txtBFCarryingAmount.Text)), False)
        txtMovementTempDiff.Text = FormatNumber(clsExtended.IsDBNumberNull(txtCFCarryAmount.Text) - clsExtended.IsDBNumberNull(txtHACarryingAmount.Text) - clsExtended.IsDBNumberNull(txtBFCarryingAmount.Text), False)
        ' Subtracts the rounded liability boxes written above, so this line must stay after them.
        txtMovementLiabilities.Text = FormatNumber(clsExtended.IsDBNumberNull(txtCFLiabilities.Text) - clsExtended.IsDBNumberNull(txtHALiabilities.Text) - clsExtended.IsDBNumberNull(txtBFLiabilities.Text), False)
        txtIncomeComTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text))
        txtCurIncomeCom.Text = FormatNumber(clsExtended.IsDBNumberNull(txtBFCurrent.Text) + clsExtended.IsDBNumberNull(txtCurrent.Text), False)
        ' Reads txtCurIncomeCom, which is set on the line above.
        txtIncomeComLiabilities.Text = FormatNumber((clsExtended.IsDBNumberNull(txtCurIncomeCom.Text) * clsExtended.IsDBNumberNull(txtIncomeComTaxRate.Text)) / 100, False)
        txtIncomeComTaxRateDiff.Text = FormatNumber(((clsExtended.IsDBNumberNull(txtStatutoryTaxRate.Text) - clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text)) / 100) * clsExtended.IsDBNumberNull(txtCurIncomeCom.Text), False)
        ' Needs the movement, rate-change and income liabilities, so all three must be computed
        ' first.
        txtEquityComLiabilities.Text = FormatNumber(clsExtended.IsDBNumberNull(txtMovementLiabilities.Text) + clsExtended.IsDBNumberNull(txtChgTaxRate.Text) + clsExtended.IsDBNumberNull(txtIncomeComLiabilities.Text), False)
        txtEquityComTempDiff.Text = FormatNumber(clsExtended.IsDBNumberNull(txtMovementTempDiff.Text) + clsExtended.IsDBNumberNull(txtCurIncomeCom.Text), False)


    End Sub

#End Region

#Region "Control"
    Private Sub txtCurrent_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrent.Enter
        mdiMain.InfoProvider.SetError(txtCurrent, resourcesError.GetString("CurrentIncomeCom"))
    End Sub
    Private Sub txtCurrent_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrent.Leave
        ' Clear removes every hint, including the one set on Enter, before the formula hints go on
        ' the two result boxes.
        mdiMain.InfoProvider.Clear()

        mdiMain.InfoProvider.SetError(txtIncomeComTaxRateDiff, resourcesError.GetString("TaxRateDiffFormula"))
        mdiMain.InfoProvider.SetError(txtChgTaxRate, resourcesError.GetString("ChangeInTaxRate"))

    End Sub

    Private Sub txtPrevTaxRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrevTaxRate.Validated
        ' Rewrites the rate in number-box format once validation passes, so ps_ComputeTotal reads
        ' it in that form.
        txtPrevTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtPrevTaxRate.Text))
    End Sub

    Private Sub txtCurrentTaxRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrentTaxRate.Validated
        txtCurrentTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text))
    End Sub
#End Region

End Class
