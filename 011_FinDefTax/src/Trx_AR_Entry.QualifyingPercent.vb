' Computes the period's accumulated-depreciation charge for an asset item, split into qualifying
' and non-qualifying amounts, when the user clicks the qualifying-percent button. The handler
' reads the item's threshold settings and lets the user choose a rate in a modal M_AR_Percent
' dialog. It then builds a depreciable base from the cost-value text boxes and applies the rate.
' For non-yearly transaction types it also rebuilds the figures of every earlier period from
' stored data. The result goes into the two charge-for-period boxes and is capped so that
' depreciation cannot pass the carried-forward cost, less a minimum net book value where
' configured. The global flags gDepDisposal, gDepAsset and gTransactionYearType steer which
' movements are deducted and whether the annual amount is spread over periods.
#Region "Imports"

Imports DrateTix
Imports FinDefTax.clsExtended
Imports FinDefTax.clsData
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports FMergerReport.ReportCore

#End Region

Partial Public Class Trx_AR_Entry
    Inherits bsForm

#Region "Computation"

    ''' <summary>
    ''' The charge is built in stages: base balances, then the rate, then the per-period share, then
    ''' the history catch-up, then rounding, and finally a cap against cost. Each stage overwrites
    ''' locals that the next stage reads, so the order matters.
    ''' </summary>
    Private Sub btnQualiPercent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQualiPercent.Click
        Try

            ' Permission gate for the "MultiTranx" process. If the user's group is refused,
            ' nothing is read or written.
            If gf_ValidateAllowProcessForm("MultiTranx", UserGroupId) = False Then
                Exit Sub
            Else
                Dim dblANonQualiAMount As Double
                Dim dblAQualiAMount As Double

                Dim dblADQualifyingRemaining As Double
                Dim dblADNonQualifyingRemaining As Double


                Dim strAssetItemCode As String
                Dim strPeriod As String
                Dim dblMinimumRestrictionBetween As Double
                Dim blnPercentage As Boolean
                Dim dblTotal As Double
                Dim blnCondition As Boolean
                Dim objPercent As M_AR_Percent
                Dim dblThreshold As Double
                Dim dblThresholdValue1 As Double
                Dim dblThresholdValue2 As Double
                Dim intThreshold As Integer
                Dim dblMinimumNetBookValue As Double


                ' A blank asset item means there are no thresholds to look up, so the handler
                ' leaves before opening the dialog.
                If cboAssetItem.Text.Trim = "" Then
                    Exit Sub
                End If

                strAssetItemCode = cboAssetItem.Text("Fin_AR_Item_Code")
                strPeriod = cboPeriod.Text("FiscalMonth")

                Dim dblFinalQuali As Double = 0
                Dim dblNonQuali As Double = 0
                Dim dblHisQuali As Double = 0
                Dim dblHisNonQuali As Double = 0
                Dim dblAQualiAMountTotal As Double = 0
                Dim dblANonQualiAMountTotal As Double = 0

                ' Fills the condition flag, the minimum restriction amount, the threshold and the
                ' two threshold values used by the rest of the method.
                pclsTrxAREntry.gs_RetrieveAssetItemThreshold(strAssetItemCode, blnCondition, dblMinimumRestrictionBetween, dblThreshold, dblThresholdValue1, dblThresholdValue2)

                ' A positive threshold opens the dialog in percentage mode. Zero or a null value
                ' opens it in the other mode. The dialog's own blnUsePercentage decides which
                ' formula is used later.
                If clsExtended.IsDBNumberNull(dblThreshold) > 0 Then
                    blnPercentage = True
                Else
                    blnPercentage = False
                End If

                ' The dialog is modal, so nothing below runs until it closes. gDepValue1 and
                ' gDepValue2 seed its depreciation ratio.
                objPercent = New M_AR_Percent(blnPercentage, dblThreshold, dblThresholdValue1, dblThresholdValue2, gDepValue1, gDepValue2)
                objPercent.ShowDialog()

                ' Only an explicit compute in the dialog changes the form. Closing it any other
                ' way leaves the charge boxes untouched, and the dialog is still disposed.
                If objPercent.bComputeClick = True Then
                    mblnDirty = clsData.Modified.Dirty
                    mdiMain.ErrorProvider.Clear()

                    ' Restricted mode: the qualifying base is fixed at the minimum restriction
                    ' amount, and the non-qualifying base gets whatever exceeds it. Example:
                    ' qualifying CF 80000 plus non-qualifying CF 50000 minus a restriction of
                    ' 100000 gives a non-qualifying base of 30000 before movements.
                    If blnCondition Then
                        dblNonQuali = IsDBNumberNull(txtACVQualifyingBalCF.Text) + IsDBNumberNull(txtACVNonQualifyingBalCF.Text) - dblMinimumRestrictionBetween

                        ' Which movements are stripped from the base depends on the two global
                        ' flags. Disposal with asset removes only disposals. Disposal without
                        ' asset also removes additions, transfers and impairment adjustments.
                        ' Neither flag removes everything except disposals. Not disposal with
                        ' asset matches no branch, so the balances are used unadjusted.
                        If gDepDisposal And gDepAsset Then
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVQualifyingDisp.Text) - IsDBNumberNull(txtACVNonQualifyingDisp.Text)

                        ElseIf gDepDisposal And Not gDepAsset Then
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVQualifyingDisp.Text) - IsDBNumberNull(txtACVQualifyingAddition.Text) - IsDBNumberNull(txtACVQualifyingTransfer.Text) - IsDBNumberNull(txtACVQualifyingAdjImpair.Text) - IsDBNumberNull(txtACVNonQualifyingDisp.Text) - IsDBNumberNull(txtACVNonQualifyingAddition.Text) - IsDBNumberNull(txtACVNonQualifyingTransfer.Text) - IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)

                        ElseIf Not gDepDisposal And Not gDepAsset Then
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVQualifyingAddition.Text) - IsDBNumberNull(txtACVQualifyingTransfer.Text) - IsDBNumberNull(txtACVQualifyingAdjImpair.Text) - IsDBNumberNull(txtACVNonQualifyingAddition.Text) - IsDBNumberNull(txtACVNonQualifyingTransfer.Text) - IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
                        End If
                        ' The non-qualifying base is floored at zero. The qualifying base is set
                        ' to the restriction amount even when the combined balances are smaller
                        ' than it.
                        If dblNonQuali < 0 Then dblNonQuali = 0
                        dblFinalQuali = dblMinimumRestrictionBetween

                    Else

                        ' Unrestricted mode: each column's carried-forward cost is its own base,
                        ' reduced by the same flag-driven movements as the restricted branch.
                        dblFinalQuali = IsDBNumberNull(txtACVQualifyingBalCF.Text)
                        dblNonQuali = IsDBNumberNull(txtACVNonQualifyingBalCF.Text)
                        If gDepDisposal And gDepAsset Then
                            dblFinalQuali = dblFinalQuali - IsDBNumberNull(txtACVQualifyingDisp.Text)
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVNonQualifyingDisp.Text)
                        ElseIf gDepDisposal And Not gDepAsset Then
                            dblFinalQuali = dblFinalQuali - IsDBNumberNull(txtACVQualifyingDisp.Text) - IsDBNumberNull(txtACVQualifyingAddition.Text) - IsDBNumberNull(txtACVQualifyingTransfer.Text) - IsDBNumberNull(txtACVQualifyingAdjImpair.Text)
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVNonQualifyingDisp.Text) - IsDBNumberNull(txtACVNonQualifyingAddition.Text) - IsDBNumberNull(txtACVNonQualifyingTransfer.Text) - IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
                        ElseIf Not gDepDisposal And Not gDepAsset Then
                            dblFinalQuali = dblFinalQuali - IsDBNumberNull(txtACVQualifyingAddition.Text) - IsDBNumberNull(txtACVQualifyingTransfer.Text) - IsDBNumberNull(txtACVQualifyingAdjImpair.Text)
                            dblNonQuali = dblNonQuali - IsDBNumberNull(txtACVNonQualifyingAddition.Text) - IsDBNumberNull(txtACVNonQualifyingTransfer.Text) - IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
                        End If
                    End If

                    ' Percentage mode multiplies by percent/100. Fraction mode multiplies by
                    ' nDenominator/nNumerator, in that order. Both also multiply by
                    ' nDepValue1/nDepValue2. Example: a base of 120000 at 20 percent with a ratio
                    ' of 1/1 gives 24000.
                    If objPercent.blnUsePercentage = True Then

                        dblAQualiAMount = dblFinalQuali * (IsDBNumberNull(objPercent.nPercent) / 100) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                        dblANonQualiAMount = dblNonQuali * (IsDBNumberNull(objPercent.nPercent) / 100) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                    Else

                        dblAQualiAMount = dblFinalQuali * (IsDBNumberNull(objPercent.nDenominator) / IsDBNumberNull(objPercent.nNumerator)) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                        dblANonQualiAMount = dblNonQuali * (IsDBNumberNull(objPercent.nDenominator) / IsDBNumberNull(objPercent.nNumerator)) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                    End If

                    ' For any year type other than "YEAR", the annual amount is divided by the
                    ' highest period number. Example: 24000 over 12 periods gives 2000 for this
                    ' period.
                    If gTransactionYearType <> "YEAR" Then
                        dblAQualiAMount = dblAQualiAMount * (1 / CInt(retrieveMaxPeriod("")))
                        dblANonQualiAMount = dblANonQualiAMount * (1 / CInt(retrieveMaxPeriod("")))
                    End If


                    Dim intPeriod As Integer

                    If gTransactionYearType <> "YEAR" Then
                        ' The number of earlier periods to rebuild is the current fiscal month
                        ' minus one. Month 4 replays periods 1 to 3.
                        intPeriod = CInt(IsDBNumberNull(strPeriod) - 1)

                        ' An Integer used as a condition is true for any nonzero value. Month 1
                        ' gives 0 and skips the history. A negative value would enter, but the For
                        ' loop would then run zero times.
                        If intPeriod Then

                            Dim dblHisANonQualiAMount As Double
                            Dim dblHisAQualiAMount As Double


                            Dim dblHisQualiAmt1 As Double
                            Dim dblHisQualiAmt2 As Double
                            Dim dblHisaddQuali As Double
                            Dim dblHisQualiAmt3 As Double
                            Dim dblHistrfQuali As Double
                            Dim dblHisdispQuali As Double
                            Dim dblHisadjQuali As Double
                            Dim dblHisbalQuali As Double

                            Dim dblHisNQualiAmt1 As Double
                            Dim dblHisNQualiAmt2 As Double
                            Dim dblHisaddNQuali As Double
                            Dim dblHisNQualiAmt3 As Double
                            Dim dblHistrfNQuali As Double
                            Dim dblHisdispNQuali As Double
                            Dim dblHisadjNQuali As Double
                            Dim dblHisbalNQuali As Double

                            ' Each earlier period is recomputed with today's dialog rate and
                            ' flags, not with the rate in force at the time. Its amounts are
                            ' summed into the two history totals.
                            For i As Integer = 1 To intPeriod
                                dblHisQualiAmt1 = 0
                                dblHisQualiAmt2 = 0
                                dblHisaddQuali = 0
                                dblHisQualiAmt3 = 0
                                dblHistrfQuali = 0
                                dblHisdispQuali = 0
                                dblHisadjQuali = 0
                                dblHisbalQuali = 0

                                ' Resetting the outputs before each call starts every period from
                                ' zero rather than from the previous iteration's figures. The same
                                ' applies to the non-qualifying call below.
                                pclsTrxARComputeDepn.ps_RetrieveQualinNonQualiAmt(i, strAssetItemCode, "QUALIFYING", "CSR", dblHisQualiAmt1, dblHisQualiAmt2, dblHisaddQuali, dblHisQualiAmt3, dblHistrfQuali, dblHisdispQuali, dblHisadjQuali, dblHisbalQuali)
                                dblHisNQualiAmt1 = 0
                                dblHisNQualiAmt2 = 0
                                dblHisaddNQuali = 0
                                dblHisNQualiAmt3 = 0
                                dblHistrfNQuali = 0
                                dblHisdispNQuali = 0
                                dblHisadjNQuali = 0
                                dblHisbalNQuali = 0
                                pclsTrxARComputeDepn.ps_RetrieveQualinNonQualiAmt(i, strAssetItemCode, "NONQUALIFYING", "CSR", dblHisNQualiAmt1, dblHisNQualiAmt2, dblHisaddNQuali, dblHisNQualiAmt3, dblHistrfNQuali, dblHisdispNQuali, dblHisadjNQuali, dblHisbalNQuali)

                                ' History uses the same restricted and unrestricted rules as the
                                ' current period, applied to the stored closing balances and
                                ' movements.
                                If blnCondition Then
                                    ' Unlike the current period, a history period whose two stored
                                    ' balances are both zero keeps zero bases instead of taking
                                    ' the restriction amount.
                                    If dblHisbalQuali = 0 And dblHisbalNQuali = 0 Then
                                        dblHisQuali = dblHisbalQuali
                                        dblHisNonQuali = dblHisbalNQuali
                                    Else
                                        dblHisNonQuali = dblHisbalQuali + dblHisbalNQuali - dblMinimumRestrictionBetween

                                        If gDepDisposal And gDepAsset Then
                                            dblHisNonQuali = dblHisNonQuali - dblHisdispQuali - dblHisdispNQuali

                                        ElseIf gDepDisposal And Not gDepAsset Then
                                            dblHisNonQuali = dblHisNonQuali - dblHisdispQuali - dblHisaddQuali - dblHistrfQuali - dblHisadjQuali - dblHisdispNQuali - dblHisaddNQuali - dblHistrfNQuali - dblHisadjNQuali

                                        ElseIf Not gDepDisposal And Not gDepAsset Then
                                            dblHisNonQuali = dblHisNonQuali - dblHisaddQuali - dblHistrfQuali - dblHisadjQuali - dblHisaddNQuali - dblHistrfNQuali - dblHisadjNQuali
                                        End If
                                        If dblHisNonQuali < 0 Then dblHisNonQuali = 0

                                        dblHisQuali = dblMinimumRestrictionBetween

                                    End If

                                Else
                                    ' In the unrestricted branch, history bases are the stored
                                    ' balances less the movements selected by the flags, with no
                                    ' floor at zero.
                                    dblHisQuali = dblHisbalQuali
                                    dblHisNonQuali = dblHisbalNQuali

                                    If gDepDisposal And gDepAsset Then
                                        dblHisQuali = dblHisQuali - dblHisdispQuali
                                        dblHisNonQuali = dblHisNonQuali - dblHisdispNQuali
                                    ElseIf gDepDisposal And Not gDepAsset Then
                                        dblHisQuali = dblHisQuali - dblHisdispQuali - dblHisaddQuali - dblHistrfQuali - dblHisadjQuali
                                        dblHisNonQuali = dblHisNonQuali - dblHisdispNQuali - dblHisaddNQuali - dblHistrfNQuali - dblHisadjNQuali
                                    ElseIf Not gDepDisposal And Not gDepAsset Then
                                        dblHisQuali = dblHisQuali - dblHisaddQuali - dblHistrfQuali - dblHisadjQuali
                                        dblHisNonQuali = dblHisNonQuali - dblHisaddNQuali - dblHistrfNQuali - dblHisadjNQuali
                                    End If
                                End If


                                ' Same rate formula as the current period, so the history and
                                ' current amounts stay comparable.
                                If objPercent.blnUsePercentage = True Then
                                    dblHisAQualiAMount = dblHisQuali * (IsDBNumberNull(objPercent.nPercent) / 100) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                                    dblHisANonQualiAMount = dblHisNonQuali * (IsDBNumberNull(objPercent.nPercent) / 100) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                                Else
                                    dblHisAQualiAMount = dblHisQuali * (IsDBNumberNull(objPercent.nDenominator) / IsDBNumberNull(objPercent.nNumerator)) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                                    dblHisANonQualiAMount = dblHisNonQuali * (IsDBNumberNull(objPercent.nDenominator) / IsDBNumberNull(objPercent.nNumerator)) * (IsDBNumberNull(objPercent.nDepValue1) / IsDBNumberNull(objPercent.nDepValue2))
                                End If

                                ' Each history period is also spread over the highest period
                                ' number, matching the current-period share.
                                If gTransactionYearType <> "YEAR" Then
                                    dblHisAQualiAMount = dblHisAQualiAMount * (1 / CInt(retrieveMaxPeriod("")))
                                    dblHisANonQualiAMount = dblHisANonQualiAMount * (1 / CInt(retrieveMaxPeriod("")))
                                End If

                                ' These running totals are added into the current amount below and
                                ' then subtracted after rounding.
                                dblAQualiAMountTotal = dblAQualiAMountTotal + dblHisAQualiAMount
                                dblANonQualiAMountTotal = dblANonQualiAMountTotal + dblHisANonQualiAMount

                            Next

                        End If
                    End If

                    ' Adding the history total before rounding lets the fractions carried by
                    ' earlier periods land in this period.
                    dblAQualiAMount = dblAQualiAMount + dblAQualiAMountTotal
                    dblANonQualiAMount = dblANonQualiAMount + dblANonQualiAMountTotal

                    ' Math.Round with no mode uses banker's rounding, so a value exactly halfway
                    ' rounds to the even whole number.
                    dblADQualifyingRemaining = Math.Round(dblAQualiAMount, 0)
                    dblADNonQualifyingRemaining = Math.Round(dblANonQualiAMount, 0)

                    ' Example: current 100.4 plus history 200.4 gives 300.8, which rounds to 301.
                    ' Subtracting the rounded history of 200 leaves a charge of 101, not the 100
                    ' that rounding the current amount alone would give.
                    dblADQualifyingRemaining = dblADQualifyingRemaining - Math.Round(dblAQualiAMountTotal, 0)

                    dblADNonQualifyingRemaining = dblADNonQualifyingRemaining - Math.Round(dblANonQualiAMountTotal, 0)

                    txtADQualifyingCharrgePeriod.Text = FormatNumber(dblADQualifyingRemaining)
                    txtADNonQualifyingCharrgePeriod.Text = FormatNumber(dblADNonQualifyingRemaining)

                    ' Reads which column, if any, must keep a minimum net book value, and how
                    ' large that value is. A value of 1 means qualifying and 2 means
                    ' non-qualifying.
                    pclsTrxAREntry.gs_RetrieveMinimumNetBookValueRestrictionType(cboAssetItem, intThreshold, dblMinimumNetBookValue)

                    '-------------------------------------------------------------------------------------------------------------------------------------------

                    dblTotal = 0
                    ' The sum of the qualifying depreciation already recorded or moved: historical
                    ' adjustment, balance brought forward, transfer, disposal and impairment.
                    dblTotal = IsDBNumberNull(txtADQualifyingHisAdj.Text) + IsDBNumberNull(txtADQualifingBalBF.Text) + IsDBNumberNull(txtADQualifyingTransfer.Text) + IsDBNumberNull(txtADQualifyingDisposal.Text) + IsDBNumberNull(txtADQualifyingAdjImpair.Text)

                    ' The charge is capped at the carried-forward cost less that sum, less the
                    ' minimum net book value when this column is the restricted one, and floored
                    ' at zero. Example: cost 50000, recorded 45000, minimum 1000 and a charge of
                    ' 6000 gives a capped charge of 4000.
                    If intThreshold = 1 Then
                        If IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) > IsDBNumberNull(txtACVQualifyingBalCF.Text) - dblTotal - dblMinimumNetBookValue Then
                            txtADQualifyingCharrgePeriod.Text = IsDBNumberNull(txtACVQualifyingBalCF.Text) - dblTotal - dblMinimumNetBookValue
                            If IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) < 0 Then
                                txtADQualifyingCharrgePeriod.Text = 0
                            End If
                        End If
                    Else
                        If IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) > IsDBNumberNull(txtACVQualifyingBalCF.Text) - dblTotal Then
                            txtADQualifyingCharrgePeriod.Text = IsDBNumberNull(txtACVQualifyingBalCF.Text) - dblTotal
                            If IsDBNumberNull(txtADQualifyingCharrgePeriod.Text) < 0 Then
                                txtADQualifyingCharrgePeriod.Text = 0
                            End If
                        End If
                    End If

                    '-------------------------------------------------------------------------------------------------------------------------------------------

                    dblTotal = 0
                    ' The same sum for the non-qualifying column.
                    dblTotal = IsDBNumberNull(txtADNonQualifyingHisAdj.Text) + IsDBNumberNull(txtADNonQualifingBalBF.Text) + IsDBNumberNull(txtADNonQualifyingTransfer.Text) + IsDBNumberNull(txtADNonQualifyingDisposal.Text) + IsDBNumberNull(txtADNonQualifyingAdjImpair.Text)

                    ' The non-qualifying cap keeps the minimum net book value only when the
                    ' restriction type is 2. Otherwise only the cost less recorded depreciation
                    ' bounds it.
                    If intThreshold = 2 Then
                        If IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text) > IsDBNumberNull(txtACVNonQualifyingBalCF.Text) - dblTotal - dblMinimumNetBookValue Then
                            txtADNonQualifyingCharrgePeriod.Text = IsDBNumberNull(txtACVNonQualifyingBalCF.Text) - dblTotal - dblMinimumNetBookValue
                            If IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text) < 0 Then
                                txtADNonQualifyingCharrgePeriod.Text = 0
                            End If
                        End If
                    Else
                        If IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text) > IsDBNumberNull(txtACVNonQualifyingBalCF.Text) - dblTotal Then

                            txtADNonQualifyingCharrgePeriod.Text = IsDBNumberNull(txtACVNonQualifyingBalCF.Text) - dblTotal
                            If IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text) < 0 Then
                                txtADNonQualifyingCharrgePeriod.Text = 0
                            End If
                        End If
                    End If


                    ' A capped value is written back as a raw number, so both boxes are
                    ' reformatted to keep a consistent display whether or not a cap applied.
                    txtADQualifyingCharrgePeriod.Text = FormatNumber(txtADQualifyingCharrgePeriod.Text)
                    txtADNonQualifyingCharrgePeriod.Text = FormatNumber(txtADNonQualifyingCharrgePeriod.Text)

                End If
                ' Releases the dialog after a compute or a cancel alike, once its values have been
                ' read.
                objPercent.Dispose()

            End If

        Catch ex As Exception
            ' Any exception in the calculation or the data calls goes to the shared error handler.
            ' The charge boxes may then hold values from a partly finished run.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


#End Region
End Class

'Namespace FinDefTax
