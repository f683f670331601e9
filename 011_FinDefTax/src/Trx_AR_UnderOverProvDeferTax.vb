' Provides a Windows Forms screen for entering, browsing and deleting one amount-and-remarks
' record per business source and fiscal period, identified by the code held in sFinCode. Loading,
' validation, saving and deletion are handed to a clsTrxARUnderOverProvDeferTax helper that
' receives the form's controls, so this class keeps only screen state: the current code, the
' summary grid row, a dirty flag and two guard flags. Choosing both a period and a business source
' reloads the detail panel, and typing in amount or remarks marks the record dirty unless
' blnFormLoad is set. Every save path runs the user-security check, then validation, then the
' save, and resets the form only when all three succeed.
Imports System.Data.SqlClient
Imports DrateTix

Public Class Trx_AR_UnderOverProvDeferTax
    ''' <summary>
    ''' Single helper shared by every handler; each load, validate, save and delete call passes it
    ''' the current code and the relevant controls.
    ''' </summary>
    Private pclsTrxARUnderOverProvDeferTax As New clsTrxARUnderOverProvDeferTax
    ''' <summary>
    ''' Clean or Dirty flag that decides whether closing, changing tabs or navigating prompts the
    ''' user before discarding the entry.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Code of the loaded record; save and delete both receive it, and gs_RefreshForm reads it
    ''' after its first lookup to decide iDeleteDirty.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Summary grid row index of the loaded record; NavigateUp and NavigateDown step from it and
    ''' update it only after a successful load.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is being handled so tabpDetails_Leave skips its own save prompt; set
    ''' back to 0 whenever the close is cancelled or finished.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 when a stored record is loaded and 0 for a new entry; passed to gf_DeleteInfo when Delete
    ''' is pressed.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores text changes, so filling controls from code does not
    ''' count as a user edit; it starts True so the initial load is not flagged.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only inside RetrieveFormData, telling gs_RefreshForm to leave blnFormLoad to its
    ''' caller.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text, reapplied when returning to the summary tab; the ".........." text
    ''' is treated as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable
#Region "Overrides function"

