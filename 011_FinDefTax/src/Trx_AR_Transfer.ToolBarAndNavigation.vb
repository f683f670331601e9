' Toolbar handling for the transfer entry form: save-and-new, delete, close, and up and down moves
' through the rows of the summary grid, plus dirty tracking for the edit boxes. The current record
' is held in sFinCode and its grid row in iCurRow, and the navigation helpers change both
' together. Every save path runs in the same order: security check, then gf_Validate, then
' gf_SaveRecord, and only after a successful save are the form cleared, the form reinitialised and
' the focus reset. mblnDirty is set by the TextChanged handlers and cleared after any save,
' delete, discard or load, and it decides whether closing or moving asks to save first.
Partial Public Class Trx_AR_Transfer
    Inherits bsForm

#Region "Data Member"

#End Region

#Region "Controls"
#End Region

#Region "Toolbar"
    ''' <summary>
    ''' Each step runs only if the one before it returns True, so a failed security check,
    ''' validation or save leaves the entered data on screen and mblnDirty unchanged.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        With pclsTrxARTransfer
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, chkFromFilterOption, cboFromAssetType, _
                                cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, _
                                chkToFilterOption, cboToAssetType, cboToMainCat, cboToSubCat, cboToAssetItem, _
                                cboToCAItem, txtFromTypeFinance, txtToTypeFinance, _
                                txtCVQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtExpenditure, _
                                txtResidual) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboFromAssetItem, cboToAssetItem, _
                                      cboFromCAItem, cboToCAItem, txtRemarks, _
                                      txtCVQualifying, txtCVNonQualifying, txtADQualifying, _
                                      txtADNonQualifying, sFromTypeOFFinance, sToTypeOFFinance, _
                                      txtResidual, txtFromTypeFinance, txtToTypeFinance, _
                                      Me.Name) = True Then
                        ' The form is cleared before gf_IntializeForm runs, so the summary grid
                        ' and period controls are rebuilt on an empty form before the dirty flag
                        ' is reset.
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromAssetType, cboToAssetType)
                        mblnDirty = clsData.Modified.Clean
                        ' In "YEAR" mode the cursor goes to the source asset type; in any other
                        ' mode the period is picked first.
                        If gTransactionYearType = "YEAR" Then
                            cboFromAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Unlike the save paths, this asks for the security check with False and leaves the handler
    ''' when the result is False.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARTransfer
            If .gf_ValidateUserSecurities(False) = False Then Exit Sub

            ' iDeleteDirty is passed to the confirmation prompt; RetrieveFormData sets it to 1
            ' whenever a record is loaded, and only a Yes answer leads to the delete.
            If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then

                If .gf_DeleteRecord(sFinCode, True, Me.Name) = True Then
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromAssetType, cboToAssetType)
                    mblnDirty = clsData.Modified.Clean
                    ' After a delete the summary tab is brought forward, because the record that
                    ' was shown no longer exists.
                    tabInfomation.SelectTab("tabpSummary")
                    If gTransactionYearType = "YEAR" Then
                        cboFromAssetType.Focus()
                    Else
                        cboPeriod.Focus()
                    End If

                End If
            End If
        End With

    End Sub
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        ' iClickTime stays at 1 for the whole close prompt, including the save-and-close call on
        ' Yes, and is set back to 0 whatever the answer was.
        iClickTime = 1
        ' gf_CloseForm gets mblnDirty, and its answer picks the path: Yes saves and closes, No
        ' drops the edits, and any other answer falls through without changes.
        Dim dlgCloseResult As Windows.Forms.DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgCloseResult = Windows.Forms.DialogResult.No Then
            ' This is reset only when the user chose to drop the edits, so a cancelled close or a
            ' failed save keeps them flagged as unsaved.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Moving down needs the same save steps as save-and-new, but after a successful save it moves
    ''' one row instead of staying on a new record.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        ' A Yes from gf_NavigateRecord means saving before the move; if validation or the save
        ' fails, no move happens and the edits stay on screen.
        If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
            With pclsTrxARTransfer
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, chkFromFilterOption, cboFromAssetType, _
                                    cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, _
                                    chkToFilterOption, cboToAssetType, cboToMainCat, cboToSubCat, cboToAssetItem, _
                                    cboToCAItem, txtFromTypeFinance, txtToTypeFinance, _
                                    txtCVQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtExpenditure, _
                                    txtResidual) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboFromAssetItem, cboToAssetItem, _
                                          cboFromCAItem, cboToCAItem, txtRemarks, _
                                          txtCVQualifying, txtCVNonQualifying, txtADQualifying, _
                                          txtADNonQualifying, sFromTypeOFFinance, sToTypeOFFinance, _
                                          txtResidual, txtFromTypeFinance, txtToTypeFinance, _
                                          Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromAssetType, cboToAssetType)
                            ' NavigateDown reads the next row from the grid that gf_IntializeForm
                            ' has just rebuilt, still using the iCurRow index from before the
                            ' save.
                            NavigateDown()
                            If gTransactionYearType = "YEAR" Then
                                cboFromAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            End With
        Else
            ' Any answer other than Yes moves without saving, and NavigateDown marks the newly
            ' loaded record clean, so the unsaved edits are dropped.
            NavigateDown()
            If gTransactionYearType = "YEAR" Then
                cboFromAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the down button, only moving one row toward the top of the grid.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
            With pclsTrxARTransfer
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, chkFromFilterOption, cboFromAssetType, _
                                    cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, _
                                    chkToFilterOption, cboToAssetType, cboToMainCat, cboToSubCat, cboToAssetItem, _
                                    cboToCAItem, txtFromTypeFinance, txtToTypeFinance, _
                                    txtCVQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtExpenditure, _
                                    txtResidual) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboFromAssetItem, cboToAssetItem, _
                                          cboFromCAItem, cboToCAItem, txtRemarks, _
                                          txtCVQualifying, txtCVNonQualifying, txtADQualifying, _
                                          txtADNonQualifying, sFromTypeOFFinance, sToTypeOFFinance, _
                                          txtResidual, txtFromTypeFinance, txtToTypeFinance, _
                                          Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromAssetType, cboToAssetType)
                            NavigateUp()
                            If gTransactionYearType = "YEAR" Then
                                cboFromAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            End With
        Else
            NavigateUp()
            If gTransactionYearType = "YEAR" Then
                cboFromAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the record in the grid row above iCurRow and makes it the current record; at the first
    ''' row it does nothing.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldCode As String = sFinCode
        Try
            ' With five rows the indexes run 0 to 4; at row 0 the test fails and the form stays as
            ' it is, and at row 3 the code is read from row 2.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Trsf_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' As in NavigateDown, the index changes only after RetrieveFormData returns, so a
                ' failed load leaves iCurRow on the row shown before.
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Go back to the record that was shown before the move.
            sFinCode = sOldCode
            ' The reload runs only when a record code was held before the move, and its inner
            ' Catch drops a second failure so that the first exception is the one passed to the
            ' error handler.
            If sOldCode <> "" Then
                Try
                    RetrieveFormData()
                    mblnDirty = clsData.Modified.Clean
                Catch
                End Try
            End If
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub NavigateDown()
        Dim sOldCode As String = sFinCode
        Try
            ' The upper bound is Count - 1, so with five rows a move down from index 4 is skipped;
            ' an empty grid gives -1, and the test fails for any index.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Trsf_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' iCurRow moves only after retrieval returns, so if retrieval fails, the index
                ' still points at the row shown before.
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            ' Go back to the record that was shown before the move.
            sFinCode = sOldCode
            If sOldCode <> "" Then
                Try
                    RetrieveFormData()
                    mblnDirty = clsData.Modified.Clean
                Catch
                End Try
            End If
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Fills every combo, check box and text box from the record named by sFinCode; the callers set
    ''' mblnDirty to Clean right after this, so any TextChanged handler that fires while the boxes
    ''' are filled does not leave the loaded record marked as edited.
    ''' </summary>
    Private Sub RetrieveFormData()

        With pclsTrxARTransfer
            .gf_RetrieveRecord(sFinCode, cboPeriod, cboFromAssetType, cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, chkFromFilterOption, _
                               cboToAssetType, cboToMainCat, cboToSubCat, cboToAssetItem, cboToCAItem, chkToFilterOption, _
                               txtRemarks, txtCVQualifying, txtCVNonQualifying, txtADQualifying, txtADNonQualifying, txtExpenditure, txtResidual)
            ' This value is what the delete handler passes to gf_DeleteInfo, so it reflects that a
            ' record has been loaded into the form.
            iDeleteDirty = 1
        End With
    End Sub

#End Region


#Region "Form Event"


    ''' <summary>
    ''' Any edit in these boxes marks the form dirty and clears the error icons left by an earlier
    ''' failed validation.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtRemarks.TextChanged, txtADQualifying.TextChanged, _
                txtCVNonQualifying.TextChanged, txtADNonQualifying.TextChanged, txtResidual.TextChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Does the same dirty marking as DataTextChanged and also keeps the expenditure box in step
    ''' with the qualifying amount.
    ''' </summary>
    Private Sub txtCVQualifying_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCVQualifying.TextChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
        ' The expenditure box is recalculated only when both the source and target finance types
        ' are "FINTYPE2"; for any other pair it keeps what it holds.
        If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then

            ' The qualifying text goes through IsDBNumberNull and is then formatted, and this runs
            ' again on every change, so the expenditure box follows each keystroke.
            txtExpenditure.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(txtCVQualifying.Text), False)

        End If
    End Sub

#End Region
End Class
