' Runs the toolbar actions of an entry form (save and new, delete, close, and stepping up or down
' through the rows of the summary grid) and loads the selected record into the detail text boxes.
' Each action runs through pclsTrxAREntry as a chain of calls, and each call runs only if the one
' before it returned True or Yes. The chain is a security check, then validation, then a save or
' delete, then clearing and reinitializing the form. blnFormLoad is raised while controls are
' filled by code, so DataTextChanged does not mark the form dirty during those fills. mblnDirty
' tracks unsaved edits, while sFinCode and iCurRow together identify the current record and its
' grid row.
Partial Public Class Trx_AR_Entry
    Inherits bsForm

#Region "Methods Of Toolbar"

    ''' <summary>
    ''' Any False result in the chain stops it and leaves the entered values on screen. The security
    ''' check gets True here, as in the navigation saves, while delete passes False.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxAREntry
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, sTypeOFFinance, TabControlDetail, txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, txtACVQualifyingBalCF) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, _
                                    txtADQualifyingAdjImpair, txtADNonQualifyingHisAdj, txtADNonQualifyingCharrgePeriod, _
                                    txtADNonQualifyingAdjImpair, txtACVQualifyingHistAdj, txtACVQualifyingAddition, _
                                    txtACVQualifyingAdjImpair, txtACVNonQualifyingHistAdj, txtACVNonQualifyingAddition, _
                                    txtACVNonQualifyingAdjImpair, Me.Name) = True Then

                        ' blnFormLoad stays True across both clears, so the TextChanged events
                        ' raised while the amount boxes are emptied neither set mblnDirty nor
                        ' recompute totals.
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False

                        ' Reinitialization runs after blnFormLoad is lowered, so any TextChanged
                        ' it raises reaches DataTextChanged; the Clean assignment that follows
                        ' discards any dirty mark that could leave.
                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType, Me.cboBizSource, Me.cboLocation, Me.cboDepartment)

                        mblnDirty = Modified.Clean

                        ' Focus goes to the asset type list when the global transaction year type
                        ' is "YEAR", otherwise to the period list.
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

    ''' <summary>
    ''' gf_DeleteInfo receives iDeleteDirty, which RetrieveFormData sets to 1 after a successful
    ''' load, and deletion goes ahead only when it returns Yes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxAREntry
            If .gf_ValidateUserSecurities(False) = True Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, True, Me.Name) = True Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False

                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType, Me.cboBizSource, Me.cboLocation, Me.cboDepartment)

                        mblnDirty = Modified.Clean

                        ' After a delete the summary tab is brought to the front, which Save and
                        ' New does not do.
                        Me.tabInfomation.SelectTab("tabpSummary")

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

    ''' <summary>
    ''' iClickTime is 1 only while the close prompt is handled. Yes saves through the Save and Close
    ''' handler, and Cancel leaves mblnDirty as it was. Any other answer marks the form Clean
    ''' without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgCloseResult As DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' A Yes from gf_NavigateRecord means save first, through the same chain as Save and New, and
    ''' the move happens only if that save succeeds. Any other answer moves down at once and drops
    ''' unsaved edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxAREntry
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, sTypeOFFinance, TabControlDetail, txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, txtACVQualifyingBalCF) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, _
                                        txtADQualifyingAdjImpair, txtADNonQualifyingHisAdj, txtADNonQualifyingCharrgePeriod, _
                                        txtADNonQualifyingAdjImpair, txtACVQualifyingHistAdj, txtACVQualifyingAddition, _
                                        txtACVQualifyingAdjImpair, txtACVNonQualifyingHistAdj, txtACVNonQualifyingAddition, _
                                        txtACVNonQualifyingAdjImpair, Me.Name) = True Then

                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()

                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType, Me.cboBizSource, Me.cboLocation, Me.cboDepartment)

                            ' Here blnFormLoad stays raised through both reinitialization and the
                            ' move, so filling the next record's values cannot mark it dirty;
                            ' NavigateDown itself then sets Clean.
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

    ''' <summary>
    ''' Mirrors the Down handler, but steps to the previous grid row through NavigateUp.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxAREntry
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, sTypeOFFinance, TabControlDetail, txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, txtACVQualifyingBalCF) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, _
                                        txtADQualifyingAdjImpair, txtADNonQualifyingHisAdj, txtADNonQualifyingCharrgePeriod, _
                                        txtADNonQualifyingAdjImpair, txtACVQualifyingHistAdj, txtACVQualifyingAddition, _
                                        txtACVQualifyingAdjImpair, txtACVNonQualifyingHistAdj, txtACVNonQualifyingAddition, _
                                        txtACVNonQualifyingAdjImpair, Me.Name) = True Then

                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()

                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType, Me.cboBizSource, Me.cboLocation, Me.cboDepartment)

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

