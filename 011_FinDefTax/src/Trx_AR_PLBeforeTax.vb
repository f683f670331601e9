''' <summary>
''' Keeps one amount, typed into txtPL, for each combination of the cboPeriod, cboBizSource,
''' cboLocation and cboDepartment selections, with a summary grid on one tab and a detail editor on
''' another. Loading the grid, lookups, validation, saving and deleting all go through
''' pclsTrxARPLBeforeTax. The form keeps shared state in sFinCode (key of the record on screen),
''' mblnDirty (unsaved flag), iCurRow (grid row used by Up/Down), iDeleteDirty and lFilter. Changing
''' any lookup reloads the matching record through gs_RefreshForm. Every save path checks
''' permission, then validation, then calls gf_SaveRecord, and stops at the first failure.
''' </summary>
Public Class Trx_AR_PLBeforeTax
    Inherits bsForm

    Dim pclsTrxARPLBeforeTax As New clsTrxARPLBeforeTax

    ''' <summary>
    ''' Unsaved-change flag read by every close, tab and navigation prompt; handlers that change
    ''' control text set it back to Clean afterwards, because those text changes mark it Dirty.
    ''' </summary>
    Dim mblnDirty As clsData.Modified

    ''' <summary>
    ''' Key of the record shown in the detail tab; empty when the four selections match no stored
    ''' record.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Index of the summary grid row last loaded, the starting point for NavigateUp and
    ''' NavigateDown.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so tabpDetails_Leave does not ask its own save
    ''' question on top of the close prompt.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 only when a stored record has been loaded into the detail tab; passed to gf_DeleteInfo
    ''' before any delete.
    ''' </summary>
    Dim iDeleteDirty As Integer
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid's label, reapplied to the grid when the summary
    ''' tab is reopened.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

#Region "Main"

    Private Sub Trx_AR_PLBeforeTax_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1

        ' Yes saves and closes only if permission, validation and save all pass; Cancel or any
        ' failure cancels the close and clears iClickTime; any other answer lets the form close
        ' unsaved.
        Dim DResult As DialogResult = clsData.gf_CloseForm2(Me, mblnDirty)

        Select Case DResult
            Case DialogResult.Yes
                'Control Error Provider before save
                With pclsTrxARPLBeforeTax
                    If .gf_ValidateUserSecurities(True) Then
                        If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, _
                                    cboBizSource, cboLocation, cboDepartment) Then
                            iClickTime = 0
                            e.Cancel = True
                        Else
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
                                cboDepartment, txtPL, Me.Name) Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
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

    Private Sub Trx_AR_PLBeforeTax_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsTrxARPLBeforeTax
            ' Applies field length limits for this form's controls before the initial grid and
            ' lookup load.
            Call .gf_SetMaxlengthVer2(Me, "Trx_AR_PLBeforeTax", Nothing)
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                         cboLocation, cboDepartment)
        End With

        'Set default forcus
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            ' In YEAR mode the Save & New button is hidden.
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If


        ' Clearing the lookups and txtPL fires their TextChanged handlers, which mark the form
        ' Dirty, so the Clean assignment has to come after this call.
        Call gs_ClearForm()

        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_PLBeforeTax_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Validate Security Roles
        Dim blnReturn As Boolean = clsData.gf_ValidateAllowViewForm("MultiIncomeExp", clsData.UserGroupId, False)
        ' The view check runs in Shown rather than Load, so the close happens on a form that has
        ' finished loading.
        If blnReturn = False Then
            'Set the appropriate actions based on the access policy
            Me.Close()
        End If
    End Sub

#End Region

#Region "LookupTable Events"
    ''' <summary>
    ''' Each lookup dropdown hides its code and RowNo columns once bound, so only the descriptive
    ''' columns are shown.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' Hide Code
            .Columns("Fin_AR_BizSource_Code").Visible = False
            ' Hide Record Number
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With cboLocation.frmLookUpDGV.dgvLookUp
            ' Hide Code
            .Columns("Fin_AR_Location_Code").Visible = False
            ' Hide Record Number
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With cboDepartment.frmLookUpDGV.dgvLookUp
            ' Hide Code
            .Columns("Fin_AR_Department_Code").Visible = False
            ' Hide Record Number
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' The period dropdown keeps its FiscalMonth column and only relabels and widens it.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            ' Assign Description
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboLookUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, _
        cboDepartment.TextChanged, cboLocation.TextChanged, cboPeriod.TextChanged
        ' Any of the four lookups changing, including when the code clears them, reloads the
        ' detail for the new combination.
        Call gs_RefreshForm()
    End Sub

#End Region

