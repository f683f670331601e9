' Runs the equity-component form's tab switching, its toolbar save, delete and close actions, and
' record-by-record moves through the summary grid. Each path that clears or reloads the controls
' sets blnFormLoad first, so DataTextChanged does not mark the form dirty, and then resets
' mblnDirty to Clean once the form matches stored data. Every save runs the security check and
' gf_Validate before gf_SaveRecord, and only a successful save goes on to clear, close or move.
' Moves track the grid position in iCurRow and load the record whose code sits in that row through
' RetrieveFormData.
Imports FinDefTax.clsData

Partial Public Class Trx_AR_EquityComponent
    Inherits bsForm

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        ' Index 0 is the summary side; any other index is the details side.
        If tabInfomation.SelectedIndex = 0 Then
            ' Unsaved edits block the switch: the details tab is reselected and nothing is
            ' cleared.
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            ' Held True while clearing and reinitializing, so DataTextChanged ignores the text
            ' changes this causes.
            blnFormLoad = True

            With pclsTrxAREquityComponent
                .gf_ClearFormVer2(Me)
                gs_ClearForm()

                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                                  mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
            End With

            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean

            ' With no retrieved record, gf_DeleteInfo gets 0; RetrieveFormData sets it back to 1.
            iDeleteDirty = 0

            ' An empty filter or the dotted placeholder means no filter, so the grid is left as
            ' initialized.
            If lFilter = "" Or lFilter = ".........." Then

            Else
                dtTable = dgvSummary.dgvData.DataSource

                ' Scans from the second column to the next-to-last one. Each string column
                ' replaces the row filter, and the loop stops at the first column with a positive
                ' MaxLength whose view has rows.
                For i As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(i).DataType.Equals(GetType(System.String)) Then
                        ' Quotes are doubled for the filter syntax; for example, ab'c becomes Like
                        ' '%ab''c%'.
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If

                    If dtTable.Columns(i).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
            ' Under a yearly transaction type the first input is the asset type; otherwise it is
            ' the period.
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If


            mblnDirty = clsData.Modified.Clean

            ' The grid's filter text is saved here so it can be applied again on the next return
            ' to the summary tab.
            If dgvSummary.lblFilter.Text = ".........." Then

            Else
                lFilter = dgvSummary.lblFilter.Text

            End If

        End If

    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxAREquityComponent
            ' The record is saved and the form closed only when the security check, validation and
            ' save all succeed. Any failure leaves the form open with its edits and mblnDirty
            ' unchanged.
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate) = True Then

                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate, txtHACarryingAmount, txtCFCarryAmount, txtCurrent, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()

                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxAREquityComponent
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate) = True Then

                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate, txtHACarryingAmount, txtCFCarryAmount, txtCurrent, Me.Name) = True Then
                        ' blnFormLoad is cleared before gf_IntializeForm runs, so text events
                        ' raised there can mark the form dirty; the reset to Clean afterwards
                        ' undoes that.
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False

                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                                          mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)


                        mblnDirty = clsData.Modified.Clean

                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxAREquityComponent
            ' The delete prompt depends on iDeleteDirty, which is 1 only after a record has been
            ' retrieved.
            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, True, Me.Name) = True Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False

                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                                          mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)

                        mblnDirty = clsData.Modified.Clean

                        ' After a delete there is no current record, so the view returns to the
                        ' summary grid.
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If


                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        ' iClickTime stays 1 only while the close prompt and any resulting save are running.
        iClickTime = 1

        Dim dlgResult As DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            ' A Yes answer takes the full save-and-close path, including its validation.
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> DialogResult.Cancel Then
            ' Cleared when the edits are dropped; Cancel or a failed save keeps them pending.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxAREquityComponent
            ' The answer to gf_NavigateRecord, given the dirty state, decides whether the current
            ' edits are saved before moving.
            If gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate, txtHACarryingAmount, txtCFCarryAmount, txtCurrent, Me.Name) = True Then
                            ' blnFormLoad stays True through clearing, reinitializing and loading
                            ' the next record, so none of these marks the form dirty.
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                                              mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
                            ' If the save fails, this is not reached and the current record stays
                            ' on screen.
                            NavigateDown()

                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                ' Without a save, the move loads the next record over any edits and leaves the
                ' form Clean.
                blnFormLoad = True

                NavigateDown()

                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboAssetType.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxAREquityComponent
            If gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate, txtHACarryingAmount, txtCFCarryAmount, txtCurrent, Me.Name) = True Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                                              mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
                            ' Mirrors the down path; only the direction of the move differs.
                            NavigateUp()

                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True

                NavigateUp()

                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboAssetType.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub


    Private Sub NavigateUp()
        ' The code is kept so that a failed load can restore the record identity that was shown
        ' before.
        Dim sPrevFinCode = sFinCode
        Try
            ' Row 0 is the top, so for example iCurRow 3 loads row 2 and becomes 2, while iCurRow
            ' 0 does nothing.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_EquityComponents_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' iCurRow changes only after the load succeeds, so an exception leaves the
                ' position unchanged.
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            ' An exception inside RetrieveFormData skips its own reset of blnDoubleClick, so the
            ' flag is cleared here.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()
        Dim sPrevFinCode = sFinCode
        Try
            ' The last index is Rows.Count - 1; with 5 rows, iCurRow 4 stays put and iCurRow 2
            ' moves to 3.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_EquityComponents_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


    Private Sub RetrieveFormData()
        ' blnDoubleClick is True only for the duration of the retrieval.
        blnDoubleClick = True

        With pclsTrxAREquityComponent
            ' Only a successful retrieval recomputes the totals and enables the delete prompt.
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetItem) = True Then
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only txtCurrent is wired to this handler, so edits to other controls do not set the dirty
    ''' flag here.
    ''' </summary>
    Private Sub DataTextChanged(sender As Object, e As EventArgs) Handles txtCurrent.TextChanged
        ' Changes made by code during clearing, loading or moving are ignored, so only user edits
        ' mark the form dirty.
        If blnFormLoad = True Then
            Exit Sub
        Else
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ' Totals are recomputed on every user keystroke in txtCurrent.
            ps_ComputeTotal()
        End If
    End Sub
End Class