#End Region

#Region "Methods Of Btn Up Down "

    ''' <summary>
    ''' Does nothing on the first row. For example, with iCurRow at 3 it reads Fin_AR_Entry_Code
    ''' from row 2, loads that record, and sets iCurRow to 2.
    ''' </summary>
    Private Sub NavigateUp()

        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Entry_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                ' iCurRow moves only after retrieval returns, and a failed move restores the
                ' record code and leaves the row index where it was.
                iCurRow = iCurRow - 1
            End If

        Catch ex As Exception
            ' RetrieveFormData resets blnDoubleClick only at its end, so an exception thrown part
            ' way would otherwise leave it True.
            blnDoubleClick = False
            sFinCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try



    End Sub

    ''' <summary>
    ''' The last row index is Count - 1, so with 5 rows, iCurRow 4 is a no-op and iCurRow 2 loads
    ''' row 3. The code is read before retrieval, and the index advances only after retrieval
    ''' returns.
    ''' </summary>
    Private Sub NavigateDown()

        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Entry_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If

        Catch ex As Exception
            blnDoubleClick = False
            sFinCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record named by sFinCode into the entry controls. Only when that load succeeds
    ''' does it go on to fill the brought-forward balances and the current-period linkage amounts,
    ''' then recompute totals. On a failed load none of that runs and iDeleteDirty keeps its old
    ''' value.
    ''' </summary>
    Private Sub RetrieveFormData()

        blnDoubleClick = True 'System will retrieve in RetrieveFormData

        Dim sFiscalMonth As String

        With pclsTrxAREntry
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, _
                                 txtADQualifyingHisAdj, txtADNonQualifyingHisAdj, txtADQualifyingCharrgePeriod, txtADNonQualifyingCharrgePeriod, _
                                   txtADQualifyingAdjImpair, txtADNonQualifyingAdjImpair, txtACVQualifyingHistAdj, txtACVNonQualifyingHistAdj, _
                                   txtACVQualifyingAddition, txtACVNonQualifyingAddition, txtACVQualifyingAdjImpair, txtACVNonQualifyingAdjImpair) = True Then

                ' The fiscal month and item code come from the period and item that
                ' gf_RetrieveRecord has just selected, so both lookups must follow it.
                sFiscalMonth = cboPeriod.Text("FiscalMonth")
                .gs_RetrieveBalBF(cboAssetItem.Text("Fin_AR_Item_Code"), sFiscalMonth, sTypeOFFinance, txtACVQualifyingBalBF, txtACVNonQualifyingBalBF, txtADQualifingBalBF, txtADNonQualifingBalBF)

                .gs_RetrieveCurrentPeriodLinkage(cboAssetItem.Text("Fin_AR_Item_Code"), sFiscalMonth, sTypeOFFinance, txtACVQualifyingHPInstall, txtACVNonQualifyingHPInstall, txtACVQualifyingTransfer, txtACVNonQualifyingTransfer, txtACVQualifyingDisp, txtACVNonQualifyingDisp, txtADQualifyingTransfer, txtADNonQualifyingTransfer, txtADQualifyingDisposal, txtADNonQualifyingDisposal)

                ' Totals are computed only after both the balance and the linkage boxes are
                ' filled, so they include those amounts.
                ps_ComputeTotal()

                ' Marks a loaded record as present, and the delete handler hands this flag to
                ' gf_DeleteInfo.
                iDeleteDirty = 1

            End If

            blnDoubleClick = False 'after retrieve control Dirty value thrown
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Handles twelve editable amount boxes. The balance and linkage boxes are not in the list, so
    ''' filling them never marks the form dirty.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtACVQualifyingAddition.TextChanged, txtACVNonQualifyingAddition.TextChanged, txtACVQualifyingAdjImpair.TextChanged, txtACVNonQualifyingHistAdj.TextChanged, txtACVQualifyingHistAdj.TextChanged, txtACVNonQualifyingAdjImpair.TextChanged, txtADNonQualifyingAdjImpair.TextChanged, txtADQualifyingCharrgePeriod.TextChanged, txtADNonQualifyingCharrgePeriod.TextChanged, txtADQualifyingAdjImpair.TextChanged, txtADNonQualifyingHisAdj.TextChanged, txtADQualifyingHisAdj.TextChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            ' Clearing the error provider removes the old validation marks as soon as the user
            ' edits any amount.
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If

    End Sub

End Class