#Region "Refresh Functions"

    Private Sub gs_RefreshForm()
        mdiMain.ErrorProvider.Clear()
        Dim blnFlag As Boolean
        ' All four lookups must be non-blank. With And instead of AndAlso every test is evaluated,
        ' which has no side effects here.
        blnFlag = cboBizSource.Text.Trim <> "" _
      And cboLocation.Text.Trim <> "" _
      And cboDepartment.Text.Trim <> "" _
      And cboPeriod.Text.Trim <> ""

        ' Reset first, so delete stays off unless the retrieve below actually loads a stored
        ' record.
        iDeleteDirty = 0
        If blnFlag = True Then
            gs_ClearFormDetail()
            pnlData.Visible = True

            Dim strPeriod As String = cboPeriod.Text
            With pclsTrxARPLBeforeTax
                ' The overload taking the period as a string looks up the key for the four
                ' selections into sFinCode. If the key comes back empty, txtPL keeps the "0" set
                ' by gs_ClearFormDetail.
                .gf_RetrieveRecord(sFinCode, strPeriod, cboBizSource, cboLocation, cboDepartment)
                blnFlag = sFinCode <> ""
                If blnFlag = True Then
                    ' The overload taking the controls loads the stored amount into txtPL. Only a
                    ' successful load marks the record as deletable.
                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, cboDepartment, _
                                          txtPL) Then
                        iDeleteDirty = 1
                    End If
                End If
            End With
        Else
            gs_ClearFormDetail()
        End If
        ' Set on every path, so any lookup change counts as an unsaved edit until a caller resets
        ' the flag to Clean.
        mblnDirty = clsData.Modified.Dirty

    End Sub

    ''' <summary>
    ''' Resets the key and three of the lookups. cboPeriod is left as it is. Each cleared lookup
    ''' fires cboLookUp_TextChanged, and so gs_RefreshForm.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""
        cboLocation.Text = ""
        cboDepartment.Text = ""
        Call gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Hides the amount panel and resets the amount to "0". This also fires DataTextChanged, which
    ''' marks the form Dirty.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtPL.Text = "0"
    End Sub

#End Region

