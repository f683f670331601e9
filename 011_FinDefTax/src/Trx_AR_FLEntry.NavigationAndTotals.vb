' Loads an entry into the form when stepping down the summary grid, and keeps the total and
' carried-forward boxes in step with the editable amount boxes. NavigateDown puts the next row's
' code in sFinCode and calls RetrieveFormData. That fills the boxes, fetches the brought-forward
' and current-period figures, then calls ps_ComputeTotal. DataTextChanged calls ps_ComputeTotal
' again after edits. blnDoubleClick is raised for the span of a load, and mblnDirty is reset to
' Clean after each load because the load itself rewrites boxes that DataTextChanged watches.
Partial Public Class Trx_AR_FLEntry
    Inherits FinDefTax.bsForm

#Region "Standard Valiables"
#End Region

#Region "Standard Procedures"

    ''' <summary>
    ''' Does nothing on the last row: with 5 rows, iCurRow 4 fails the 4 &lt; 4 test, so the form
    ''' stays on the current record.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows.Item(iCurRow + 1).Cells.Item("Fin_AR_FLEntry_Code").Value()
                Call RetrieveFormData()
                ' Clears the Dirty flag that the load's own text changes may have set through
                ' DataTextChanged.
                mblnDirty = clsData.Modified.Clean
                ' The row index moves only after RetrieveFormData returns without throwing. A
                ' failed load is reported below, the previous record is reloaded and the position
                ' stays where it was.
                iCurRow += 1
            End If
        Catch ex As Exception
            ' Restores the code so the reload below shows the record the unchanged iCurRow still
            ' points to.
            sFinCode = sPrevCode
            ' RetrieveFormData left by the exception before its closing reset, so the flag is
            ' lowered here.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
            ' A second failure during the reload is swallowed rather than reported again, leaving
            ' the form on whatever was loaded.
            Try
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
            Catch
                blnDoubleClick = False
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The balances, linkage figures, totals and iDeleteDirty are refreshed only when
    ''' gf_RetrieveRecord returns True; on False they keep their previous values.
    ''' </summary>
    Private Sub RetrieveFormData()
        Dim sMonth As String

        blnDoubleClick = True
        If pclsTrxARFLEntry.gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, _
        txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, _
        txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, _
        txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, _
        txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition) = True Then
            ' The fiscal month and the item code, read from the combos after gf_RetrieveRecord has
            ' set them, together key both lookups below.
            sMonth = cboPeriod.Text("FiscalMonth")
            pclsTrxARFLEntry.gs_RetrieveBalBF(cboAssetItem.Text("Fin_AR_Item_Code"), sMonth, txtPrincipleQualifyingBalBF, txtPrincipleNonQualifyingBalBF, txtInterestQualifingBalBF, txtInterestNonQualifingBalBF)
            pclsTrxARFLEntry.gs_RetrieveCurrentPeriodLinkage(cboAssetItem.Text("Fin_AR_Item_Code"), sMonth, txtPrincipleQualifyingRepayment, txtPrincipleNonQualifyingRepayment, txtPrincipleQualifyingSettlement, txtPrincipleNonQualifyingSettlement, txtInterestQualifyingRepayment, txtInterestNonQualifyingRepayment, txtInterestQualifyingSettlement, txtInterestNonQualifyingSettlement)
            ' Totals run last because ps_ComputeTotal reads the brought-forward, repayment and
            ' settlement boxes filled by the two calls above.
            Call ps_ComputeTotal()
            iDeleteDirty = 1
        End If
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only the eight history-adjustment and addition boxes are wired here; brought-forward,
    ''' repayment and settlement boxes change only through RetrieveFormData.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrincipleQualifyingAddition.TextChanged, _
    txtPrincipleQualifyingAddition.TextAlignChanged, _
    txtPrincipleNonQualifyingAddition.TextChanged, _
    txtPrincipleNonQualifyingHistAdj.TextChanged, _
    txtPrincipleQualifyingHistAdj.TextChanged, _
    txtInterestQualifyingAddition.TextChanged, _
    txtInterestNonQualifyingAddition.TextChanged, _
    txtInterestNonQualifyingHisAdj.TextChanged, _
    txtInterestQualifyingHisAdj.TextChanged
        ' During form load the text changes are not user edits, so the record is neither marked
        ' dirty nor re-totalled.
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            Call ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' For principal and then interest, sums each qualifying and non-qualifying pair into a total
    ''' box, sums the five columns down each side into its carried-forward box, then builds the
    ''' total carried-forward from the five total boxes. Example: history adjustment 100, brought
    ''' forward 1,000, addition 200, repayment -300, settlement 0 give a carried-forward of 1,000;
    ''' values are added exactly as they stand.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblTotal As Double

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingHistAdj.Text) + IsDBNumberNull(txtPrincipleNonQualifyingHistAdj.Text)
        txtPrincipleTotalHistAdj.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingBalBF.Text) + IsDBNumberNull(txtPrincipleNonQualifyingBalBF.Text)
        txtPrincipleTotalBalBF.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingAddition.Text) + IsDBNumberNull(txtPrincipleNonQualifyingAddition.Text)
        txtPrincipleTotalAddition.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingRepayment.Text) + IsDBNumberNull(txtPrincipleNonQualifyingRepayment.Text)
        txtPrincipleTotalRepayment.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingSettlement.Text) + IsDBNumberNull(txtPrincipleNonQualifyingSettlement.Text)
        txtPrincipleTotalSettlement.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleQualifyingHistAdj.Text) + IsDBNumberNull(txtPrincipleQualifyingBalBF.Text) + IsDBNumberNull(txtPrincipleQualifyingAddition.Text) + IsDBNumberNull(txtPrincipleQualifyingRepayment.Text) + IsDBNumberNull(txtPrincipleQualifyingSettlement.Text)
        txtPrincipleQualifyingBalCF.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtPrincipleNonQualifyingHistAdj.Text) + IsDBNumberNull(txtPrincipleNonQualifyingBalBF.Text) + IsDBNumberNull(txtPrincipleNonQualifyingAddition.Text) + IsDBNumberNull(txtPrincipleNonQualifyingRepayment.Text) + IsDBNumberNull(txtPrincipleNonQualifyingSettlement.Text)
        txtPrincipleNonQualifyingBalCF.Text = FormatNumber(dblTotal)

        ' Reads back the total boxes written earlier in this call, so these lines must stay after
        ' them and the formatted text must convert back through IsDBNumberNull.
        dblTotal = IsDBNumberNull(txtPrincipleTotalHistAdj.Text) + IsDBNumberNull(txtPrincipleTotalBalBF.Text) + IsDBNumberNull(txtPrincipleTotalAddition.Text) + IsDBNumberNull(txtPrincipleTotalRepayment.Text) + IsDBNumberNull(txtPrincipleTotalSettlement.Text)
        txtPrincipleTotalBalCF.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifyingHisAdj.Text) + IsDBNumberNull(txtInterestNonQualifyingHisAdj.Text)
        txtInterestTotalHisAdj.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifingBalBF.Text) + IsDBNumberNull(txtInterestNonQualifingBalBF.Text)
        txtInterestTotalBalBF.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifyingAddition.Text) + IsDBNumberNull(txtInterestNonQualifyingAddition.Text)
        txtInterestTotalAddition.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifyingRepayment.Text) + IsDBNumberNull(txtInterestNonQualifyingRepayment.Text)
        txtInterestTotalRepayment.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifyingSettlement.Text) + IsDBNumberNull(txtInterestNonQualifyingSettlement.Text)
        txtInterestTotalSettlement.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestQualifyingHisAdj.Text) + IsDBNumberNull(txtInterestQualifingBalBF.Text) + IsDBNumberNull(txtInterestQualifyingAddition.Text) + IsDBNumberNull(txtInterestQualifyingRepayment.Text) + IsDBNumberNull(txtInterestQualifyingSettlement.Text)
        txtInterestQualifyingBalCF.Text = FormatNumber(dblTotal)

        dblTotal = IsDBNumberNull(txtInterestNonQualifyingHisAdj.Text) + IsDBNumberNull(txtInterestNonQualifingBalBF.Text) + IsDBNumberNull(txtInterestNonQualifyingAddition.Text) + IsDBNumberNull(txtInterestNonQualifyingRepayment.Text) + IsDBNumberNull(txtInterestNonQualifyingSettlement.Text)
        txtInterestNonQualifyingBalCF.Text = FormatNumber(dblTotal)

        ' Same dependency as the principal total: the five interest total boxes above must already
        ' hold this call's results.
        dblTotal = IsDBNumberNull(txtInterestTotalHisAdj.Text) + IsDBNumberNull(txtInterestTotalBalBF.Text) + IsDBNumberNull(txtInterestTotalAddition.Text) + IsDBNumberNull(txtInterestTotalRepayment.Text) + IsDBNumberNull(txtInterestTotalSettlement.Text)
        txtInterestTotalBalCF.Text = FormatNumber(dblTotal)
    End Sub

#End Region

End Class
