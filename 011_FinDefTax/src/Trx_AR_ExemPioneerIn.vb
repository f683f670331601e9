''' <summary>
''' Windows form for keeping exempted pioneer income per business source and period. A summary grid
''' lists the records, and a details tab shows one record, loaded, recomputed and saved through the
''' helper instance pclsTrxARExemPioneerIn. Picking a record (grid double-click, Up/Down buttons)
''' sets sFinCode and iCurRow. RetrieveFormData then fills the fields, and ps_ComputeTotal derives
''' the statutory and exempted totals. Every save path runs the user-security check, then
''' gf_Validate, then gf_SaveRecord, and resets state only when the save returns True. The flags
''' blnFormLoad, blnDoubleClick and iClickTime stop the change and leave handlers from reacting
''' while the code itself fills controls or closes the form.
''' </summary>
Public Class Trx_AR_ExemPioneerIn

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Helper instance that does all validation, retrieval, saving, deleting and form
    ''' initialisation for this screen; the form only passes its controls to it.
    ''' </summary>
    Dim pclsTrxARExemPioneerIn As New clsTrxARExemPioneerIn
    ''' <summary>
    ''' Unsaved-change state: user edits and gs_RefreshForm set it to Dirty, while load, save,
    ''' discard and navigation set it to Clean. The close, tab and navigate prompts all decide from
    ''' it whether to ask.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    Dim sFinCode As String = ""       'To store the unique id of the current record.
    ''' <summary>
    ''' Row index in dgvSummary.dgvData of the loaded record; NavigateUp and NavigateDown read the
    ''' neighbouring row from it and then shift it by one.
    ''' </summary>
    Private iCurRow As Integer        'To store the position of the current record.
    ''' <summary>
    ''' Set to 1 while a close prompt or save-on-close runs, so tabpDetails_Leave returns at once
    ''' instead of prompting a second time; set back to 0 when the close is cancelled.
    ''' </summary>
    Private iClickTime As Integer     'To control the focus setting in tri-state.
    ''' <summary>
    ''' 1 when an existing record is loaded and may be deleted, 0 after a clear; passed to
    ''' gf_DeleteInfo before a delete.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' True while code fills controls, so the text-changed handlers neither mark the form dirty nor
    ''' recompute. It starts True so that changes made before Load finishes are ignored.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True while RetrieveFormData runs, so gs_RefreshForm, triggered by the combo text changes,
    ''' skips its own retrieval.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Private dsData As New System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Last filter text seen on the summary grid, kept unless it is the "..........." placeholder;
    ''' it is reapplied when the user returns to the summary tab.
    ''' </summary>
    Private lFilter As String
    ''' <summary>
    ''' Summary grid's table, taken from the grid's DataSource when the filter is reapplied.
    ''' </summary>
    Private dtTable As System.Data.DataTable

#End Region

