''' <summary>
''' Edits one record at a time, keyed by the code in sFinCode, through a summary grid (dgvSummary)
''' and a details tab holding a code box and a description box, with pclsMARDepartment doing the
''' validation, saving, deleting and loading. Double-clicking a grid row sets sFinCode and iCurRow
''' and loads the record, and the Up and Down buttons step iCurRow through the grid rows. Text edits
''' set mblnDirty to Dirty, and the save, load and discard paths reset it to Clean; closing,
''' navigating and leaving the details tab check it first to offer a save. Each save path runs user
''' securities, field validation and then the save, in that order, and stops at the first failure.
''' iClickTime stops the details-tab leave prompt while a close is being handled.
''' </summary>
Public Class M_AR_Department

#Region "Variable Declaration"
    Private pclsMARDepartment As New clsMARDepartment
    ''' <summary>
    ''' Code of the loaded record; emptied by Add, Save &amp; New, delete and save-then-navigate,
    ''' and passed to the helper's validate, save and delete calls.
    ''' </summary>
    Private sFinCode As String

    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' 1 after a row is loaded by double-click and 0 after returning to the summary tab; passed to
    ''' gf_DeleteInfo when asking to confirm a delete.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Grid row index of the loaded record, set by double-click and moved by one by NavigateUp and
    ''' NavigateDown.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 during close handling so tabpDetails_Leave does not prompt a second time.
    ''' </summary>
    Private iClickTime As Integer '0-Click first time; 1-Click 2nd time

    Private dsData As New DataGridView
    ''' <summary>
    ''' Filter text taken from dgvSummary.lblFilter and reapplied when returning to the summary tab;
    ''' ".........." counts as no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable
#End Region

    Private Sub M_AR_Department_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Raised before the prompt so leaving the details tab while closing does not prompt again.
        iClickTime = 1

        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            ' These answers let the form close without saving.
            Case DialogResult.None, DialogResult.Ignore, DialogResult.No, DialogResult.OK, DialogResult.Retry
                'continue
            Case DialogResult.Cancel
                ' The form stays open, so iClickTime is reset to let the leave prompt work again.
                iClickTime = 0
                e.Cancel = True

            ' The form closes only if the save succeeds; any failed step cancels the close so the
            ' user can correct the data.
            Case DialogResult.Yes
                With pclsMARDepartment
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                            If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Name) = True Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True ' save fail
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True  'validation fail
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True   'validatesecurities fail
                    End If
                End With
        End Select
    End Sub

    Private Sub M_AR_Department_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsMARDepartment
            .gf_SetMaxlengthVer2(Me, "M_AR_Department", Nothing)
            .gf_IntializeForm(dgvSummary)
        End With

        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_AR_Department_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnReturn As Boolean

        ' If the user group may not view the form, the form closes as soon as it is shown.
        blnReturn = clsData.gf_ValidateAllowViewForm("MultiProfile", clsData.UserGroupId, False)
        If blnReturn = False Then Me.Close()
    End Sub

    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' Emptying the code means the next save runs with an empty sFinCode.
        sFinCode = ""
        pclsMARDepartment.gf_ClearFormVer2(Me)

        tabInfomation.SelectTab("tabpDetails")
        txtMainCategoryCode.Focus()
        ' Set last, so any TextChanged raised while the boxes are cleared does not leave the form
        ' marked Dirty.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARDepartment
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(sFinCode) Then

                    ' The record is removed only when the user confirms with Yes; after that, the
                    ' grid is reloaded and the view returns to the summary tab.
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                        .gf_DeleteRecord(sFinCode, Name)
                        .gf_IntializeForm(dgvSummary)
                        .gf_ClearForm(Me)
                        sFinCode = ""
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")

                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARDepartment
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Name) = True Then
                        ' Marked Clean before Me.Close, so FormClosing passes the Clean state to
                        ' gf_CloseForm2.
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARDepartment
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Name) = True Then
                        .gf_ClearFormVer2(Me)
                        ' Reloads the grid so the saved record appears in the summary.
                        .gf_IntializeForm(dgvSummary)
                        sFinCode = ""
                        txtMainCategoryCode.Focus()

                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1

        ' Yes saves and closes through the Save & Close handler. No discards the edits but does
        ' not close here. iClickTime is reset afterwards in every case.
        Select Case clsData.gf_CloseForm(Me, mblnDirty)
            Case DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case DialogResult.No
                mblnDirty = clsData.Modified.Clean
        End Select

        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARDepartment
            ' If the user answers Yes, the record must save before moving. Any other answer moves
            ' without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Name) = True Then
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
        With pclsMARDepartment
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Name) = True Then
                            .gf_IntializeForm(dgvSummary)
                            .gf_ClearFormVer2(Me)
                            sFinCode = ""
                            'Save first, then navigate
                            NavigateUp()
                        End If
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Example: with iCurRow = 3, the code is read from row 2, that record is loaded and iCurRow
    ''' becomes 2. At row 0 nothing happens.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Department_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean

                ' Decremented only after the load succeeds. On an exception, sFinCode is restored
                ' and iCurRow keeps its old value.
                iCurRow -= 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode

        End Try

    End Sub

    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinCode
        Try
            ' Example: with 5 rows, row 4 is the last, so from iCurRow = 4 nothing moves.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Department_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean

                iCurRow += 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode

        End Try

    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMainCategoryCode.TextChanged, txtDescription.TextChanged
        ' Any edit marks the form Dirty and clears the error icons left by the last validation.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' An empty grid has no current row to load.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        'Save the value of lblFilter.Text
        lFilter = dgvSummary.lblFilter.Text

        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_Department_Code").Value

        RetrieveFormData()

        'Display Control Infomation
        tabInfomation.SelectTab("tabpDetails")

        ' The placeholder ".........." is not kept as a filter.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        txtMainCategoryCode.Focus()

        ' Marks that a saved record is loaded, for the delete confirmation.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub RetrieveFormData()
        pclsMARDepartment.gf_RetrieveRecord(sFinCode, txtMainCategoryCode, txtDescription)
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim i As Integer
        ' Index 0 is the summary tab. While the details are Dirty, the user is sent back to the
        ' details tab.
        If tabInfomation.SelectedIndex = 0 Then 'tabSummary
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsMARDepartment.gf_ClearFormVer2(Me)
            pclsMARDepartment.gf_IntializeForm(dgvSummary)

            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean

            iDeleteDirty = 0

            'Retaining Filter function if use Dbl Click when return back to Summary

            If lFilter = "" Or lFilter = ".........." Then
                'Do nothing
                Exit Sub
            Else
                ' Reapplies the kept filter. Columns 1 to Count-2 are tried; for example, with 5
                ' columns i runs 1 to 3. Each String column gets a LIKE '%text%' RowFilter. The
                ' loop stops at the first column with MaxLength above 0 whose filtered view has
                ' rows, and rebinds the grid to that table.
                dtTable = dgvSummary.dgvData.DataSource

                For i = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                        ' Single quotes are doubled so the text stays one literal in the filter
                        ' expression, for example a'b becomes a''b.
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
            ' Switching to the details tab keeps the current filter text unless it is the
            ' placeholder.
            txtMainCategoryCode.Focus()
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                'do nothing
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' While a close is in progress, leaving the tab does nothing.
        If iClickTime = 1 Then 'Click 2nd time
            'do nth
        Else
            ' Yes saves through the Save & New handler. Cancel leaves everything as it is. Any
            ' other answer discards the edits and reloads the grid.
            Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> DialogResult.Cancel Then
                'Without saving + leave to tabpSummary
                pclsMARDepartment.gf_ClearFormVer2(Me)
                pclsMARDepartment.gf_IntializeForm(dgvSummary)

                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

End Class
