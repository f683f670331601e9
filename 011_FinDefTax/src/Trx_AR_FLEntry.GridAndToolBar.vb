' Runs an entry form with a summary grid tab and a details tab: it resets the form, loads the
' record picked in the grid, and handles the toolbar's save, delete, close and row-navigation
' buttons. The form-level fields tie these together. sFinCode holds the key of the loaded record
' and iCurRow its grid row. mblnDirty tracks unsaved edits, and blnFormLoad is raised around every
' clear or load. A reset runs gf_ClearFormVer2, then gs_ClearForm, then gf_IntializeForm. After
' it, focus goes to cboAssetType when gTransactionYearType is "YEAR" and to cboPeriod otherwise.
Imports DrateTix
Partial Public Class Trx_AR_FLEntry
    Inherits FinDefTax.bsForm

#Region " Form Specific Routines "
    ''' <summary>
    ''' Puts the form back in its no-record state. An empty sFinCode means nothing is loaded, and
    ''' iDeleteDirty 0 is the value gf_DeleteInfo receives until a grid row is opened. Of the four
    ''' selection combos, only cboAssetType is left enabled.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboAssetType.Text = ""
        cboAssetType.Enabled = True
        cboMainCat.Text = ""
        cboMainCat.Enabled = False
        cboSubCat.Text = ""
        cboSubCat.Enabled = False
        cboAssetItem.Text = ""
        cboAssetItem.Enabled = False
        chkFilterOption.Checked = True

        ' The amount fields and detail tabs are reset as part of every full clear.
        Call gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Hides the detail tab control and the historical-adjustment label and boxes, and sets every
    ''' principle and interest amount box to the text "0". Selecting page 0 makes the next display
    ''' of the details start on the first page.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        TabControlDetail.Visible = False
        TabControlDetail.SelectedTab = TabControlDetail.TabPages.Item(0)
        lblPrincipleHistAdj.Visible = False
        txtPrincipleQualifyingHistAdj.Visible = False
        txtPrincipleQualifyingHistAdj.Text = "0"

        txtPrincipleNonQualifyingHistAdj.Visible = False
        txtPrincipleNonQualifyingHistAdj.Text = "0"

        txtPrincipleTotalHistAdj.Visible = False
        txtPrincipleTotalHistAdj.Text = "0"

        txtPrincipleQualifyingBalBF.Text = "0"
        txtPrincipleNonQualifyingBalBF.Text = "0"
        txtPrincipleTotalBalBF.Text = "0"
        txtPrincipleQualifyingAddition.Text = "0"
        txtPrincipleNonQualifyingAddition.Text = "0"
        txtPrincipleTotalAddition.Text = "0"
        txtPrincipleQualifyingRepayment.Text = "0"
        txtPrincipleNonQualifyingRepayment.Text = "0"
        txtPrincipleTotalRepayment.Text = "0"
        txtPrincipleQualifyingSettlement.Text = "0"
        txtPrincipleNonQualifyingSettlement.Text = "0"
        txtPrincipleTotalSettlement.Text = "0"
        txtPrincipleQualifyingBalCF.Text = "0"
        txtPrincipleNonQualifyingBalCF.Text = "0"
        txtPrincipleTotalBalCF.Text = "0"


        ' The interest block is reset the same way as the principle block above: the
        ' historical-adjustment row is hidden and every amount returns to "0".
        lblInterestHisAdj.Visible = False
        txtInterestQualifyingHisAdj.Visible = False
        txtInterestQualifyingHisAdj.Text = "0"

        txtInterestNonQualifyingHisAdj.Visible = False
        txtInterestNonQualifyingHisAdj.Text = "0"

        txtInterestTotalHisAdj.Visible = False
        txtInterestTotalHisAdj.Text = "0"

        txtInterestQualifingBalBF.Text = "0"
        txtInterestNonQualifingBalBF.Text = "0"
        txtInterestTotalBalBF.Text = "0"
        txtInterestQualifyingAddition.Text = "0"
        txtInterestNonQualifyingAddition.Text = "0"
        txtInterestTotalAddition.Text = "0"
        txtInterestQualifyingRepayment.Text = "0"
        txtInterestNonQualifyingRepayment.Text = "0"
        txtInterestTotalRepayment.Text = "0"
        txtInterestQualifyingSettlement.Text = "0"
        txtInterestNonQualifyingSettlement.Text = "0"
        txtInterestTotalSettlement.Text = "0"
        txtInterestQualifyingBalCF.Text = "0"
        txtInterestNonQualifyingBalCF.Text = "0"
        txtInterestTotalBalCF.Text = "0"
    End Sub

    ''' <summary>
    ''' Starts a blank entry from the grid's add label using the standard reset sequence, with
    ''' blnFormLoad raised while the controls are rewritten. mblnDirty is set to Clean after the
    ''' reset, so the new blank form is not reported as modified by the close or navigation prompts.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARFLEntry
            .gf_ClearFormVer2(Me)
            Call gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
        End With
        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = Modified.Clean

        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' An empty grid has no current row to read, so the handler leaves before touching CurrentRow.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = CType(dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_FLEntry_Code").Value, String)
        ' The row index is kept so that NavigateUp and NavigateDown can step from this record.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True
        Call RetrieveFormData()
        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' The grid's filter text is remembered unless it is blank or the ".........." placeholder.
        ' TabInfomation_Click reapplies it when the user returns to the summary tab.
        If Not dgvSummary.lblFilter.Text = "" Then
            If Not dgvSummary.lblFilter.Text = ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        ' A value of 1 tells gf_DeleteInfo that a stored record is loaded. Only this handler sets
        ' it; every reset returns it to 0.
        iDeleteDirty = 1
        mblnDirty = Modified.Clean
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' iClickTime is 1 only while the Close button's own prompt is running, which keeps this
        ' handler from asking a second time.
        If iClickTime = 1 Then Exit Sub
        ' The prompt appears only when the tab strip itself holds focus, that is, when focus moved
        ' to the tab headers rather than to another control.
        If tabInfomation.Focused = True Then
            ' Yes saves and starts a new entry. Cancel keeps the edits. Any other answer discards
            ' the edits by clearing and reinitialising the form.
            Dim dlgResult As Windows.Forms.DialogResult = gf_CloseForm(mblnDirty)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
                blnFormLoad = True

                With pclsTrxARFLEntry

                    .gf_ClearFormVer2(Me)
                    Call gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                End With

                blnFormLoad = False
                mblnDirty = Modified.Clean
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selecting index 0 while edits are unsaved forces the details tab back, so changes cannot be
    ''' left behind silently. Otherwise the form is reset and the remembered filter is reapplied to
    ''' the grid.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim liCount As Integer
        Dim liMaxcolumn As Integer
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARFLEntry
                .gf_ClearFormVer2(Me)
                Call gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
            End With
            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0
            ' With no remembered filter, the grid is left as gf_IntializeForm produced it.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = dgvSummary.dgvData.DataSource
            ' The loop covers columns 1 through Count-2, so the first and last columns are never
            ' filtered. For example, with 6 columns it tries columns 1 to 4.
            liMaxcolumn = dtTable.Columns.Count - 2
            For liCount = 1 To liMaxcolumn
                If dtTable.Columns.Item(liCount).DataType.Equals(GetType(String)) = True Then
                    ' Each String column in turn becomes the RowFilter, as a substring Like match.
                    ' Single quotes are doubled so that ab'c becomes ab''c inside the filter
                    ' literal.
                    dtTable.DefaultView.RowFilter = "" & _
                    dtTable.Columns.Item(liCount).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                ' The loop stops at the first column with a positive MaxLength whose filtered view
                ' has rows, and rebinds the grid to it. If no column produces rows, the view keeps
                ' the filter of the last String column tried.
                If dtTable.Columns.Item(liCount).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' On the details tab, the handler moves focus to the first input, marks the form clean
            ' and records the grid's current filter text unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each gate must pass before the next runs: user rights, then field validation reported
    ''' through the main error provider, then the save. Any failure leaves the form open with its
    ''' edits. The form is marked Clean before Close, so no unsaved edits are reported after a
    ''' successful save.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARFLEntry
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition, Me.Name) = True Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Uses the same three gates as Save and Close. After a successful save the form is reset and
    ''' initialised for a new entry, and focus returns to the first input. A failed gate changes
    ''' nothing.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARFLEntry
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition, Me.Name) = True Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        blnFormLoad = False

                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                        mblnDirty = Modified.Clean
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
    ''' Rights are checked with False, where the save paths pass True. gf_DeleteInfo receives
    ''' iDeleteDirty and must return Yes before the record keyed by sFinCode is deleted.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARFLEntry
            If .gf_ValidateUserSecurities(False) = True Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, True, Me.Name) = True Then
                        blnFormLoad = True

                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        blnFormLoad = False

                        ' After a deletion the form is reset and the summary tab is shown, so the
                        ' user returns to the grid.
                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                        mblnDirty = Modified.Clean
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
        ' While the prompt is open, iClickTime stays 1 so tabpDetails_Leave does not prompt again.
        iClickTime = 1
        Dim dlgResult As Windows.Forms.DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            ' A Yes answer saves through Save and Close, which closes the form only if validation
            ' and the save succeed.
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' When gf_NavigateRecord answers Yes, the record is saved first. The form then moves down only
    ''' if the rights, validation and save gates all pass. Any other answer moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARFLEntry
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition, Me.Name) = True Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            ' The form is cleared and initialised before NavigateDown, and
                            ' blnFormLoad stays raised until the next row has loaded.
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            Call NavigateDown()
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
                Call NavigateDown()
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
    ''' Mirrors the Down button, but moves one row up through NavigateUp.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARFLEntry
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition, Me.Name) = True Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            ' The reset comes before NavigateUp, so the previous row loads into a
                            ' freshly initialised form while blnFormLoad is raised.
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            Call NavigateUp()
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
                Call NavigateUp()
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
    ''' Moves to the previous row of the summary grid. At row 0 nothing happens. iCurRow is
    ''' decremented only after RetrieveFormData returns, so an exception is reported and leaves
    ''' iCurRow and sFinCode unchanged. With iCurRow = 3, row 2 is loaded.
    ''' </summary>
    Private Sub NavigateUp()
        ' The current key is kept so the catch block can restore it if loading the previous row
        ' fails.
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = CType(dgvSummary.dgvData.Rows.Item(iCurRow - 1).Cells("Fin_AR_FLEntry_Code").Value, String)
                Call RetrieveFormData()
                ' The form is marked Clean because the row has just been loaded from storage.
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            ' On failure, blnDoubleClick is also cleared before the error handler reports the
            ' exception.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

End Class
