' Edits the year's group relief entries, one per business source and relief type, across a summary
' grid tab and a details tab. Once both lookups hold a value, gs_RefreshForm loads any stored
' entry through clsTrxARGroupRelief and sets sFinCode; save, delete and navigation pass sFinCode
' and the controls back to that same controller. The flag blnFormLoad mutes DataTextChanged while
' code fills the controls, so only typing marks edits pending in mblnDirty. The close, tab-switch
' and navigation prompts read mblnDirty, and iCurRow ties the details to a summary row so Up and
' Down can step through the grid.
Option Explicit On
''' <summary>
''' Group relief of the year per business source: the company surrendering or claiming, the amount,
''' and the adjusted income or loss of the source for the year. Same shape as its neighbour
''' Trx_AR_PaymentCurrentTax, keyed by relief type instead of period.
''' </summary>
Public Class Trx_AR_GroupRelief
    ''' <summary>
    ''' One controller instance serves the whole form; every load, validate, save and delete call
    ''' goes through it.
    ''' </summary>
    Dim pclsTrxARGroupRelief As New clsTrxARGroupRelief
    ''' <summary>
    ''' Pending-edit state asked about by the close, tab and navigation prompts; set Dirty by typing
    ''' and by gs_RefreshForm, Clean after a load, save or discard.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Code of the stored entry on the details tab; empty while the entry is new, and passed to
    ''' save and delete to pick the record.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' iCurRow is the summary row index the details came from; iClickTime is 1 while a close is in
    ''' progress; iDeleteDirty is 1 when a stored entry is loaded and is handed to the delete
    ''' prompt.
    ''' </summary>
    Dim iCurRow, iClickTime, iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores text changes, so values filled in by code do not count
    ''' as edits; starts True so the load's own filling is ignored.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' True while RetrieveFormData runs, so gs_RefreshForm leaves blnFormLoad as its caller set it.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    ''' <summary>
    ''' Last summary filter text, kept so the filter can be applied again when the user returns to
    ''' the summary tab.
    ''' </summary>
    Dim lFilter As String
    ''' <summary>
    ''' The summary grid's table, held only while the filter is applied again.
    ''' </summary>
    Dim dtTable As DataTable

