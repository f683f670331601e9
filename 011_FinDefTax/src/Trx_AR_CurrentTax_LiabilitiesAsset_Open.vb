' Maintains an opening record for each business source and period, with a summary grid tab and a
' details tab. Every retrieve, validate, save and delete goes through one helper instance, which
' receives the current record code in sFinCode and the lookup controls. mblnDirty tracks unsaved
' edits and drives the close, tab and navigation prompts. blnFormLoad stops programmatic fills
' from marking the form dirty, and blnDoubleClick tells gs_RefreshForm whether RetrieveFormData is
' already managing that flag. Each save path runs the security check, then validation, then the
' save, and it clears or closes the form only when the save succeeds.
Imports DrateTix
Public Class Trx_AR_CurrentTax_LiabilitiesAsset_Open
#Region "Private ..."
    ''' <summary>
    ''' Helper shared by every handler for data access; the form itself keeps only control state and
    ''' the flags below.
    ''' </summary>
    Private pclsTrxARCurrentTaxLiabilitiesAssetOpen As New clsTrxARCurrentTaxLiabilitiesAssetOpen
    ''' <summary>
    ''' Set Clean after load, save, delete, navigation and tab resets, and Dirty by gs_RefreshForm
    ''' and by edits to txtHistAdj.
    ''' </summary>
    Private mblnDirty As Modified
    ''' <summary>
    ''' Code of the record on screen; cleared by gs_ClearForm, read from the grid on double-click
    ''' and navigation, and passed to validate, save, delete and retrieve.
    ''' </summary>
    Dim sFinCode As String = ""

    ''' <summary>
    ''' Grid index of the record on screen; NavigateUp and NavigateDown step it by one only after a
    ''' retrieval completes without an exception.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close prompt is pending, so tabpDetails_Leave does not raise a second
    ''' prompt.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' Passed to gf_DeleteInfo; 1 once a stored record is on screen, 0 after clearing or returning
    ''' to the summary tab.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores changes to txtHistAdj, so code that fills controls does
    ''' not make the form dirty.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text, applied again when the user returns to the summary tab;
    ''' ".........." is treated as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

#End Region


#Region "Event Handler"
    ''' <summary>
    ''' Cancel keeps the form open. Yes runs the full save chain, and a failure at any step cancels
    ''' the close and resets iClickTime. Any other answer lets the form close without saving.
    ''' </summary>
    Private Sub Trx_AR_CurrentTax_LiabilitiesAsset_Open_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
            Case DialogResult.Yes
                With pclsTrxARCurrentTaxLiabilitiesAssetOpen
                    If True = .gf_ValidateUserSecurities(True) Then
                        If True = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, Me.Name) Then
                                mblnDirty = Modified.Clean 'Set the status of form to clean after a successfully save
                            Else
                                iClickTime = 0  'remove iclicktime = 1 when close not proceeded
                                e.Cancel = True
                            End If
                        Else 'validate false 
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' In YEAR mode no period is chosen, so focus starts on the business source and Save &amp; New
    ''' is hidden. Clean is set last, after gs_ClearForm, because a lookup text change while
    ''' clearing would run gs_RefreshForm and leave the form Dirty.
    ''' </summary>
    Private Sub Trx_AR_CurrentTax_LiabilitiesAsset_Open_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initialise form with default value
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            .gf_SetMaxlengthVer2(Me, "Trx_AR_CurrentTax_LiabilitiesAsset_Open", Nothing)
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
        mblnDirty = Modified.Clean
    End Sub

    ''' <summary>
    ''' Runs after Load; if the user group may not view this form, it is closed at once.
    ''' </summary>
    Private Sub Trx_AR_CurrentTax_LiabilitiesAsset_Open_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnValidate As Boolean

        blnValidate = gf_ValidateAllowViewForm("MultiCurTaxDETTax", clsData.UserGroupId, False)
        If blnValidate = False Then Me.Close()
    End Sub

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
    ''' <summary>
    ''' A change in either lookup reloads the details, so picking a period or a source retrieves
    ''' that record immediately.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        Call gs_RefreshForm()
    End Sub
#End Region

