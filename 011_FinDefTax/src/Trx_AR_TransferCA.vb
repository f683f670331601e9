' Runs a Windows Forms screen that records an amount and remarks for a transfer between two
' business sources in one fiscal period. It has a summary grid tab and a details tab. All
' retrieval, validation, saving and deleting go through the shared pclsTrxARTransferCA helper. The
' form keeps its own state: the current record key, the grid row, an unsaved-changes flag and
' flags that silence its own text-change handlers while code fills controls. Every save path
' checks security, then validates, then saves, and it clears the form or marks it clean only when
' the save succeeds.
Imports System.Data.SqlClient

Public Class Trx_AR_TransferCA
    ''' <summary>
    ''' Helper that every handler calls to initialise the form, load lookups and retrieve, validate,
    ''' save or delete a record.
    ''' </summary>
    Dim pclsTrxARTransferCA As New clsTrxARTransferCA

    ''' <summary>
    ''' Load, a successful save, a reset and a retrieval set this to Clean. Typing in amount or
    ''' remarks sets it to Dirty, and so does any lookup change through gs_RefreshForm. The close,
    ''' tab and navigation handlers read it to decide whether to offer a save.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record shown, or empty for a new entry. It is passed to validate, save and
    ''' delete, and gs_RefreshForm tests it right after the first lookup.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Index of the summary grid row last opened; NavigateUp and NavigateDown step it by one.
    ''' </summary>
    Dim iCurRow As Integer

    'Variable declaration for Last Row function
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 while a stored record is loaded, otherwise 0; it is handed to clsData.gf_DeleteInfo before
    ''' a delete.
    ''' </summary>
    Dim iDeleteDirty As Integer

    ''' <summary>
    ''' True while code fills controls, so DataTextChanged does not count those changes as edits; it
    ''' starts True to cover Load.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only inside RetrieveFormData, so gs_RefreshForm, fired by the lookups it fills, neither
    ''' queries again nor toggles blnFormLoad.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True

    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text; empty or ".........." means no filter, and anything else is
    ''' re-applied on the return to the summary tab.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable     'Access the grid view
#Region "Form Defined Event"
    ''' <summary>
    ''' Setting iClickTime to 1 makes tabpDetails_Leave, fired as focus leaves during closing, skip
    ''' its own prompt. On Yes, a failed security check, validation or save cancels the close and
    ''' resets the flag. Cancel keeps the form open, and any other answer closes without saving.
    ''' </summary>
    Private Sub Trx_AR_TransferCA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1              'Flagging to indicate if the last row is click. 
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes

                If pclsTrxARTransferCA.gf_ValidateUserSecurities Then

                    If pclsTrxARTransferCA.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                        If pclsTrxARTransferCA.gf_SaveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource, txtAmount, txtRemarks, Me.Name) Then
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


            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True

        End Select
    End Sub

    ''' <summary>
    ''' Sets field lengths and fills the grid and lookups, then resets the form. Clean is set last
    ''' because clearing the source lookups runs gs_RefreshForm, which marks the form Dirty.
    ''' </summary>
    Private Sub Trx_AR_TransferCA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'Intializations
        With pclsTrxARTransferCA
            .gf_SetMaxlengthVer2(Me, "Trx_AR_TransferCA")
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)

        End With

        ' With "YEAR", focus starts on the from-source lookup; otherwise it starts on the period.
        If gTransactionYearType = "YEAR" Then
            cboFromBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If



        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()


        mblnDirty = clsData.Modified.Clean
    End Sub


    Private Sub Trx_AR_TransferCA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Closes the form at once when the user's group may not view "MultiUtiliseCA".
        If clsData.gf_ValidateAllowViewForm("MultiUtiliseCA", clsData.UserGroupId, False) = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Once either source dropdown is bound, hides its key and RowNo columns.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboToBizSource.DataCompleteBinding, cboFromBizSource.DataCompleteBinding
        With DirectCast(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToBizSource.TextChanged, cboFromBizSource.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Reacts to any lookup change, but only looks a record up once all three lookups hold text.
    ''' For example, picking the period, then the from-source, then the to-source queries only on
    ''' the third change. blnFormLoad is held True meanwhile so that refilling amount and remarks
    ''' does not count as typing, except while RetrieveFormData is running.
    ''' </summary>
    Private Sub gs_RefreshForm()
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        If cboFromBizSource.Text.Trim <> "" And cboToBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then

            gs_ClearFormDetail()
            pnlData.Visible = True

            If blnDoubleClick = False Then
                Dim sFiscalMonth As String = cboPeriod.Text
                With pclsTrxARTransferCA
                    .gf_RetrieveRecord(sFinCode, sFiscalMonth, cboFromBizSource, cboToBizSource)
                    iDeleteDirty = 0
                    ' iDeleteDirty becomes 1 only when a key is present and the retrieval by key
                    ' succeeds, which is what enables Delete.
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) = True Then iDeleteDirty = 1
                    End If

                    ' Fills amount and remarks from the two sources and the period text.
                    .gs_RetrieveRecordIncludeBalBF(cboFromBizSource, cboToBizSource, sFiscalMonth, txtAmount, txtRemarks)
                End With
            End If
        Else
            gs_ClearFormDetail()

        End If
        If blnDoubleClick = False Then blnFormLoad = False
        ' Set on every path, so any caller that clears or loads the form must set Clean again
        ' afterwards.
        mblnDirty = clsData.Modified.Dirty

    End Sub

    ''' <summary>
    ''' Resets the key, the delete flag and both source lookups; the period is left alone. Blanking
    ''' the sources fires gs_RefreshForm.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboFromBizSource.Text = ""
        cboToBizSource.Text = ""
        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Resetting amount to "0" fires DataTextChanged, which marks the form Dirty unless blnFormLoad
    ''' is True.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtAmount.Text = "0"
        txtRemarks.Text = ""
    End Sub