#Region "Trx_AR_GroupRelief"
    Private Sub Trx_AR_GroupRelief_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Raised before any prompt so tabpDetails_Leave, fired as focus leaves the details during
        ' closing, does not ask a second time.
        iClickTime = 1
        ' Yes saves first and closes only if rights, validation and save all succeed; each failure
        ' cancels the close and clears iClickTime. No closes and drops the edits.
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                With pclsTrxARGroupRelief
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboTypeGroupRelief, cboBizSource, txtSurrenderOrClaimCom) Then
                            If .gf_SaveRecord(sFinCode, cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, Me.Name) Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With

            ' No falls through with e.Cancel left False, so the form closes without saving.
            Case MsgBoxResult.No
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub Trx_AR_GroupRelief_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARGroupRelief
            .gf_SetMaxlengthVer2(Me, "Trx_AR_GroupRelief", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
        End With

        ' In YEAR mode entries are entered from the business source and Save & New is hidden;
        ' otherwise the relief type is entered first.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboTypeGroupRelief.Focus()
        End If

        ' Both flags drop before gs_ClearForm, so from here only user typing marks the form dirty.
        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()

        ' Set last because any lookup text change raised by gs_ClearForm runs gs_RefreshForm,
        ' which marks the form Dirty.
        mblnDirty = clsData.Modified.Clean
    End Sub
    Private Sub Trx_AR_GroupRelief_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Without rights to the multi business loss screens the form closes as soon as it appears.
        If gf_ValidateAllowViewForm("MultiBizLoss", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Look Up"

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With Me.cboBizSource.frmLookUpDGV.dgvLookUp
            ' The code and row number columns of the lookup are hidden so only readable columns
            ' are listed.
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboTypeGroupRelief_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboTypeGroupRelief.DataCompleteBinding
        With Me.cboTypeGroupRelief.frmLookUpDGV.dgvLookUp
            .Columns("ParameterID").Visible = False
            .Columns("RowNo").Visible = False

        End With
    End Sub

    ''' <summary>
    ''' A change to either lookup reloads the details for the new pair.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeGroupRelief.TextChanged, cboBizSource.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' With both lookups filled, shows the details panel and loads the entry for that business
    ''' source and relief type; with either empty, hides and clears the details.
    ''' </summary>
    Private Sub gs_RefreshForm()
        ' When called on its own, blnFormLoad is raised for the fill so the retrieved values do
        ' not count as edits; under RetrieveFormData the caller's setting stands.
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        If cboBizSource.Text.Trim <> "" And cboTypeGroupRelief.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True
            With pclsTrxARGroupRelief
                ' sFinCode is checked after this call. A non-empty code means an entry already
                ' exists for this source and relief type, so delete is allowed.
                .gf_RetrieveRecord(sFinCode, cboBizSource, cboTypeGroupRelief)
                If sFinCode <> "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                ' The stored entry, and the year's adjusted income or loss of the source.
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, txtAdjIncome)
            End With
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then blnFormLoad = False
        ' Every refresh, even one that only clears, leaves the form Dirty; callers that load a
        ' stored entry set Clean afterwards.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub gs_ClearForm()
        ' Resets to a new entry: no code and nothing to delete, and the business source set back
        ' through ReturnID.
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.ReturnID("system", "Code")
        gs_ClearFormDetail()
    End Sub

    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtSurrenderOrClaimCom.Text = ""
        ' The amount starts at zero, not empty.
        txtAmount.Text = "0"
    End Sub

#End Region

#Region "DataGridView"
    ''' <summary>
    ''' The Add label of the summary starts a fresh entry: the form and lookups are reinitialised
    ''' under blnFormLoad, then the details tab is shown.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARGroupRelief
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
            gs_ClearForm()
        End With
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            ' In YEAR mode the details are refreshed at once, so they show if both lookups already
            ' hold values.
            gs_RefreshForm()
        Else
            cboTypeGroupRelief.Focus()
        End If
        ' Clean is set after the refresh, which would otherwise leave the form Dirty.
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Opens the double-clicked summary row in the details; an empty grid does nothing.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        ' The code and row index are taken before RetrieveFormData so Up and Down can step from
        ' this row.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_GroupReliefCode").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboTypeGroupRelief.Focus()
        End If

        ' The filter label holds ".........." when no filter is set; only a real filter text is
        ' kept in lFilter.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skipped while a close is in progress, since the close prompt already covers pending
        ' edits.
        If iClickTime = 1 Then Exit Sub
        ' Only when focus moves to the tab strip itself: Yes saves and starts a new entry, Cancel
        ' does nothing, and any other answer drops the edits.
        If tabInfomation.Focused Then
            Dim dlgResult As MsgBoxResult = gf_CloseForm(mblnDirty)
            If dlgResult = MsgBoxResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> MsgBoxResult.Cancel Then
                blnFormLoad = True
                With pclsTrxARGroupRelief
                    .gf_ClearFormVer2(Me)
                    .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                    gs_ClearForm()
                End With
                blnFormLoad = False
                ' The details are discarded above, so nothing is pending.
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' Tab 0 is the summary. Going there with pending edits sends the user back to the details;
        ' otherwise the details are cleared and the saved filter is applied again.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARGroupRelief
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                gs_ClearForm()
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' Nothing to apply when no filter was kept.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            dtTable = dgvSummary.dgvData.DataSource

            ' Tries the string columns from the second to the one before last, each with its own
            ' LIKE filter; the first column with a set MaxLength whose filter leaves rows is
            ' bound, and otherwise the last filter set stays on the view. For lFilter "a'b" a
            ' column Name gets "Name Like '%a''b%'", the quote doubled for the filter syntax.
            For _index As Integer = 1 To dtTable.Columns.Count - 2
                'Check if string  
                If dtTable.Columns(_index).DataType.Equals(GetType(System.String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(_index).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(_index).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Going to the details tab refreshes in YEAR mode and keeps the summary's current
            ' filter text unless it is the ".........." placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                gs_RefreshForm()
            Else
                cboTypeGroupRelief.Focus()
            End If
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub
#End Region

#Region "Toolbar"
    ''' <summary>
    ''' Saves and closes only after rights, validation and save all pass; Clean is set before
    ''' Me.Close so FormClosing sees nothing pending.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARGroupRelief
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboTypeGroupRelief, cboBizSource, txtSurrenderOrClaimCom) Then
                    If .gf_SaveRecord(sFinCode, cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is reinitialised under blnFormLoad for a new entry, so the
    ''' fresh summary includes the saved row.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARGroupRelief
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboTypeGroupRelief, cboBizSource, txtSurrenderOrClaimCom) Then
                    If .gf_SaveRecord(sFinCode, cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboTypeGroupRelief.Focus()
                        End If
                    End If

                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Delete needs delete rights and a Yes from the prompt; after the record goes the form resets
    ''' and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARGroupRelief
            If .gf_ValidateUserSecurities(False) = True Then
                If gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboTypeGroupRelief.Focus()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' Marks a close in progress for tabpDetails_Leave and clears it once the prompt and any
        ' save are over.
        iClickTime = 1
        Dim dlgResult As MsgBoxResult = gf_CloseForm(Me, mblnDirty)
        If dlgResult = MsgBoxResult.Yes Then
            ' Yes hands over to Save & Close, which closes only if the save succeeds.
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> MsgBoxResult.Cancel Then
            ' Marks the form Clean when the edits are dropped; Cancel or a failed save keeps them
            ' pending.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Yes saves, resets the form and then moves to the next row; any other answer moves without
    ''' saving. The move runs under blnFormLoad so the loaded values stay Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARGroupRelief
            If gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboTypeGroupRelief, cboBizSource, txtSurrenderOrClaimCom) Then
                        If .gf_SaveRecord(sFinCode, cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                            gs_ClearForm()
                            NavigateDown()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboTypeGroupRelief.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboTypeGroupRelief.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as Down, moving to the previous summary row.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARGroupRelief
            If gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboTypeGroupRelief, cboBizSource, txtSurrenderOrClaimCom) Then
                        If .gf_SaveRecord(sFinCode, cboBizSource, cboTypeGroupRelief, txtSurrenderOrClaimCom, txtAmount, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboBizSource, cboTypeGroupRelief)
                            gs_ClearForm()
                            NavigateUp()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboTypeGroupRelief.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateUp()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboTypeGroupRelief.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            ' iCurRow moves only after the row's code is read and retrieved. A reported exception
            ' leaves the position unchanged.
            If iCurRow > 0 Then
                ' The previous row's code is read first; RetrieveFormData then loads it into the
                ' details.
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_GroupReliefCode").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow -= 1
            End If
        Catch ex As Exception
            ' On failure the old code is restored and blnDoubleClick cleared, since
            ' RetrieveFormData may have stopped before resetting it.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next row only while one exists below iCurRow; with 3 rows and iCurRow 2 nothing
    ''' happens.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_GroupReliefCode").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region

#Region " Functions & Sub-Routines "
    ''' <summary>
    ''' Loads the entry for sFinCode into the lookups; on success gs_RefreshForm fills the details
    ''' for that pair and the entry becomes deletable. blnDoubleClick keeps gs_RefreshForm from
    ''' touching blnFormLoad meanwhile.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        With pclsTrxARGroupRelief
            If .gf_RetrieveRecord(cboBizSource, cboTypeGroupRelief, sFinCode) Then
                gs_RefreshForm()
                iDeleteDirty = 1
            End If

        End With
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only typing in the amount or the company marks the form Dirty and clears earlier validation
    ''' marks; changes made by code under blnFormLoad are ignored.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged, txtSurrenderOrClaimCom.TextChanged
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub
#End Region
End Class