#Region "User Define Procedures"
    ''' <summary>
    ''' When called directly, it holds blnFormLoad True while filling so that txtHistAdj does not
    ''' trigger DataTextChanged. Inside RetrieveFormData (blnDoubleClick True), that flag is left to
    ''' the caller. If either lookup is blank, only the details are cleared, and the form is still
    ''' left Dirty.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sPeriod As String

        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            Call gs_ClearFormDetail()
            pnlData.Visible = True
            ' The historical adjustment is shown for the whole year in YEAR mode, or only for
            ' period "1" otherwise; for period "2" it stays hidden with text "0" from
            ' gs_ClearFormDetail.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                gs_RefreshFormShowHistAdjControl()
            End If
            ' Passes the period as text, unlike RetrieveFormData, which passes the lookup control
            ' itself.
            sPeriod = cboPeriod.Text
            With pclsTrxARCurrentTaxLiabilitiesAssetOpen
                .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)
                ' A non-empty code after retrieval means a stored record is on screen, which
                ' enables the delete confirmation.
                If sFinCode <> "" Then iDeleteDirty = 1
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtHistAdj, txtBF, txtCurrentYrProvision, txtUnderProvision, txtTaxDeducted, txtPaymentRecovery)
            End With
            ' Runs after every balance box has been filled, so both totals reflect the retrieved
            ' figures.
            ps_ComputeTotal()

        Else  'clear form
            gs_ClearFormDetail()
        End If

        'this is to fire dirty the form (to delete the record) after retrieving the record.
        If blnDoubleClick = False Then blnFormLoad = False
        mblnDirty = Modified.Dirty

    End Sub
    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistAdj.Visible = True
        txtHistAdj.Visible = True
    End Sub
    ''' <summary>
    ''' Clears the record identity and delete flag, resets cboBizSource through its ReturnID call
    ''' and blanks the details; iCurRow is kept, so navigation continues from the last grid row.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        Call cboBizSource.ReturnID("system", "Code")
        Call gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Resets every amount to "0" so that ps_ComputeTotal starts from zero, hides the data panel
    ''' and the adjustment, and makes txtHistAdj editable again.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        lblHistAdj.Visible = False
        With txtHistAdj
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBF.Text = "0"
        txtTotal.Text = "0"
        txtCurrentYrProvision.Text = "0"
        txtUnderProvision.Text = "0"
        txtTaxDeducted.Text = "0"
        txtPaymentRecovery.Text = "0"
        txtBalCF.Text = "0"
    End Sub
#End Region

#Region "Overrides Toolbar"

    ''' <summary>
    ''' Reinitializes for a new entry. In YEAR mode there is no period to pick, so the details
    ''' refresh at once, and Clean is set afterwards to override the Dirty that gs_RefreshForm
    ''' leaves.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            gs_ClearForm()
        End With
        blnFormLoad = False

        'Set focus to valueType
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            gs_RefreshForm()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    ''' <summary>
    ''' Takes the code from the current grid row and keeps its index for Up and Down. Setting Clean
    ''' and iDeleteDirty last overrides the Dirty that the nested gs_RefreshForm leaves.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = CStr(dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code").Value)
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
        If dgvSummary.lblFilter.Text <> "" Then
            ' Keeps the grid's filter text unless it is blank or the ".........." placeholder.
            If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        End If
        iDeleteDirty = 1
        mblnDirty = Modified.Clean
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime <> 1 Then
            ' Only when the tab strip holds focus, meaning the user is switching tabs. Yes saves
            ' through Save & New; Cancel keeps the edits; any other answer discards the entries.
            If tabInfomation.Focused Then
                Dim dlgCloseResult As DialogResult = gf_CloseForm(mblnDirty)
                If dlgCloseResult = vbYes Then
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                ElseIf dlgCloseResult <> DialogResult.Cancel Then
                    ' Discard path: resets the form the same way as Add, but without focusing or
                    ' refreshing.
                    blnFormLoad = True
                    With pclsTrxARCurrentTaxLiabilitiesAssetOpen
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    End With
                    gs_ClearForm()
                    blnFormLoad = False
                    mblnDirty = Modified.Clean
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is handled as the summary tab. With unsaved changes, the user is sent back to the
    ''' details tab. Otherwise the form is reset and the stored filter is applied to the grid again.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARCurrentTaxLiabilitiesAssetOpen
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With

            gs_ClearForm()
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0
            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            dtTable = dgvSummary.dgvData.DataSource
            ' Skips the first and last columns. Each string column replaces the RowFilter, and the
            ' loop stops at the first column with a positive MaxLength whose filter matches rows.
            ' For example, "a'b" becomes Like '%a''b%'. If no column matches, the filter of the
            ' last string column tried stays in place.
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(i).MaxLength > 0 Then  'some other col maximum is -1. exclude it out    
                    If dtTable.DefaultView.Count > 0 Then dgvSummary.dgvData.DataSource = dtTable : Exit For
                End If
            Next
        Else
            ' Moving to the details tab: in YEAR mode the record refreshes immediately, and the
            ' grid's current filter text is remembered unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                gs_RefreshForm()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    ''' <summary>
    ''' Closes only after a successful save; Clean is set first, so FormClosing sees no pending
    ''' changes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If True = .gf_ValidateUserSecurities(True) Then
                If True = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, Me.Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Also called from tabpDetails_Leave when the user answers Yes. On any failure the entries
    ''' stay on screen for correction.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        Dim blnResult As Boolean
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If True = .gf_ValidateUserSecurities(True) Then
                If True = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    blnResult = .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, Me.Name)
                    If blnResult = True Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = Modified.Clean

                        'Set focus to valueType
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
    ''' The security check is called with False here, unlike the save paths. Only a Yes to the
    ''' confirmation followed by a successful delete resets the form and returns to the summary tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If True = .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = vbYes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False

                        mblnDirty = Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                        'Set focus to valueType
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

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' iClickTime = 1 keeps tabpDetails_Leave from prompting while this prompt is open.
        ' mblnDirty is set Clean unless the answer is Yes or Cancel.
        iClickTime = 1
        Dim dlgCloseResult As DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = vbYes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgCloseResult <> DialogResult.Cancel Then
            mblnDirty = Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' If gf_NavigateRecord returns Yes, the record is saved first, and the move happens only when
    ''' the save succeeds; any other answer moves without saving. Clearing before NavigateDown is
    ''' safe because iCurRow is kept.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If gf_NavigateRecord(mblnDirty) = vbYes Then
                If True = .gf_ValidateUserSecurities(True) Then
                    If True = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateDown()
                            blnFormLoad = False
                            'Set focus to valueType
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
                'Set focus to valueType
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mirror of the Down handler, moving one row toward the top of the grid.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If gf_NavigateRecord(mblnDirty) = vbYes Then
                If True = .gf_ValidateUserSecurities(True) Then
                    If True = .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateUp()
                            blnFormLoad = False
                            'Set focus to valueType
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
                'Set focus to valueType
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' At row 0 nothing happens. Example: iCurRow 3 loads row 2, then iCurRow becomes 2. If an
    ''' exception occurs, sFinCode is restored and iCurRow is unchanged.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code").Value)


                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If

        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Stops at the last grid row. With 5 rows and iCurRow 4, nothing happens; with iCurRow 2, row
    ''' 3 loads and iCurRow becomes 3.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code").Value)

                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If

        Catch ex As Exception
            sFinCode = sPrevFinCode
            ' Resets the flag here because an exception inside RetrieveFormData skips its own
            ' final reset.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sets blnDoubleClick so the nested gs_RefreshForm leaves blnFormLoad to the caller. If the
    ''' first retrieval fails, the screen is left as it was; if it succeeds, gs_RefreshForm
    ''' retrieves again by period text before the totals are computed.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        With pclsTrxARCurrentTaxLiabilitiesAssetOpen
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                gs_RefreshForm()
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only edits outside a programmatic fill mark the form dirty and recompute the totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHistAdj.TextChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Total is the adjustment plus the brought-forward balance. The carried-forward balance adds
    ''' Total and the four movement boxes, with no subtraction. Example: 100 + 250 gives 350, and
    ''' 350 + 50 + 0 + (-30) + 10 gives 380. False passed as the digit count converts to 0, so both
    ''' results show no decimals, and the carried-forward figure reads the already formatted Total.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        txtTotal.Text = FormatNumber(IsDBNumberNull(txtHistAdj.Text) + IsDBNumberNull(txtBF.Text), False)
        txtBalCF.Text = FormatNumber(IsDBNumberNull(txtTotal.Text) + IsDBNumberNull(txtCurrentYrProvision.Text) + IsDBNumberNull(txtUnderProvision.Text) + IsDBNumberNull(txtTaxDeducted.Text) + IsDBNumberNull(txtPaymentRecovery.Text), False)
    End Sub
#End Region
End Class