#Region "Form Events"

    Private Sub Trx_AR_ExemPioneerIn_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim bValid As Boolean
        ' Marks a close in progress so the details tab's Leave handler, which can fire as the form
        ' closes, does not prompt again.
        iClickTime = 1

        ' gf_CloseForm2 asks about unsaved changes: Yes saves first, Cancel keeps the form open,
        ' and any other answer lets the form close without saving.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                With pclsTrxARExemPioneerIn
                    'Validate the user sec rights before save.
                    If Not .gf_ValidateUserSecurities(True) Then
                        ' A blocked save cancels the close, and iClickTime is reset so later tab
                        ' changes prompt normally.
                        iClickTime = 0
                        e.Cancel = True
                    Else
                        'Validate data if success save.
                        bValid = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal)
                        If bValid = True Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtPercentageExempted, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal,
                                              chkManualStatutoryIncome, txtStatutoryPioneerIncome, Me.Name) = True Then
                                ' Marking the form clean after a save stops any further
                                ' unsaved-change prompt for this close.
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    End If
                End With

            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select

    End Sub

    ''' <summary>
    ''' The order matters: gs_ClearForm runs after blnFormLoad is turned off, so its text changes
    ''' fire DataTextChanged and mark the form Dirty. mblnDirty is therefore forced back to Clean
    ''' only as the last step.
    ''' </summary>
    Private Sub Trx_AR_ExemPioneerIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Step 1 - Set maximumLength.
        With pclsTrxARExemPioneerIn
            .gf_SetMaxlengthVer2(Me, "Trx_AR_ExemptedPioneerIncome", Nothing)

            'Step 2 - Proper screen display (Intialize Form).
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' With transaction year type "YEAR" the focus starts on the business source, otherwise on
        ' the period; every reset and navigation below repeats this rule.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        'Step 3 - Clear form fields.
        gs_ClearForm()

        'Step 4 - Set to clean.
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub Trx_AR_ExemPioneerIn_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs after the form is visible and closes it at once if the user group lacks view
        ' permission under the key "MultiBizLoss".
        If Not clsData.gf_ValidateAllowViewForm("MultiBizLoss", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Form Controls"

    ''' <summary>
    ''' Hides the code and RowNo columns in the business source lookup once its grid has bound.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Relabels and widens the FiscalMonth column in the period lookup grid.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Both combos route every text change here, including changes made by code, such as
    ''' gs_ClearForm emptying cboBizSource.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Reloads the details whenever the business source or period changes. With both combos filled
    ''' it clears the details, shows the panel and, unless RetrieveFormData is already loading,
    ''' loads the record and its brought-forward amounts and recomputes totals. With either combo
    ''' empty it only clears and hides the panel. It always ends with mblnDirty set to Dirty.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sPeriod As String
        ' Raises blnFormLoad while the boxes are filled, so DataTextChanged does not recompute on
        ' every box; it is lowered again at the end.
        If Not blnDoubleClick Then
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()
        'To check whether the Business Source and Period are empty.
        If Not cboBizSource.Text.Trim = "" And Not cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True

            If Not blnDoubleClick Then
                ''**RETRIEVE DATA TO THE FIELDS.
                sPeriod = cboPeriod.Text
                With pclsTrxARExemPioneerIn
                    ' A first lookup is made by the period text; a second, by the period combo,
                    ' runs only when sFinCode is not empty. iDeleteDirty becomes 1 only if that
                    ' second lookup succeeds.
                    .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)
                    iDeleteDirty = 0
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                            iDeleteDirty = 1
                        End If
                    End If


                    ' Fills the adjusted income, percentage, totals, statutory amount and manual
                    ' flag for this business source and period, including balance brought forward.
                    .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtAdjustedIncome, txtPercentageExempted, txtUtilisationPioneerTotal,
                                                   txtAdjIncomeNonPioneerBizTotal, txtStatutoryPioneerIncome, chkManualStatutoryIncome)

                    ' Derives the statutory and exempted totals from the values just loaded.
                    ps_ComputeTotal()


                End With
            End If
        Else
            gs_ClearFormDetail()
        End If
        If Not blnDoubleClick Then
            blnFormLoad = False
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Clears the record identity and the business source. Emptying cboBizSource fires
    ''' gs_RefreshForm, which hides the panel because a combo is now empty. The period combo is left
    ''' as it is.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""

        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Resets every amount to "0" and hides the panel. Unchecking the manual box fires
    ''' chkManualStatutoryIncome_CheckedChanged only when it was checked, which makes the statutory
    ''' box read-only again.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtAdjustedIncome.Text = "0"
        txtPercentageExempted.Text = "0"
        txtStatutoryPioneerIncome.Text = "0"
        chkManualStatutoryIncome.Checked = False
        txtUtilisationPioneerTotal.Text = "0"
        txtAdjIncomeNonPioneerBizTotal.Text = "0"
        txtExemptedPioneerIncome.Text = "0"

    End Sub

#End Region

#Region "DataGridView Events"

    ''' <summary>
    ''' Starts a new record from the summary grid. blnFormLoad stays True during the clear and
    ''' reinitialise so those changes do not mark the form dirty.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxARExemPioneerIn
            'Step 1 - Clear the user controls
            .gf_ClearFormVer2(Me)
            gs_ClearForm()

            'Step 2 - Proper screen display (Intialize Form).
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
        'Step 3 - Set to clean.
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")

    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'To check whether the total rows = 0.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        ' The clicked row's code identifies the record to load; its index is kept for Up/Down
        ' navigation.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_ExemptedPioneerIncome_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        'To prepare the data and fill in the existing data on the detail form.
        RetrieveFormData()

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        'if we get the data, then we can delete it.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        ' After a double-click load the record counts as deletable and unchanged.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