#Region "Form Events"

    ''' <summary>
    ''' When the prompt returns Yes, the same security, validate and save chain as the toolbar runs
    ''' here, and any failing step cancels the close and clears iClickTime so tab-leave prompts work
    ''' again; Cancel keeps the form open the same way.
    ''' </summary>
    Private Sub Trx_AR_UnderOverProvDeferTax_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsTrxARUnderOverProvDeferTax
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Me.Name) Then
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
            Case DialogResult.No
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select

    End Sub



    ''' <summary>
    ''' Sets field lengths and fills the summary grid, year, period and business source through the
    ''' helper, then focuses the first input for the transaction-year mode; in "YEAR" mode the Save
    ''' and New button is hidden.
    ''' </summary>
    Private Sub Trx_AR_UnderOverProvDeferTax_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With pclsTrxARUnderOverProvDeferTax
            .gf_SetMaxlengthVer2(Me, "Trx_AR_UnderOverProvDeferTax", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False

        gs_ClearForm()
        ' If setting the business source in gs_ClearForm raises its TextChanged, gs_RefreshForm
        ' will have left the form Dirty; this makes a freshly opened form Clean.
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' Runs after Load, so the form is already built when a user group lacking view rights for
    ''' "MultiUnderOver" has it closed.
    ''' </summary>
    Private Sub Trx_AR_UnderOverProvDeferTax_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If Not clsData.gf_ValidateAllowViewForm("MultiUnderOver", clsData.UserGroupId, False) Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Hides the key and row-number columns so the lookup shows only readable fields.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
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

#End Region

#Region "SubRoutines"

    ''' <summary>
    ''' Changing either lookup reloads the detail through gs_RefreshForm.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged

        gs_RefreshForm()

    End Sub

    ''' <summary>
    ''' Reloads the detail panel once both lookups have text; otherwise it only clears it.
    ''' blnFormLoad is held True meanwhile so filled values are not counted as edits, except when
    ''' RetrieveFormData is the caller. It ends by marking the form Dirty in every case, so callers
    ''' that want Clean reset it afterwards.
    ''' </summary>
    Private Sub gs_RefreshForm()

        If Not blnDoubleClick Then
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()

        ' Both a business source and a period are required; with either blank the detail stays
        ' hidden.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then

            gs_ClearFormDetail()
            pnlData.Visible = True

            Dim sFiscalMonth As String = cboPeriod.Text
            With pclsTrxARUnderOverProvDeferTax
                ' The first call looks up by period text and business source; a non-empty sFinCode
                ' afterwards means a stored record exists for that pair, enabling delete. The
                ' second call, with False, fills remarks and amount.
                .gf_RetrieveRecord(sFinCode, sFiscalMonth, cboBizSource)
                If Not sFinCode = "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, False)
            End With
        Else
            gs_ClearFormDetail()
        End If

        If Not blnDoubleClick Then
            blnFormLoad = False
        End If
        mblnDirty = clsData.Modified.Dirty

    End Sub

    ''' <summary>
    ''' Starts a new entry: no key, nothing to delete, and the business source reset through
    ''' ReturnID("system", "Code").
    ''' </summary>
    Private Sub gs_ClearForm()

        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.ReturnID("system", "Code")

        gs_ClearFormDetail()

    End Sub

    ''' <summary>
    ''' Hides the detail panel and blanks the inputs, with amount reset to "0" rather than empty.
    ''' </summary>
    Private Sub gs_ClearFormDetail()

        pnlData.Visible = False
        txtRemarks.Text = ""
        txtAmount.Text = "0"

    End Sub

    ''' <summary>
    ''' New entry from the summary grid: reinitializes every control under blnFormLoad, and in
    ''' "YEAR" mode refreshes the detail at once, then resets to Clean because gs_RefreshForm leaves
    ''' it Dirty.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        blnFormLoad = True

        With pclsTrxARUnderOverProvDeferTax
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            gs_ClearForm()
        End With

        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            gs_RefreshForm()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = clsData.Modified.Clean

        tabInfomation.SelectTab("tabpDetails")

    End Sub

    ''' <summary>
    ''' Opens the double-clicked summary row: its code and row index are stored so Up and Down can
    ''' step from it, and blnFormLoad is held True so the load is not counted as an edit.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_UnderOverProvDeferTax_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True
        RetrieveFormData()

        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()

        Else
            cboPeriod.Focus()
        End If

        'store filter if not resetted
        If Not dgvSummary.lblFilter.Text = "" Then
            If Not dgvSummary.lblFilter.Text = ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' When focus leaves the details tab for the tab strip, a dirty entry is offered for saving:
    ''' Yes saves and starts a new entry, No discards and reinitializes, Cancel leaves it. Skipped
    ''' while a close is in progress.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave

        If iClickTime = 1 Then Exit Sub
        If tabInfomation.Focused Then

            Dim dlgResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = DialogResult.Yes Then

                tlbBsForm_ToolBarbtnSaveNNew_Click()

            ElseIf dlgResult <> DialogResult.Cancel Then

                blnFormLoad = True

                With pclsTrxARUnderOverProvDeferTax
                    .gf_ClearFormVer2(Me)
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    gs_ClearForm()
                End With

                blnFormLoad = False

                ' Set to Clean once the entry was discarded.
                mblnDirty = clsData.Modified.Clean
            End If

        End If

    End Sub

    ''' <summary>
    ''' Index 0 is the summary tab. Going there while Dirty sends the user back to details;
    ''' otherwise the form is reset and the stored filter reapplied.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            blnFormLoad = True

            With pclsTrxARUnderOverProvDeferTax
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                gs_ClearForm()
            End With

            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()

            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            'store filter if not resetted
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = dgvSummary.dgvData.DataSource
            ' Tries columns 1 to Count-2, skipping the first and last. Each string column replaces
            ' the row filter with a Like match, quotes doubled to keep the expression valid, and
            ' the loop stops at the first column with a MaxLength whose filter leaves rows. For
            ' filter "AB": column 1 with no match continues, and a match in column 2 rebinds and
            ' exits.
            For c As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(c).DataType.Equals(GetType(System.String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(c).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(c).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next

        Else
            ' Switching to details: in "YEAR" mode the detail is refreshed right away, then the
            ' form is reset to Clean since the refresh marks it Dirty.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                gs_RefreshForm()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            ' Can be set to an empty label text, which makes the next return to the summary skip
            ' reapplying a filter.
            lFilter = dgvSummary.lblFilter.Text

        End If

    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Marks Clean before Close so the FormClosing handler receives Clean rather than the unsaved
    ''' state.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click

        With pclsTrxARUnderOverProvDeferTax
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Me.Name) Then

                        mblnDirty = clsData.Modified.Clean

                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' After a successful save the form is reinitialized under blnFormLoad for the next entry and
    ''' left Clean; on any failure the entry stays as it was.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        With pclsTrxARUnderOverProvDeferTax
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Me.Name) Then

                        blnFormLoad = True

                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()

                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean

                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' The security check is called with False here, unlike the save paths; gf_DeleteInfo gets
    ''' iDeleteDirty, and after a successful delete the form is reset and the summary tab shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARUnderOverProvDeferTax
            If .gf_ValidateUserSecurities(False) Then

                If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then

                    If .gf_DeleteRecord(sFinCode, Me.Name) Then

                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean

                        tabInfomation.SelectTab("tabpSummary")
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If

                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' iClickTime is 1 during the prompt so the details tab Leave fired while closing does not
    ''' prompt a second time; Yes goes through save-and-close, and any other answer except Cancel
    ''' marks Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        iClickTime = 1
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0

    End Sub

    ''' <summary>
    ''' When gf_NavigateRecord returns Yes the current entry is saved first and the move happens
    ''' only if the save succeeds; any other answer moves without saving. In the save branch the
    ''' form is cleared before NavigateDown, so on the last row it stays cleared.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsTrxARUnderOverProvDeferTax

            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then

                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Me.Name) Then

                            blnFormLoad = True

                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                            gs_ClearForm()


                            NavigateDown()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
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
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If

            End If
        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsTrxARUnderOverProvDeferTax
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then

                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Me.Name) Then

                            blnFormLoad = True

                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                            gs_ClearForm()
                            NavigateUp()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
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
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub


#End Region

#Region "User Defined"

    ''' <summary>
    ''' Steps to the previous summary row; on the first row nothing changes. Example: iCurRow 3
    ''' reads row 2's code, loads it, then becomes 2.
    ''' </summary>
    Private Sub NavigateUp()

        Dim sOldFinCode As String = sFinCode
        Try

            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_UnderOverProvDeferTax_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow -= 1
            End If

        Catch ex As System.Exception
            ' On an exception the previous code is restored and blnDoubleClick cleared, since
            ' RetrieveFormData may have stopped before resetting it; iCurRow is unchanged because
            ' the decrement was not reached.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()

        Dim sOldFinCode As String = sFinCode
        Try

            ' With 5 rows, index 4 is the last, so there 4 < 4 fails and the form stays put.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_UnderOverProvDeferTax_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If

        Catch ex As System.Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for sFinCode with True, then, only on success, runs gs_RefreshForm with
    ''' blnDoubleClick set so the caller's blnFormLoad is kept, and marks the record deletable. The
    ''' refresh leaves the form Dirty, so callers reset it to Clean.
    ''' </summary>
    Private Sub RetrieveFormData()

        blnDoubleClick = True
        With pclsTrxARUnderOverProvDeferTax
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, True) Then
                gs_RefreshForm()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False

    End Sub



#End Region
    ''' <summary>
    ''' Any user edit of amount or remarks marks the form Dirty and clears old validation errors;
    ''' ignored while controls are filled from code.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged, txtRemarks.TextChanged

        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If

    End Sub

#End Region

End Class