#Region "DGV Events"
    ''' <summary>
    ''' Starts a blank entry: clears and re-initialises the form, marks it Clean after the clearing
    ''' events and switches to the detail tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        With pclsTrxARPLBeforeTax
            .gf_ClearFormVer2(Me)
            Call gs_ClearForm()
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                    cboLocation, cboDepartment)

            'Set default forcus
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()

            Else
                cboPeriod.Focus()

            End If
            mblnDirty = clsData.Modified.Clean
            Call tabInfomation.SelectTab("tabpDetails")

        End With
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Exit if no data available to be retreive again
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        'Retrieve data
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_PLBeforeTax_Code").Value
        ' Stored so that Up/Down move relative to the row that was opened.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        Call RetrieveFormData()

        Call tabInfomation.SelectTab("tabpDetails")

        'Set default forcus
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' Saves the grid's current filter unless the label is blank or shows the ".........."
        ' placeholder.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        ' Filling the lookups during the retrieve runs gs_RefreshForm, which resets iDeleteDirty
        ' and marks the form Dirty. Both values are set again here after the load.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skipped while a close is running, since the close already asks whether to save.
        If iClickTime = 1 Then Exit Sub
        ' Asks only when focus is on the tab strip itself, that is, when the user clicks a tab to
        ' leave the details.
        If tabInfomation.Focused Then
            Dim DResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If DResult = DialogResult.Yes Then
                ' Yes saves through Save & New; Cancel keeps the entry; any other answer drops the
                ' entry and resets the detail tab.
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf DResult <> DialogResult.Cancel Then
                With pclsTrxARPLBeforeTax
                    .gf_ClearFormVer2(Me)
                    Call gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                cboLocation, cboDepartment)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' On the first tab, pending edits force the selection back to tabpDetails. Otherwise the
        ' detail tab is cleared and the saved filter is reapplied.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsTrxARPLBeforeTax
                .gf_ClearFormVer2(Me)
                Call gs_ClearForm()
                Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                cboLocation, cboDepartment)
                mdiMain.ErrorProvider.Clear()
            End With

            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' With no saved filter, or only the placeholder, the grid is left unfiltered.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else
                ' Tries columns 1 to Count-2 in turn, skipping the first and last. Each string
                ' column replaces the RowFilter with "column Like '%text%'", with quotes doubled
                ' for escaping. The loop stops at the first column with MaxLength > 0 whose filter
                ' leaves rows. Example: with lFilter "AB", if the second column has no match but
                ' the third does, the third column's filter stays. If no column matches, the last
                ' string column's filter stays on the view.
                dtTable = dgvSummary.dgvData.DataSource
                Dim i As Integer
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
            End If
        Else
            'Set default forcus
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If


    End Sub
#End Region

#Region "Toolbar Events"
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARPLBeforeTax
            'Perform Validate permission
            If .gf_ValidateUserSecurities(True) Then
                'Perform Validation
                If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, _
                                    cboBizSource, cboLocation, cboDepartment) Then
                Else
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
                                    cboDepartment, txtPL, Me.Name) Then
                        ' Marked Clean before Me.Close, so FormClosing receives a clean flag.
                        mblnDirty = clsData.Modified.Clean
                        'Exit Form
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARPLBeforeTax
            'Perform Validate permission
            If .gf_ValidateUserSecurities(True) Then
                'Perform Validation
                If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, _
                                    cboBizSource, cboLocation, cboDepartment) Then
                Else
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
                                    cboDepartment, txtPL, Me.Name) Then
                        'Clear 
                        .gf_ClearFormVer2(Me)
                        ' After a save, the form is cleared and re-initialised, which also
                        ' refreshes the summary grid, then marked Clean for the next entry.
                        Call gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                cboLocation, cboDepartment)
                        mblnDirty = clsData.Modified.Clean
                        'Set default forcus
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

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARPLBeforeTax
            'Perform Validate permission
            If .gf_ValidateUserSecurities(False) Then
                ' The confirmation receives iDeleteDirty, which is 1 only when a stored record is
                ' on screen.
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then

                    If .gf_DeleteRecord(sFinCode, Me.Name) Then
                        ' Clear form
                        .gf_ClearFormVer2(Me)

                        Call gs_ClearForm()

                        ' Retrieve Summary of the table
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                cboLocation, cboDepartment)

                        mblnDirty = clsData.Modified.Clean

                        ' After a delete the user is taken back to the refreshed summary tab.
                        Call tabInfomation.SelectTab("tabpSummary")

                        'Set default forcus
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
        ' Suppresses the tabpDetails_Leave prompt while this close prompt is handled.
        iClickTime = 1

        Dim DResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If DResult = DialogResult.Yes Then
            Call tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf DResult = DialogResult.No Then
            ' No discards the edits by marking the form Clean before the form closes.
            mblnDirty = clsData.Modified.Clean
        End If

        ' Reset for the case where the form is still open, such as Cancel or a failed save.
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARPLBeforeTax
            ' Yes saves the current entry first and moves only if the save succeeds. Any other
            ' answer moves without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                'Perform Validate permission
                If .gf_ValidateUserSecurities(True) Then
                    'Perform Validation
                    If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, _
                                        cboBizSource, cboLocation, cboDepartment) Then
                    Else
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
                                        cboDepartment, txtPL, Me.Name) Then
                            ' Clear form
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()

                            ' Retrieve Summary of the table
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                    cboLocation, cboDepartment)

                            ' The grid was just reloaded by gf_IntializeForm, so the move uses
                            ' iCurRow as an index into the refreshed rows.
                            Call NavigateDown()

                            'Set default forcus
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()

                            Else
                                cboPeriod.Focus()

                            End If
                        End If
                    End If
                End If
            Else
                Call NavigateDown()
                'Set default forcus
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()

                Else
                    cboPeriod.Focus()

                End If
            End If
        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARPLBeforeTax
            ' Mirrors the Down handler, moving one row up instead.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                'Perform Validate permission
                If .gf_ValidateUserSecurities(True) Then
                    'Perform Validation
                    If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, _
                                        cboBizSource, cboLocation, cboDepartment) Then
                    Else
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
                                        cboDepartment, txtPL, Me.Name) Then
                            ' Clear form
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()

                            ' Retrieve Summary of the table
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource, _
                                                    cboLocation, cboDepartment)

                            Call NavigateUp()

                            'Set default forcus
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()

                            Else
                                cboPeriod.Focus()

                            End If
                        End If
                    End If
                End If
            Else
                Call NavigateUp()
                'Set default forcus
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()

                Else
                    cboPeriod.Focus()

                End If
            End If
        End With
    End Sub

    Private Sub NavigateUp()
        Try
            ' Row 0 has nothing above it, so Up does nothing there.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_PLBeforeTax_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' Moved only after the retrieve returns, so an exception leaves iCurRow
                ' on the old row.
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Any failure during the move goes to the shared error handler, and the form stays on
            ' the current row.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub NavigateDown()
        Try
            ' Example: with 5 rows and iCurRow 4, the test 4 < 4 fails and nothing moves.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_PLBeforeTax_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' Moved only after the retrieve returns, so an exception leaves iCurRow
                ' on the old row.
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub RetrieveFormData()
        ' Loads the record for sFinCode into the lookups and txtPL and marks it deletable. Callers
        ' set mblnDirty to Clean afterwards because the load fires the change handlers.
        pclsTrxARPLBeforeTax.gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, cboLocation, _
        cboDepartment, txtPL)
        iDeleteDirty = 1
    End Sub


#End Region

#Region "Data Modified Event"

    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPL.TextChanged
        ' Any change to the amount, including the code's own resets to "0", marks the form Dirty
        ' and clears shown validation errors.
        mblnDirty = clsData.Modified.Dirty

        mdiMain.ErrorProvider.Clear()

    End Sub

#End Region

End Class