#End Region

#Region "Tab Control Events"

    ''' <summary>
    ''' Prompts about unsaved changes when the user leaves the details tab by clicking the tab
    ''' control.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        'Handles the case when the user is trying to switch tab
        'after click on the cancel button. The tab page would remain
        'unselected if the user click on the cancel button.
        If iClickTime = 1 Then Exit Sub

        ' Prompts only when the tab control itself has focus, which is the case when the user
        ' clicks a tab header rather than moving focus inside the form.
        If tabInfomation.Focused Then
            Dim lAnswer As MsgBoxResult = clsData.gf_CloseForm(mblnDirty)
            ' Yes saves through Save & New, Cancel keeps the edits, and any other answer discards
            ' them by clearing and reinitialising the form.
            If lAnswer = vbYes Then
                'save data
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lAnswer <> vbCancel Then
                'cancel the data changes
                'Step 1 - Clear the user controls
                With pclsTrxARExemPioneerIn
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()

                    'Step 2 - Proper screen display (Intialize Form).
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                'Step 3 - Set to clean.
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles clicks on the tab headers. Index 0 goes to the summary: blocked while changes are
    ''' unsaved, otherwise the details are reset and the stored filter is reapplied. Any other tab
    ''' refocuses the entry fields and stores the grid's current filter.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim ctr As Integer
        If tabInfomation.SelectedIndex = 0 Then
            ' With unsaved changes the user is sent back to the details tab instead of seeing the
            ' summary.
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            'Step 1 - Clear the user controls
            With pclsTrxARExemPioneerIn
                .gf_ClearFormVer2(Me)
                gs_ClearForm()

                'Step 2 - Proper screen display (Intialize Form).
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            'Step 3 - Set to clean.

            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            ' The summary grid's DataSource is used here as a DataTable, so the filter can be set
            ' on its DefaultView.
            dtTable = dgvSummary.dgvData.DataSource

            'loop thru the columns of the summary data
            For ctr = 1 To dtTable.Columns.Count - 2
                'for datatype of string filter will be like
                If dtTable.Columns(ctr).DataType.Equals(GetType(System.String)) Then
                    ' Builds a LIKE filter on one string column, doubling single quotes so the
                    ' text stays one literal. For example O'Neil becomes Name Like '%O''Neil%'.
                    ' Each string column overwrites the previous filter.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(ctr).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                ' The loop stops at the first column with a positive MaxLength whose filter still
                ' leaves rows, and that filter is the one kept.
                If dtTable.Columns(ctr).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If

            Next

        Else
            ' Moving to the details tab refocuses the entry fields and marks the form clean.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Saves and closes. The form closes only when the security check, validation and save all
    ''' pass; otherwise it stays open with the errors shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARExemPioneerIn
            'Validate the user sec rights before save.
            If Not .gf_ValidateUserSecurities(True) Then Exit Sub

            'Validate data if success save.
            If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal) Then

                'if success save data record and close the datainfo.
                If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtPercentageExempted, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal,
                                  chkManualStatutoryIncome, txtStatutoryPioneerIncome, Me.Name) Then
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If
            End If
        End With


    End Sub

    ''' <summary>
    ''' Saves and then resets the details for a new entry; on any failure the entered data stays on
    ''' screen.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARExemPioneerIn
            'Validate the user sec rights before save.
            If Not .gf_ValidateUserSecurities(True) Then Exit Sub

            'Validate data if success save.
            If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal) Then

                If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtPercentageExempted, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal,
                                  chkManualStatutoryIncome, txtStatutoryPioneerIncome, Me.Name) Then
                    'Step 1 - Clear the user controls
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()

                    'Step 2 - Proper screen display (Intialize Form).
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                    'Step 3 - Set to clean.
                    mblnDirty = clsData.Modified.Clean
                    If gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End With

    End Sub


    ''' <summary>
    ''' Deletes the loaded record after the security check and a confirmation, then returns to a
    ''' cleared form on the summary tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARExemPioneerIn
            'Validate the user sec rights before save.
            If Not .gf_ValidateUserSecurities(False) Then Exit Sub
            ' gf_DeleteInfo receives iDeleteDirty and asks for confirmation; only a Yes answer
            ' deletes.
            If clsData.gf_DeleteInfo(iDeleteDirty, False) = vbYes Then
                If .gf_DeleteRecord(sFinCode, Me.Name) Then
                    'Step 1 - Clear the user controls
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()

                    'Step 2 - Proper screen display (Intialize Form).
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                    'Step 3 - Set to clean.
                    mblnDirty = clsData.Modified.Clean

                    tabInfomation.SelectTab("tabpSummary")

                    If gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Closes from the toolbar. iClickTime stays 1 for the whole prompt so tabpDetails_Leave does
    ''' not ask again, and it is cleared at the end.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1

        Dim lAnswer As MsgBoxResult = clsData.gf_CloseForm(Me, mblnDirty)
        ' Yes saves and closes through Save & Close.
        If lAnswer = vbYes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf lAnswer <> vbCancel Then
            ' This is cleared when the changes are discarded, so a later close does not prompt a second time.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub
    ''' <summary>
    ''' Moves to the next grid row. When gf_NavigateRecord returns Yes, the current record is saved
    ''' first and the move happens only if the save succeeds; otherwise the move happens without
    ''' saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        'Step 1 - validate user entry before navigating to the selected record.
        If clsData.gf_NavigateRecord(mblnDirty) = vbYes Then
            'Validate the user sec rights before save.
            With pclsTrxARExemPioneerIn
                If Not .gf_ValidateUserSecurities(True) Then Exit Sub

                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtPercentageExempted, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal,
                                  chkManualStatutoryIncome, txtStatutoryPioneerIncome, Me.Name) Then
                        'Step 2 - navigate to the required record.
                        'Clear the form 
                        .gf_ClearFormVer2(Me)
                        ' gs_ClearForm resets sFinCode but not iCurRow, so NavigateDown still
                        ' moves from the remembered row.
                        gs_ClearForm()

                        'Step 2 - Proper screen display (Intialize Form).
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                        'Step 3 - Move to the next record.
                        NavigateDown()
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If

                End If

            End With

        Else
            NavigateDown()
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves to the previous grid row; the save-before-move rules match
    ''' tlbBsForm_ToolBarbtnDown_Click.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        'Step 1 - validate user entry before navigating to the selected record.
        If clsData.gf_NavigateRecord(mblnDirty) = vbYes Then
            'Validate the user sec rights before save.
            With pclsTrxARExemPioneerIn
                If Not .gf_ValidateUserSecurities(True) Then Exit Sub

                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtPercentageExempted, txtUtilisationPioneerTotal, txtAdjIncomeNonPioneerBizTotal,
                                     chkManualStatutoryIncome, txtStatutoryPioneerIncome, Me.Name) Then
                        'Step 2 - navigate to the required record.
                        'Clear the form 
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()

                        'Step 2 - Proper screen display (Intialize Form).
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                        'Step 3 - Move to the previous record.
                        NavigateUp()
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If

                End If

            End With

        Else
            NavigateUp()
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If
    End Sub


