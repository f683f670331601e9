' Handles the toolbar and record navigation for the asset-disposal transaction form: save-and-new,
' delete, close, and moving up or down through the summary grid. The handlers share form state:
' sFinCode is the code of the loaded record, iCurRow is its row in dgvSummary, mblnDirty tracks
' unsaved edits, and blnFormLoad marks code-driven control changes so DataTextChanged ignores
' them. Each save path checks user security, then runs gf_Validate, then gf_SaveRecord, and stops
' at the first False. After a save it clears and re-initializes the form. Navigation loads another
' grid row through RetrieveFormData, which fills the controls and recomputes the totals.
Imports FinDefTax.globalModule

Partial Public Class Trx_AR_Disposal
    Inherits FinDefTax.bsForm

#Region "Global Declaration"

#End Region

#Region "Button Events"

    ''' <summary>
    ''' Validates and saves the current record, then resets the form for a new entry. If the
    ''' security check, validation or save returns False, the form and its values are left as they
    ''' were.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARDisposal
            If .gf_ValidateUserSecurities(True) = True Then

                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, _
                                cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, _
                                txtADQualifying, txtCostQualifying, txtADNonQualifying, txtCostNonQualifying, _
                                sTypeOFFinance, txtTWDV, txtCapitalAllowanceClaimed, txtFLCreditor, _
                                txtCostTotal) = True Then

                    If .gf_SaveRecord(sFinCode, cboPeriod, sTypeOFFinance, cboAssetItem, cboCAItem, _
                                        txtRemarks, chkClawback, txtDisposalProceedQualifying, _
                                        txtDisposalProceedNonQualifying, txtCostQualifying, _
                                        txtCostNonQualifying, txtADQualifying, txtADNonQualifying, _
                                        txtTWDV, txtNotionalAllowance, txtFLCreditor, chkClassDisposalItem, _
                                        txtTypeFinance, Me.Name) = True Then

                        ' blnFormLoad is True while the controls are cleared, so the TextChanged
                        ' events raised by clearing neither mark the form dirty nor recompute
                        ' totals.
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        blnFormLoad = False
                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                        ' Set after initialization because initialization runs with blnFormLoad
                        ' already False, so a change event raised there could have set mblnDirty
                        ' to Dirty.
                        mblnDirty = clsData.Modified.Clean

                        ' The first editable field depends on the transaction year type: asset
                        ' type when it is "YEAR", otherwise the period.
                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If
                End If

            End If

        End With 'pclsTrxARDisposal
    End Sub

    ''' <summary>
    ''' The security check is called with False here, while the save paths pass True. iDeleteDirty
    ''' is set to 1 by RetrieveFormData once a record has loaded, and gf_DeleteInfo receives it with
    ''' the confirmation request. Only a Yes result goes on to delete sFinCode.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARDisposal

            If .gf_ValidateUserSecurities(False) = True Then

                If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then

                    If .gf_DeleteRecord(sFinCode, True, Me.Name) = True Then

                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        blnFormLoad = False
                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                        mblnDirty = clsData.Modified.Clean
                        ' The summary tab is shown after the delete because the detail fields no
                        ' longer hold a record.
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If

                End If

            End If
        End With  'pclsTrxARDisposal

    End Sub

    ''' <summary>
    ''' iClickTime stays 1 only while this close dialog is handled and is set back to 0 at the end.
    ''' A Yes result saves and closes through the save-and-close handler. Any result other than Yes
    ''' or No leaves mblnDirty unchanged.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        iClickTime = 1

        Dim dlgCloseResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        End If

        ' This is reset when the user chose to discard, so the close path does not prompt about the
        ' same changes again.
        If dlgCloseResult = DialogResult.No Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0

    End Sub

    ''' <summary>
    ''' When gf_NavigateRecord returns Yes, the current record goes through the same security,
    ''' validation and save chain as save-and-new before the move. A failure at any step cancels the
    ''' move. Any other result moves down without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            With pclsTrxARDisposal
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, _
                                    cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, _
                                    txtADQualifying, txtCostQualifying, txtADNonQualifying, txtCostNonQualifying, _
                                    sTypeOFFinance, txtTWDV, txtCapitalAllowanceClaimed, txtFLCreditor, _
                                    txtCostTotal) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, sTypeOFFinance, cboAssetItem, cboCAItem, _
                                            txtRemarks, chkClawback, txtDisposalProceedQualifying, _
                                            txtDisposalProceedNonQualifying, txtCostQualifying, _
                                            txtCostNonQualifying, txtADQualifying, txtADNonQualifying, _
                                            txtTWDV, txtNotionalAllowance, txtFLCreditor, chkClassDisposalItem, _
                                            txtTypeFinance, Me.Name) = True Then
                            ' Unlike save-and-new, blnFormLoad stays True through NavigateDown, so
                            ' the values loaded from the next row do not mark the form dirty.
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            mblnDirty = clsData.Modified.Clean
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
            End With

        Else
            ' This branch moves without saving; blnFormLoad still shields the loaded values from
            ' the dirty flag.
            blnFormLoad = True
            NavigateDown()
            blnFormLoad = False

            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the down handler, but moves one row toward the top of the summary grid.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            With pclsTrxARDisposal
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, _
                                    cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, _
                                    txtADQualifying, txtCostQualifying, txtADNonQualifying, txtCostNonQualifying, _
                                    sTypeOFFinance, txtTWDV, txtCapitalAllowanceClaimed, txtFLCreditor, _
                                    txtCostTotal) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, sTypeOFFinance, cboAssetItem, cboCAItem, _
                                            txtRemarks, chkClawback, txtDisposalProceedQualifying, _
                                            txtDisposalProceedNonQualifying, txtCostQualifying, _
                                            txtCostNonQualifying, txtADQualifying, txtADNonQualifying, _
                                            txtTWDV, txtNotionalAllowance, txtFLCreditor, chkClassDisposalItem, _
                                            txtTypeFinance, Me.Name) = True Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            mblnDirty = clsData.Modified.Clean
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
            End With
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

    End Sub

