''' <summary>
''' Data-entry form for one kind of accounts-receivable transaction, with a summary grid tab and a
''' details tab. Picking all five lookups (period, item, business source, location, department)
''' reloads the matching record. Double-clicking a grid row, or the up/down buttons, loads a record
''' by its code. Every save, delete, close, navigation and tab switch goes through the shared
''' clsTrxARDoubleDeductNonTaxPD instance, with mblnDirty deciding whether to prompt first. Setting
''' control text raises change events that mark the form dirty, so each reset path ends by setting
''' mblnDirty back to Clean.
''' </summary>
Public Class Trx_AR_DoubleDeductNonTaxPD

    ''' <summary>
    ''' Single helper instance used for validation, retrieval, saving, deleting and form
    ''' initialisation for the whole life of the form.
    ''' </summary>
    Private pclsTrxARDoubleDeductNonTaxPD As New clsTrxARDoubleDeductNonTaxPD
    ''' <summary>
    ''' Unsaved-edit flag; set to Dirty by amount or lookup text changes, and read by every close,
    ''' tab and navigation prompt.
    ''' </summary>
    Private mblnDirty As clsData.Modified

    ''' <summary>
    ''' Key of the record being shown; empty means a new record, and it is what save and delete
    ''' receive.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index of the loaded row in the summary grid, the starting point for up/down navigation.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so tabpDetails_Leave does not raise a second save
    ''' prompt; put back to 0 when the close is cancelled or finished.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' 1 once a record has been loaded, 0 after a clear; passed to gf_DeleteInfo before a delete.
    ''' </summary>
    Private iDeleteDirty As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Grid filter text remembered from the summary tab and applied again when the user returns to
    ''' it.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    ''' <summary>
    ''' On Yes, the record must pass the security check, validation and save, or the close is
    ''' cancelled; any failure also clears iClickTime so later tab prompts work again. Any answer
    ''' other than Yes or Cancel lets the form close without saving.
    ''' </summary>
    Private Sub Trx_AR_DoubleDeductNonTaxPD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1

        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(True) Then
                    If pclsTrxARDoubleDeductNonTaxPD.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                        If pclsTrxARDoubleDeductNonTaxPD.gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, Me.Name) Then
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
            Case MsgBoxResult.Cancel   'Cancel is as Cancel for closing form validation
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' The form is prepared first, then cleared. Clearing changes combo and amount text, which
    ''' raises the change handlers and marks the form Dirty, so Clean is set last.
    ''' </summary>
    Private Sub Trx_AR_DoubleDeductNonTaxPD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsTrxARDoubleDeductNonTaxPD
            .gf_SetMaxlengthVer2(Me, "Trx_AR_DoubleDeductNonTaxPD", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
        End With

        ' When the transaction year type is "YEAR" focus starts on the item lookup instead of the
        ' period lookup; every reset path repeats this choice.
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        gs_ClearForm()

        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Checked after the form is shown; if the user group may not view it, the form closes again
    ''' straight away.
    ''' </summary>
    Private Sub Trx_AR_DoubleDeductNonTaxPD_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If clsData.gf_ValidateAllowViewForm("MultiIncomeExp", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The lookup handlers below hide internal key and RowNo columns or set headers and widths once
    ''' each lookup grid is bound.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With cboLocation.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Location_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With cboDepartment.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Department_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub cboItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboItem.DataCompleteBinding
        With cboItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AccCode").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' A change in any of the five lookups reloads the details.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboLocation.TextChanged, cboDepartment.TextChanged, cboPeriod.TextChanged, cboItem.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Details are loaded only when all five lookups hold non-blank text; otherwise the detail
    ''' panel is hidden and the amount reset. The flag ends as Dirty on both paths.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim strPrd As String
        Dim pclsTrx As clsTrxARDoubleDeductNonTaxPD

        mdiMain.ErrorProvider.Clear()

        If cboBizSource.Text.Trim <> "" And cboLocation.Text.Trim <> "" And cboDepartment.Text.Trim <> "" And cboPeriod.Text.Trim <> "" And cboItem.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True
            strPrd = cboPeriod.Text
            pclsTrx = pclsTrxARDoubleDeductNonTaxPD
            With pclsTrx
                ' This call takes the period as text; sFinCode is tested right after it, and only
                ' a non-empty code leads to the full load into the controls below.
                .gf_RetrieveRecord(sFinCode, strPrd, cboItem, cboBizSource,
                                   cboLocation, cboDepartment)
            End With
            If sFinCode <> "" Then
                With pclsTrx
                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource,
                                          cboLocation, cboDepartment, txtAmt) Then
                        ' A record was found, so a delete may now be offered.
                        iDeleteDirty = 1
                    End If
                End With
            End If
            pclsTrx = Nothing
        Else
            gs_ClearFormDetail()
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Resets the key and delete flag and blanks four lookups; the period lookup is left as it is.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0

        cboItem.Text = ""
        cboBizSource.Text = ""
        cboLocation.Text = ""
        cboDepartment.Text = ""

        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Hides the detail panel and sets the amount to "0"; the text change marks the form Dirty
    ''' through DataTextChanged.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtAmt.Text = "0"
    End Sub

#Region "dgvSummary"

    ''' <summary>
    ''' Add: clears and reinitialises the form for a new record and moves to the details tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        With pclsTrxARDoubleDeductNonTaxPD
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
        End With

        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Guarded for an empty grid; otherwise it takes the code and index of the current row so the
    ''' up/down buttons can move from it.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_DoubleDeductNonTaxPD_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        RetrieveFormData()

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The filter is remembered only when the label is neither empty nor the dotted
        ' placeholder.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        ' Both flags are set after the load and focus changes, so the text events those raise do
        ' not leave the record marked Dirty.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

#End Region

    ''' <summary>
    ''' Prompts only when the tab strip itself has focus (the user clicked another tab) and no close
    ''' is in progress.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub

        If tabInfomation.Focused Then
            Dim closeResult As MsgBoxResult = clsData.gf_CloseForm(mblnDirty)
            ' A Yes answer saves through the save-and-new path, which also clears the form on
            ' success.
            If closeResult = MsgBoxResult.Yes Then  'Yes = Save, Cancel = keep the edits, else discard
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf closeResult <> MsgBoxResult.Cancel Then
                pclsTrxARDoubleDeductNonTaxPD.gf_ClearFormVer2(Me)
                gs_ClearForm()
                pclsTrxARDoubleDeductNonTaxPD.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod,
                                            cboItem, cboBizSource, cboLocation, cboDepartment)
                mblnDirty = clsData.Modified.Clean
            End If
        End If

    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' Index 0 is the summary tab. Returning to it clears the details unless edits are unsaved.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsTrxARDoubleDeductNonTaxPD.gf_ClearFormVer2(Me)
            gs_ClearForm()
            pclsTrxARDoubleDeductNonTaxPD.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)

            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            '-----Filter-----
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            ' Columns from index 1 up to the second-to-last are tried in turn. A string column
            ' gets a Like filter that escapes single quotes, so a filter of a'b becomes Like
            ' '%a''b%'. The loop stops at the first column with a positive MaxLength whose current
            ' filter matches at least one row, leaving that filter applied.
            dtTable = dgvSummary.dgvData.DataSource
            Dim iCol As Integer
            For iCol = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns.Item(iCol).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCol).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns.Item(iCol).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
            '-----End Filter-----
        Else
            ' Switching to the details tab: focus the first lookup and remember the current grid
            ' filter unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboItem.Focus()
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

    ''' <summary>
    ''' Closes only after security check, validation and save all succeed; on any failure the form
    ''' stays open with its edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(True) Then
            If pclsTrxARDoubleDeductNonTaxPD.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                If pclsTrxARDoubleDeductNonTaxPD.gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, Me.Name) Then
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a successful save the form is cleared and reinitialised for the next entry, and the
    ''' flag is reset after the clearing events have fired.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(True) Then
            If pclsTrxARDoubleDeductNonTaxPD.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                If pclsTrxARDoubleDeductNonTaxPD.gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, Me.Name) Then

                    With pclsTrxARDoubleDeductNonTaxPD
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod,
                                                    cboItem, cboBizSource, cboLocation, cboDepartment)
                    End With

                    mblnDirty = clsData.Modified.Clean

                    If gTransactionYearType = "YEAR" Then
                        cboItem.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete passes the record key only after the user confirms; a successful delete clears the
    ''' form and returns to the summary tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(False) Then
            If clsData.gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
                If pclsTrxARDoubleDeductNonTaxPD.gf_DeleteRecord(sFinCode, Me.Name) Then
                    With pclsTrxARDoubleDeductNonTaxPD
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
                    End With
                    mblnDirty = clsData.Modified.Clean
                    tabInfomation.SelectTab("tabpSummary")

                    If gTransactionYearType = "YEAR" Then
                        cboItem.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' iClickTime blocks the details-tab leave prompt while the close prompt is showing. A Yes
    ''' answer saves and closes; any other answer except Cancel marks the form clean, discarding the
    ''' edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1

        Dim closeResult As MsgBoxResult = clsData.gf_CloseForm(Me, mblnDirty)
        If closeResult = MsgBoxResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf closeResult <> MsgBoxResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If

        iClickTime = 0
    End Sub

    ''' <summary>
    ''' With a Yes answer the current record must validate and save before moving; if any step fails
    ''' the form stays on the current record. With any other answer the move happens without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
            If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(True) Then
                If pclsTrxARDoubleDeductNonTaxPD.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                    If pclsTrxARDoubleDeductNonTaxPD.gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, Me.Name) Then

                        With pclsTrxARDoubleDeductNonTaxPD
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod,
                                                cboItem, cboBizSource, cboLocation, cboDepartment)
                        End With

                        NavigateDown()

                        If gTransactionYearType = "YEAR" Then
                            cboItem.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        Else
            NavigateDown()

            If gTransactionYearType = "YEAR" Then
                cboItem.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the down button, moving to the previous grid row instead.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
            If pclsTrxARDoubleDeductNonTaxPD.gf_ValidateUserSecurities(True) Then
                If pclsTrxARDoubleDeductNonTaxPD.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                    If pclsTrxARDoubleDeductNonTaxPD.gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, Me.Name) Then

                        With pclsTrxARDoubleDeductNonTaxPD
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod,
                                                        cboItem, cboBizSource, cboLocation, cboDepartment)
                        End With
                        NavigateUp()

                        If gTransactionYearType = "YEAR" Then
                            cboItem.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        Else
            NavigateUp()

            If gTransactionYearType = "YEAR" Then
                cboItem.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves one row up in the grid; at row 0 nothing happens. For iCurRow = 3 the code in row 2 is
    ''' loaded and iCurRow becomes 2. The index is changed only after the load succeeds; on an error
    ''' the previous code is restored and the error handler is called.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_DoubleDeductNonTaxPD_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Moves one row down; with 5 grid rows and iCurRow = 4 nothing happens. Like NavigateUp, the
    ''' index advances only after a successful load, and an error restores the previous code.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_DoubleDeductNonTaxPD_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for sFinCode into the lookups and amount, and allows a delete afterwards.
    ''' </summary>
    Private Sub RetrieveFormData()
        pclsTrxARDoubleDeductNonTaxPD.gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource,
                                       cboLocation, cboDepartment, txtAmt)
        iDeleteDirty = 1
    End Sub
    ''' <summary>
    ''' Any amount edit marks the form unsaved and clears earlier validation marks.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmt.TextChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

End Class