#End Region

#Region "User Defined Function"
    ''' <summary>
    ''' Loads the row above the current one. For example, with iCurRow 3 it reads row 2's code,
    ''' loads it, and sets iCurRow to 2. At row 0 nothing happens.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_ExemptedPioneerIncome_Code").Value

                'To prepare the data and fill in the existing data on the detail form.
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow -= 1
            End If
        Catch ex As Exception
            ' On an error the previous code is restored, and blnDoubleClick is cleared because
            ' RetrieveFormData may have stopped before resetting it.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row below. The last index is Rows.Count - 1; with 5 rows, iCurRow 4 stops the
    ''' move.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_ExemptedPioneerIncome_Code").Value

                'To prepare the data and fill in the existing data on the detail form.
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

    ''' <summary>
    ''' Loads the record named by sFinCode into the details. blnDoubleClick stays True throughout,
    ''' so combo text changes made during retrieval do not start a second load in gs_RefreshForm.
    ''' iDeleteDirty becomes 1 only on a successful retrieval.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        With pclsTrxARExemPioneerIn
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, cboPeriod.Text, txtAdjustedIncome, txtPercentageExempted, txtUtilisationPioneerTotal,
                                               txtAdjIncomeNonPioneerBizTotal, txtStatutoryPioneerIncome, chkManualStatutoryIncome)
                ps_ComputeTotal()

                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub


    ''' <summary>
    ''' User edits to the percentage, utilisation or non-pioneer amount mark the form dirty, clear
    ''' old errors and recompute the totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdjIncomeNonPioneerBizTotal.TextChanged, txtUtilisationPioneerTotal.TextChanged,
                                                                                       txtPercentageExempted.TextChanged
        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()

        End If
    End Sub

    ''' <summary>
    ''' ps_ComputeTotal itself writes to this box when manual entry is off. Reacting only while the
    ''' manual box is checked keeps those writes from marking the form dirty or recomputing in a
    ''' loop.
    ''' </summary>
    Private Sub txtStatutoryPioneerIncome_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtStatutoryPioneerIncome.TextChanged
        If Not blnFormLoad Then
            If chkManualStatutoryIncome.Checked = True Then
                mblnDirty = clsData.Modified.Dirty
                mdiMain.ErrorProvider.Clear()
                ps_ComputeTotal()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives the statutory and exempted pioneer income. Unless manual entry is on, statutory =
    ''' adjusted income × percentage / 100, rounded to whole units. For example, 250,000 at 70 gives
    ''' 175,000. The exempted amount is statutory + utilisation + non-pioneer adjusted income, so
    ''' 175,000 + 10,000 + 5,000 = 190,000.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblamt As Double

        '''''''''''''''''' If manual is selected. do not compute statutory pioneer''''''''''''''''''''''''''
        If chkManualStatutoryIncome.Checked = False Then
            dblamt = IsDBNumberNull(txtAdjustedIncome.Text) * (IsDBNumberNull(txtPercentageExempted.Text) / 100)
            dblamt = Math.Round(dblamt, 0)
            ' FormatNumber with False as the digit count writes the amount with no decimal places.
            txtStatutoryPioneerIncome.Text = FormatNumber(dblamt, False)
        End If

        dblamt = IsDBNumberNull(txtStatutoryPioneerIncome.Text) + IsDBNumberNull(txtUtilisationPioneerTotal.Text) + IsDBNumberNull(txtAdjIncomeNonPioneerBizTotal.Text)
        txtExemptedPioneerIncome.Text = FormatNumber(dblamt, False)


    End Sub

    ''' <summary>
    ''' Checking the box only unlocks the statutory amount for typing, and later edits mark the form
    ''' dirty. Unchecking locks it, recomputes it from the percentage, and marks the form dirty
    ''' unless the code itself is filling the form.
    ''' </summary>
    Private Sub chkManualStatutoryIncome_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkManualStatutoryIncome.CheckedChanged
        With txtStatutoryPioneerIncome
            If chkManualStatutoryIncome.Checked = True Then
                .Enabled = True
                .ReadOnly = False
            Else
                .Enabled = False
                .ReadOnly = True
                ps_ComputeTotal()
                If Not blnFormLoad Then
                    mblnDirty = clsData.Modified.Dirty
                End If
            End If
        End With
    End Sub

#End Region

End Class