#End Region

#Region "Navigate Record"

    ''' <summary>
    ''' At row 0 this does nothing. Exceptions are reported, and iCurRow changes only after
    ''' RetrieveFormData returns.
    ''' </summary>
    Private Sub NavigateUp()
        ' The current code is kept so it can be restored if loading fails. For example, at iCurRow
        ' 3 the code is read from grid row 2, and iCurRow becomes 2 only after that record loads.
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = CType(dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Disposal_Code").Value, String)
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Restoring the code keeps sFinCode matching the row at iCurRow. blnDoubleClick is
            ' cleared because RetrieveFormData sets it True before a call that may throw.
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as NavigateUp, one row further down. The previous code is restored on an
    ''' exception, and iCurRow advances only after the record loads.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevFinCode As String = sFinCode
        Try
            ' The last valid index is Rows.Count - 1. With 5 rows and iCurRow 4, the test 4 < 4 is
            ' False, so nothing changes on the last row.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = CType(dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Disposal_Code").Value, String)
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for sFinCode into the detail controls. blnDoubleClick is True for the
    ''' duration of the load. Totals are recomputed and iDeleteDirty is set only when
    ''' gf_RetrieveRecord reports success, so a failed load leaves the delete flag as it was.
    ''' </summary>
    Private Sub RetrieveFormData()

        Dim blnResult As Boolean

        blnDoubleClick = True
        With pclsTrxARDisposal

            blnResult = .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, _
                                            cboAssetItem, cboCAItem, chkFilterOption, txtRemarks, _
                                            chkClawback, txtDisposalProceedQualifying, txtDisposalProceedNonQualifying, _
                                            txtCostQualifying, txtCostNonQualifying, txtADQualifying, txtADNonQualifying, _
                                            txtTWDV, txtNotionalAllowance, txtFLCreditor, chkClassDisposalItem)

            If blnResult = True Then
                Call ps_ComputeTotal()
                ' iDeleteDirty is passed to gf_DeleteInfo by the delete handler.
                iDeleteDirty = 1
            End If

        End With 'pclsTrxARDisposal
        ' This line is skipped if the retrieve throws; NavigateUp and NavigateDown then clear the
        ' flag in their handlers.
        blnDoubleClick = False

    End Sub

#End Region

#Region "Form Validations and Events"

    ''' <summary>
    ''' Shared handler for the amount text boxes. During code-driven fills (blnFormLoad True) it
    ''' does nothing. A user edit marks the form dirty, clears error marks left by an earlier
    ''' validation, and recomputes the totals so they follow each keystroke.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtGainLossDispNonQualifying.TextChanged, txtGainLossDispQualifying.TextChanged, _
                txtNetCarryAmountNonQualifying.TextChanged, txtADNonQualifying.TextChanged, _
                txtDisposalProceedQualifying.TextChanged, txtDisposalProceedNonQualifying.TextChanged, _
                txtCostQualifying.TextChanged, txtCostNonQualifying.TextChanged, _
                txtADQualifying.TextChanged, txtNetCarryAmountQualifying.TextChanged, _
                txtNotionalAllowance.TextChanged, txtTWDV.TextChanged, txtFLCreditor.TextChanged

        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()

            Call ps_ComputeTotal()
        End If

    End Sub

#End Region

End Class
