' Maintains investment tax allowance deduction records, one per business source and tax period,
' through a summary grid tab and a details tab. A helper class instance does the security checks,
' validation, retrieval, saving and deletion, while this form holds the selection, the running
' totals and the dirty state. Choosing a source and period, or opening a grid row, loads a record
' into the details panel and recomputes the derived totals. Save, delete, navigation, tab changes
' and closing all prompt on pending edits, then reset the form through the same
' clear-and-initialise sequence. Shared flags keep programmatic control updates from counting as
' user edits.
Option Strict Off
Option Explicit On

Public Class Trx_AR_InvestmentTaxAllowance_Deduct

    ''' <summary>
    ''' Helper that every save, validate, retrieve, delete and form-initialise call goes through; it
    ''' is created with the form and kept for its lifetime.
    ''' </summary>
    Private pclsTrxARInvestmentTaxAllowanceDeduct As New clsTrxARInvestmentTaxAllowanceDeduct
    ''' <summary>
    ''' Pending-edit state; the close, navigate and tab-leave prompts all receive it to decide
    ''' whether to ask about saving.
    ''' </summary>
    Private mblnDirty As Modified
    ''' <summary>
    ''' Key of the record shown in the details panel, read from the grid's
    ''' Fin_AR_InvestmentTaxAllowance_Deduct_Code column; gs_ClearForm empties it for a new entry.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index of the grid row last opened, used by NavigateUp and NavigateDown as the base for the
    ''' next row.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is being handled so tabpDetails_Leave does not raise a second save
    ''' prompt as focus moves away.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' Passed to gf_DeleteInfo; it is 1 once a stored record is loaded and 0 after a clear.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged and txtRemarks_TextChanged skip dirty marking and recalculation,
    ''' so code that fills controls wraps itself in True/False.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only inside RetrieveFormData, so gs_RefreshForm leaves blnFormLoad alone during a
    ''' grid-driven load.
    ''' </summary>
    Private blnDoubleClick As Boolean = True

    'Filter
    Private dsData As New DataGridView
    ''' <summary>
    ''' Grid filter text kept between tab switches and reapplied when the summary tab is shown
    ''' again; the dotted placeholder counts as no filter.
    ''' </summary>
    Private lFilter As String
    ''' <summary>
    ''' Grid data source cast to a DataTable when the saved filter is reapplied.
    ''' </summary>
    Private dtTable As DataTable

    ''' <summary>
    ''' Pressing Yes saves before closing, and any failed check cancels the close. Cancel keeps the
    ''' form open, and any other answer closes without saving.
    ''' </summary>
    Private Sub Trx_AR_InvestmentTaxAllowance_Deduct_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim lCloseForm As DialogResult

        ' Raised first so focus leaving the details tab during the prompt does not trigger
        ' tabpDetails_Leave's own prompt.
        iClickTime = 1
        lCloseForm = gf_CloseForm2(Me, mblnDirty)
        Select Case lCloseForm
            Case DialogResult.Yes
                With pclsTrxARInvestmentTaxAllowanceDeduct
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                                mblnDirty = Modified.Clean
                            Else
                                ' A failed save reopens the form to normal tab handling by
                                ' clearing iClickTime as well as cancelling the close.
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

            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Lets the helper apply field lengths and fill the grid, year and lookups, then starts from an
    ''' empty, clean entry.
    ''' </summary>
    Private Sub Trx_AR_InvestmentTaxAllowance_Deduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARInvestmentTaxAllowanceDeduct
            .gf_SetMaxlengthVer2(Me, "Trx_AR_InvestmentTaxAllowance_Deduct", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With
        ' Under yearly transactions the period is not chosen by the user, so focus starts on the
        ' business source and Save-and-New is hidden.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        ' Both flags are lowered only after initialisation so TextChanged events raised while
        ' filling controls do not mark the form dirty.
        blnFormLoad = False
        blnDoubleClick = False

        gs_ClearForm()
        mblnDirty = Modified.Clean

    End Sub
    Private Sub Trx_AR_InvestmentTaxAllowance_Deduct_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs after the form is visible, closing it at once if the user group lacks view access
        ' to this screen.
        If Not gf_ValidateAllowViewForm("MultiTaxIncentive", UserGroupId, False) Then
            Me.Close()
        End If
    End Sub
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding

        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' The code and row-number columns stay in the data for selection but are hidden from
            ' the user's lookup list.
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
    ''' <summary>
    ''' Either lookup changing reloads the details, so a record is fetched only once both source and
    ''' period have text.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Loads the record and brought-forward balances for the chosen source and period, then
    ''' recomputes totals, ending with the form marked dirty.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sTaxPeriod As String
        ' Outside a grid-driven load, blnFormLoad is raised here so the details filled below do
        ' not fire dirty marking or recalculation one field at a time.
        If Not blnDoubleClick Then
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()

        ' With either lookup blank the panel is only cleared and hidden, and no retrieval happens.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True

            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                ' For periodic years the historical adjustment applies only to period "1", the
                ' first period; under yearly transactions it always shows.
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If
            sTaxPeriod = cboPeriod.Text

            With pclsTrxARInvestmentTaxAllowanceDeduct
                .gf_RetrieveRecord(sFinCode, sTaxPeriod, cboBizSource)
                ' If the retrieval leaves a code in sFinCode, a stored record exists and deletion
                ' is allowed; otherwise the entry is new.
                If sFinCode <> "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sTaxPeriod, txtStatutory, txtBalanceBF, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtBFCurrent, txtBFAmtForfeited, txtBFUtilised, txtRemarks)
            End With
            ' Totals are computed once here after all fields are filled, because the TextChanged
            ' handler was suppressed during filling.
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If

        If Not blnDoubleClick Then
            blnFormLoad = False
        End If
        ' Any change of lookup selection counts as a pending edit, so leaving afterwards prompts
        ' to save even when nothing was typed; callers that load a stored record set Clean after
        ' this runs.
        mblnDirty = Modified.Dirty


    End Sub
    Private Sub gs_RefreshFormShowHistAdjControl()

        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True

    End Sub
    ''' <summary>
    ''' Resets to a new entry: no key, nothing to delete, and a blank business source, which also
    ''' blanks the details.
    ''' </summary>
    Private Sub gs_ClearForm()

        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""

        gs_ClearFormDetail()

    End Sub
    ''' <summary>
    ''' Restores every amount to "0" and hides the panel and the historical adjustment, which
    ''' gs_RefreshForm shows again only when it applies.
    ''' </summary>
    Private Sub gs_ClearFormDetail()

        pnlData.Visible = False

        txtStatutory.Text = "0"
        lblHistoricalAdjustment.Visible = False
        With txtHistoricalAdjustment
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBalanceBF.Text = "0"

        txtTotal.Text = "0"

        txtBFCurrent.Text = "0"
        txtCurrent.Text = "0"
        txtCurrentTotal.Text = "0"

        txtBFAmtForfeited.Text = "0"
        txtCurrentAmtForfeited.Text = "0"
        txtTotalAmtForfeited.Text = "0"

        txtTotal2.Text = "0"

        txtBFUtilised.Text = "0"
        txtUtilised.Text = "0"
        ' The utilised total is cleared to empty text, unlike the other totals, until
        ' ps_ComputeTotal next writes it.
        txtTotalUtilised.Text = ""

        txtBalanceCF.Text = "0"

        txtRemarks.Text = ""

    End Sub
    ''' <summary>
    ''' Adding from the grid resets the whole form to a clean new entry and switches to the details
    ''' tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        blnFormLoad = True
        With pclsTrxARInvestmentTaxAllowanceDeduct
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With
        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")

    End Sub
    ''' <summary>
    ''' Opens the selected grid row in the details tab and remembers its index for navigation and
    ''' its filter text for returning to the summary.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        ' An empty grid has no current row, so the handler stops before reading a cell.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_InvestmentTaxAllowance_Deduct_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True
        ' blnFormLoad is raised around the retrieval so the filled amounts are not treated as user
        ' edits.
        RetrieveFormData()
        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The dotted text is the grid's no-filter placeholder, so only a real filter replaces the
        ' one saved.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        ' Set after RetrieveFormData, because any lookup refresh it triggers ends by marking the
        ' form dirty.
        mblnDirty = Modified.Clean

    End Sub
    ''' <summary>
    ''' Prompts only when focus moved to the tab control itself, as when the user clicks the summary
    ''' tab; it stays quiet while a close is in progress.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        Dim lCloseForm As DialogResult

        If iClickTime = 1 Then
            Exit Sub
        End If
        If tabInfomation.Focused Then
            lCloseForm = gf_CloseForm(mblnDirty)
            Select Case lCloseForm
                Case DialogResult.Yes
                    ' Yes saves and resets to a new entry, the same path as the Save-and-New
                    ' button.
                    tlbBsForm_ToolBarbtnSaveNNew_Click()

                Case DialogResult.Cancel
                    ' Keeps the entered data and its pending state.

                Case Else
                    With pclsTrxARInvestmentTaxAllowanceDeduct
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    End With
                    ' The data was discarded, so nothing is pending.
                    mblnDirty = Modified.Clean
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Showing the summary tab discards the details and reapplies the saved filter; showing the
    ''' details tab saves the grid's current filter.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim loop1 As Integer
        Dim intTotalColumn As Integer

        ' Retain the filter
        If tabInfomation.SelectedIndex = 0 Then
            ' Unsaved edits kept at the prompt return the user to the details page.
            If mblnDirty = Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            ' The reset below runs with blnFormLoad raised so clearing the fields is not seen as
            ' editing.
            blnFormLoad = True

            With pclsTrxARInvestmentTaxAllowanceDeduct
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With

            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()

            mblnDirty = Modified.Clean
            iDeleteDirty = 0


            ' An empty filter or the placeholder means the grid is left unfiltered.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            dtTable = dgvSummary.dgvData.DataSource
            ' Columns 0 and the final column are skipped; the loop covers index 1 up to Count - 2.
            intTotalColumn = dtTable.Columns.Count - 2
            ' Each string column in turn replaces the row filter, so the first column with a
            ' length limit whose filter matches rows is kept; if none match, the last string
            ' column's filter stays on the view. For example, filter "AB" on columns 1 and 2 keeps
            ' column 2's filter only when column 1 matched nothing.
            For loop1 = 1 To intTotalColumn
                If dtTable.Columns(loop1).DataType.Equals(GetType(System.String)) Then
                    'for row filter
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(loop1).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(loop1).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next loop1

        Else
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            ' Selecting the details tab starts clean, since no edit has been made there yet.
            mblnDirty = Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text

        End If


    End Sub

    ''' <summary>
    ''' Closes only after security, validation and save all succeed; on any failure the form stays
    ''' open with its data.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARInvestmentTaxAllowanceDeduct
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' On a successful save the form resets to a clean new entry; if any step fails the entered
    ''' data stays for correction.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARInvestmentTaxAllowanceDeduct
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                        With pclsTrxARInvestmentTaxAllowanceDeduct
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        End With
                        mblnDirty = Modified.Clean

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
    ''' Deletion asks for confirmation through gf_DeleteInfo, which receives iDeleteDirty; after a
    ''' successful delete the form resets and returns to the summary tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARInvestmentTaxAllowanceDeduct
            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then

                    If .gf_DeleteRecord(sFinCode, Name) Then

                        With pclsTrxARInvestmentTaxAllowanceDeduct
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        End With
                        mblnDirty = Modified.Clean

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
    ''' The prompt's Yes saves and closes; Cancel leaves everything as is; other answers mark the
    ''' form clean so the closing handler does not ask again.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim lCloseForm As DialogResult

        iClickTime = 1
        lCloseForm = gf_CloseForm(Me, mblnDirty)
        Select Case lCloseForm
            Case DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case DialogResult.Cancel
            Case Else
                mblnDirty = Modified.Clean
        End Select
        ' Reset even when the form stays open, so tabpDetails_Leave prompts normally again.
        iClickTime = 0

    End Sub

    'Browse Down
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        'Navigate Down
        With pclsTrxARInvestmentTaxAllowanceDeduct
            ' Yes means save first, and the move happens only if the save succeeds; any other
            ' answer moves without saving.
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                            blnFormLoad = True
                            With pclsTrxARInvestmentTaxAllowanceDeduct
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            End With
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
    'Browse Up
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        'Navigate Up
        With pclsTrxARInvestmentTaxAllowanceDeduct
            ' Same flow as moving down: a successful save is required before the move when the
            ' user chose to save.
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                            blnFormLoad = True
                            With pclsTrxARInvestmentTaxAllowanceDeduct
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            End With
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
    ''' <summary>
    ''' Loads the grid row above the current one; at the first row nothing changes.
    ''' </summary>
    Private Sub NavigateUp()

        Try
            If iCurRow > 0 Then
                ' iCurRow is decremented only after the retrieval succeeds, so a failure leaves it
                ' on the row that was already open.
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_InvestmentTaxAllowance_Deduct_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Any failure reading the row or loading the record resets to a clean new entry before
            ' the error is reported.
            blnDoubleClick = False
            With pclsTrxARInvestmentTaxAllowanceDeduct
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            mblnDirty = Modified.Clean
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the grid row below the current one; at the last row, with iCurRow = Rows.Count - 1,
    ''' nothing changes.
    ''' </summary>
    Private Sub NavigateDown()

        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then

                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_InvestmentTaxAllowance_Deduct_Code").Value

                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            blnDoubleClick = False
            With pclsTrxARInvestmentTaxAllowanceDeduct
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            mblnDirty = Modified.Clean
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record named by sFinCode and recomputes totals. blnDoubleClick stays True
    ''' throughout, so if the retrieval changes the lookup text, gs_RefreshForm does not reset
    ''' blnFormLoad partway through.
    ''' </summary>
    Private Sub RetrieveFormData()

        blnDoubleClick = True

        With pclsTrxARInvestmentTaxAllowanceDeduct
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                ps_ComputeTotal()
                ' A record found here is a stored one, so deletion is allowed.
                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False

    End Sub
    ''' <summary>
    ''' User edits to any of the four entered amounts mark the form dirty, clear old validation
    ''' marks and refresh all derived totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, txtHistoricalAdjustment.TextChanged, txtUtilised.TextChanged

        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub
    ''' <summary>
    ''' Derives the totals from the displayed amounts: with historical adjustment 100 and balance
    ''' brought forward 500, Total is 600; brought-forward current 200 plus current 300 gives 500;
    ''' forfeited 50 plus 50 gives 100, so Total2 is 400; utilised 150 plus 50 gives 200; balance
    ''' carried forward is 600 + 400 - 200 = 800.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblValue As Double

        dblValue = IsDBNumberNull(txtHistoricalAdjustment.Text) + IsDBNumberNull(txtBalanceBF.Text)
        ' False converts to zero decimal places, so each total is shown rounded to a whole number.
        txtTotal.Text = FormatNumber(dblValue, False)

        dblValue = IsDBNumberNull(txtBFCurrent.Text) + IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = FormatNumber(dblValue, False)

        dblValue = IsDBNumberNull(txtBFAmtForfeited.Text) + IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = FormatNumber(dblValue, False)

        ' Reads back the two totals just written above, so this line must stay after them and
        ' works on their rounded text.
        dblValue = IsDBNumberNull(txtCurrentTotal.Text) - IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = FormatNumber(dblValue, False)

        dblValue = IsDBNumberNull(txtBFUtilised.Text) + IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = FormatNumber(dblValue, False)

        ' Depends on Total, Total2 and the utilised total all being computed first in this method.
        dblValue = IsDBNumberNull(txtTotal.Text) + IsDBNumberNull(txtTotal2.Text) - IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = FormatNumber(dblValue, False)

    End Sub
    ''' <summary>
    ''' Remarks mark the form dirty like the amounts, but they do not enter the totals, so no
    ''' recalculation is needed.
    ''' </summary>
    Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub
End Class
