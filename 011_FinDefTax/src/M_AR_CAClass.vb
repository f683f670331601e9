''' <summary>
''' Maintains records keyed by a class code, each holding a code, a description and two rate fields,
''' through a summary grid and a details tab, and hands loading, validation, saving and deletion to
''' the pclsMARCAClass helper. Every save path runs the same chain: the user security check, then
''' field validation, then the save, and only a successful save marks the form Clean. sFinCode
''' identifies the loaded record and iCurRow its grid row, which the Up and Down buttons step from.
''' Any text edit sets mblnDirty to Dirty, and that flag drives the unsaved-changes prompts on
''' close, on tab change and on navigation. lFilter carries the grid's filter text so the summary
''' can be refiltered when the user returns to it.
''' </summary>
Public Class M_AR_CAClass
    Private pclsMARCAClass As New clsMARCAClass
    ''' <summary>
    ''' Code of the record shown in the details tab; it is blanked whenever the form is cleared for
    ''' a new entry or after a delete.
    ''' </summary>
    Private sFinCode As String
    ''' <summary>
    ''' Set to Dirty by any edit in the four text boxes, and reset to Clean after each load, save,
    ''' clear or discard, so that a prompt appears only for real user edits.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 when a record is opened from the grid and to 0 when the summary tab is shown, then
    ''' passed to the delete confirmation.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Grid row index of the loaded record; NavigateUp and NavigateDown read the neighbouring row
    ''' from it and move it by one only after that row has loaded.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' While this is 1, tabpDetails_Leave returns at once, so leaving the tab during a close does
    ''' not raise a second save prompt.
    ''' </summary>
    Private iClickTime As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last filter text read from the grid label, ignoring the dotted placeholder; it is reapplied
    ''' when the summary tab is shown again.
    ''' </summary>
    Dim lFilter As String
    Private dtTable As DataTable


    ' End of Enhance for Search
    Private Sub M_AR_CAClass_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Blocks the details-tab Leave handler while the close prompt is open.
        iClickTime = 1
        ' Cancel keeps the form open. Yes saves first, and any failure in the security, validation
        ' or save step cancels the close so the edits are not lost. Any other answer lets the form
        ' close without saving.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
            Case Windows.Forms.DialogResult.Yes
                With pclsMARCAClass
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, txtIARate, txtAARate, sFinCode) = True Then
                            If .gf_SaveRecord(txtCode, txtDescription, txtIARate, txtAARate, sFinCode, Me.Name) Then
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
        End Select
    End Sub

    Private Sub M_AR_CAClass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsMARCAClass
            ' Applies field lengths taken from the named table before the grid is loaded.
            .gf_SetMaxlengthVer2(Me, "M_AR_RateOfCapitalAllowance", Nothing)
            .gf_IntializeForm(dgvSummary)
        End With

        ' Cleared last, so any TextChanged raised while the form is set up does not count as an
        ' edit.
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub M_AR_CAClass_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnAllowViewForm As Boolean

        ' The form closes itself straight after it is first shown if the user's group may not view
        ' it.
        blnAllowViewForm = clsData.gf_ValidateAllowViewForm("MultiSetupClassCA", clsData.UserGroupId, False)
        If blnAllowViewForm = False Then
            Me.Close()
        End If
    End Sub

    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' Forgets the loaded record so that the details tab starts empty for a new entry.
        sFinCode = ""
        With pclsMARCAClass
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary)
        End With

        tabInfomation.SelectTab("tabpDetails")
        txtCode.Focus()
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARCAClass
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(sFinCode) Then
                    ' The record is deleted only after the security and code checks pass and the
                    ' user answers Yes. The grid is then reloaded and the form is cleared, so no
                    ' stale code remains.
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                        .gf_DeleteRecord(sFinCode, Me.Name)
                        .gf_IntializeForm(dgvSummary)
                        .gf_ClearFormVer2(Me)
                        sFinCode = ""
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARCAClass
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, txtIARate, txtAARate, sFinCode) = True Then
                    ' Close runs only after a successful save. By then the form is Clean, so the
                    ' FormClosing prompt has no unsaved changes to report.
                    If .gf_SaveRecord(txtCode, txtDescription, txtIARate, txtAARate, sFinCode, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARCAClass
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, txtIARate, txtAARate, sFinCode) = True Then
                    If .gf_SaveRecord(txtCode, txtDescription, txtIARate, txtAARate, sFinCode, Me.Name) Then
                        ' After the save, the form is cleared and the grid reloaded so the next
                        ' entry starts blank; sFinCode is blanked as well.
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary)
                        sFinCode = ""
                        txtDescription.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1     ' Enhance for Search button
        ' Yes routes through Save & Close, which can leave the form open if validation fails. Any
        ' answer other than Cancel discards the edits by marking the form Clean. iClickTime is 1
        ' only for the length of the prompt.
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0     ' Enhance for Search button
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARCAClass
            ' A Yes to the unsaved-changes prompt saves before moving, and a failed step stops the
            ' move altogether. Any other answer moves without saving and drops the edits. The save
            ' path reloads the grid but keeps iCurRow, so the move still counts from the old row
            ' index.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, txtIARate, txtAARate, sFinCode) = True Then
                        If .gf_SaveRecord(txtCode, txtDescription, txtIARate, txtAARate, sFinCode, Me.Name) Then
                            .gf_IntializeForm(dgvSummary)
                            .gf_ClearFormVer2(Me)
                            sFinCode = ""
                            NavigateDown()
                        End If
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARCAClass
            ' Mirrors the Down button, with the same save-or-discard choice before the move.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, txtIARate, txtAARate, sFinCode) = True Then
                        If .gf_SaveRecord(txtCode, txtDescription, txtIARate, txtAARate, sFinCode, Me.Name) Then
                            .gf_IntializeForm(dgvSummary)
                            .gf_ClearFormVer2(Me)
                            sFinCode = ""
                            NavigateUp()
                        End If
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub

    Private Sub NavigateUp()
        Try
            ' Does nothing on the first row. For example, with iCurRow 0 there is no row -1 to
            ' read.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_Class_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' The index is updated last, so if the load throws, iCurRow still points at the
                ' row that was showing.
                iCurRow = iCurRow - 1
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()
        Try
            ' Stops on the last row. For example, with 3 rows and iCurRow 2, the check 2 < 2 fails
            ' and nothing loads.
            If iCurRow < (dgvSummary.dgvData.Rows.Count - 1) Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_Class_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged, txtDescription.TextChanged, txtIARate.TextChanged, txtAARate.TextChanged
        ' Any change to the four fields marks the form Dirty and clears the validation error marks
        ' shown so far.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' An empty grid has no current row to read.
        If dgvSummary.dgvData.RowCount <= 0 Then  'fix bug 11237
            Exit Sub
        End If
        'Enhance for Search button
        If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        ' The clicked row becomes the base for later Up and Down navigation.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_Class_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        'If Enhance for Search button
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
        'End of If Enhance for Search button
        txtDescription.Focus()
        ' Marked Clean after the load, so the retrieved values do not count as edits.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean


    End Sub

    Private Sub RetrieveFormData()
        With pclsMARCAClass
            .gf_RetrieveRecord(sFinCode, txtCode, txtDescription, txtIARate, txtAARate)
        End With
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim iCol As Integer

        ' Index 0 is treated as the summary tab. With unsaved edits, the user is sent back to the
        ' details tab instead of losing them.
        If Me.tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                Me.tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsMARCAClass
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary)
                mdiMain.ErrorProvider.Clear()
                mblnDirty = clsData.Modified.Clean
                iDeleteDirty = 0
                ' With no saved filter, or only the placeholder, the freshly loaded grid is left
                ' unfiltered.
                If lFilter = "" Or lFilter = ".........." Then
                    Exit Sub
                End If
                dtTable = dgvSummary.dgvData.DataSource
                ' Only columns 1 to Count-2 are tried, so the first and last columns are skipped.
                ' For example, 5 columns try indexes 1, 2 and 3.
                For iCol = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(iCol).DataType.Equals(GetType(System.String)) Then
                        ' Each string column replaces the previous RowFilter rather than adding to
                        ' it. Single quotes are doubled for the filter expression, so a'b becomes
                        ' a''b.
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCol).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If
                    ' The loop keeps the first filter that is tried on a column with a set
                    ' MaxLength and leaves at least one row. If none fits, the last filter tried
                    ' stays on the view.
                    If dtTable.Columns(iCol).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If

                Next iCol
            End With
        Else
            ' Switching to the details tab marks the form Clean and saves the grid's current
            ' filter, unless the label shows the placeholder.
            txtCode.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text

        End If
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skipped while a close prompt is in progress, so the user is not asked twice.
        If iClickTime = 1 Then    'Enhance for Search button
            Exit Sub
        End If
        ' Unsaved edits are saved through Save & New, which also clears the form. Cancel keeps
        ' the edits. Otherwise the form is cleared and the grid reloaded.
        Dim lCloseForm As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
        If lCloseForm = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNNew_Click()
        ElseIf lCloseForm <> Windows.Forms.DialogResult.Cancel Then
            With pclsMARCAClass
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary)
            End With
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
End Class