#End Region

#Region "Summary Tab Defined Events"
    ''' <summary>
    ''' blnFormLoad stays True around the reset so that cleared fields do not register as edits; the
    ''' form ends clean on the details tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARTransferCA
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)
        End With
        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboFromBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub


    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' Does nothing on an empty grid; otherwise it records the key and the row index that
        ' navigation starts from.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = CStr(dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_TransferCA_Code").Value)
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        'Retrieve the record
        RetrieveFormData()

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboFromBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' Keeps the grid's filter text unless it is blank or the "........" placeholder.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
        iDeleteDirty = 1

        mblnDirty = clsData.Modified.Clean

    End Sub


#End Region

#Region "Form Defined Events"
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' The close handlers have already prompted, so leaving the tab must not prompt again.
        If iClickTime = 1 Then Exit Sub 'Users are trying to close the form. So do security checking here.

        ' Only when focus moves onto the tab strip: Yes saves through Save & New, Cancel leaves
        ' everything, and any other answer discards the entry and reinitialises the form.
        If tabInfomation.Focused Then
            Dim dlgResult As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
                'Re-initialize the form
                pclsTrxARTransferCA.gf_ClearFormVer2(Me)
                gs_ClearForm()
                pclsTrxARTransferCA.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)

                mblnDirty = clsData.Modified.Clean
            End If

        End If
    End Sub


    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' Index 0 is the summary tab; a Dirty form is sent back to details instead of being
        ' cleared.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARTransferCA
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)

            End With
            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)
            'Repopulate the data grid view
            Dim i As Integer
            ' Tries columns 1 to Count-2 in turn, filtering each string column with a Like
            ' pattern, and stops at the first column with a MaxLength whose filter matches rows.
            ' Single quotes are doubled, so A'B becomes Like '%A''B%'. When no column matches, the
            ' filter from the last string column tried stays on the view.
            For i = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For

                    End If
                End If

            Next


        Else
            ' Moving to the details tab only sets focus, marks clean and stores the current filter
            ' unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboFromBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text

        End If
    End Sub
#End Region

#Region "ToolBar Defined Events"
    ''' <summary>
    ''' Closes only after security, validation and save all succeed; any failure keeps the form open
    ''' with its data.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        If pclsTrxARTransferCA.gf_ValidateUserSecurities Then

            If pclsTrxARTransferCA.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                If pclsTrxARTransferCA.gf_SaveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource, txtAmount, txtRemarks, Me.Name) Then
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also called from tabpDetails_Leave; on success it resets the form for a new entry.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        If pclsTrxARTransferCA.gf_ValidateUserSecurities Then

            If pclsTrxARTransferCA.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                If pclsTrxARTransferCA.gf_SaveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource, txtAmount, txtRemarks, Me.Name) Then
                    With pclsTrxARTransferCA
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)
                        mblnDirty = clsData.Modified.Clean
                    End With
                    If gTransactionYearType = "YEAR" Then
                        cboFromBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Uses the security check with False, asks for confirmation through gf_DeleteInfo with
    ''' iDeleteDirty, and returns to the summary tab only after the delete succeeds.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARTransferCA
            If .gf_ValidateUserSecurities(False) Then

                If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then

                    If .gf_DeleteRecord(sFinCode, Me.Name) Then

                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboFromBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With


    End Sub


    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' The flag stops tabpDetails_Leave from prompting while the dialog is open and is cleared
        ' again on exit. Yes goes through Save & Close, and any other non-Cancel answer just marks
        ' the form clean.
        iClickTime = 1              'Flagging to indicate if the last row is click. 
        Dim dlgResult As Windows.Forms.DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsTrxARTransferCA
            ' A Yes from gf_NavigateRecord saves first and moves only after the save succeeds; any
            ' other answer moves without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then

                If .gf_ValidateUserSecurities Then

                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource, txtAmount, txtRemarks, Me.Name) Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)
                            NavigateDown()

                            If gTransactionYearType = "YEAR" Then
                                cboFromBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateDown()

                If gTransactionYearType = "YEAR" Then
                    cboFromBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If

        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARTransferCA
            ' Mirrors the Down button, moving one row up instead.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then

                If .gf_ValidateUserSecurities Then

                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource, txtAmount, txtRemarks, Me.Name) Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromBizSource, cboToBizSource)
                            NavigateUp()

                            If gTransactionYearType = "YEAR" Then
                                cboFromBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateUp()

                If gTransactionYearType = "YEAR" Then
                    cboFromBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If

            End If
        End With


    End Sub
#End Region

#Region "Sub Routines"
    ''' <summary>
    ''' Does nothing at row 0. iCurRow changes only after the retrieval returns without an
    ''' exception, and errors go to gclsError.
    ''' </summary>
    Private Sub NavigateUp()
        Try

            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_TransferCA_Code").Value

                'Retrieve the record
                RetrieveFormData()

                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Sub
    Private Sub NavigateDown()
        Try

            ' The last row index is Count-1. With 5 rows and iCurRow at 4 there is no move.
            If iCurRow < CInt(dgvSummary.dgvData.Rows.Count - 1) Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_TransferCA_Code").Value

                'Retrieve the record
                RetrieveFormData()

                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Filling the lookups fires gs_RefreshForm, and blnDoubleClick stops it from querying again.
    ''' Finally resets the flag even when the retrieval throws. Amount and remarks are filled, and
    ''' delete enabled, only if the record was found.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        Try
            With pclsTrxARTransferCA
                If .gf_RetrieveRecord(sFinCode, cboPeriod, cboFromBizSource, cboToBizSource) Then
                    .gs_RetrieveRecordIncludeBalBF(cboFromBizSource, cboToBizSource, cboPeriod.Text, txtAmount, txtRemarks)
                    iDeleteDirty = 1
                End If
            End With
        Finally
            blnDoubleClick = False
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Counts only user edits, because code that fills these boxes sets blnFormLoad first.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged, txtRemarks.TextChanged
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If

    End Sub

End Class
