''' <summary>
''' A Windows Forms screen for maintaining coded records, with a summary grid tab and a details tab
''' holding a code, a description and a checkbox. Security checks, validation, loading, saving,
''' deleting and grid filling all go through the pclsMARBizSource helper, and the form keeps only
''' the editing state. sFinCode holds the key of the record in the details tab, mblnDirty tracks
''' unsaved edits, iCurRow is the grid position used by Up and Down, and lFilter is the summary
''' filter text to reapply. Every save path runs the security check, then validation, then the save,
''' and stops at the first failure.
''' </summary>
Public Class M_AR_BizSource

    Private pclsMARBizSource As New clsMARBizSource
    ''' <summary>
    ''' Key of the record shown in the details tab. It is passed to validate, save and delete, and
    ''' is cleared to an empty string whenever the form is reset for a new entry.
    ''' </summary>
    Private sFinCode As String
    ''' <summary>
    ''' Set to Dirty by any edit in DataTextChanged and back to Clean after each load, save or
    ''' clear. It decides whether close, navigation and tab changes prompt the user.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 when a row is opened from the grid and to 0 when returning to the summary tab. It
    ''' is passed to the delete confirmation.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Index in dgvSummary of the record on display. It is set on double-click and moved one step
    ''' by NavigateUp and NavigateDown.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so that tabpDetails_Leave skips its own save prompt.
    ''' Without it the user would be asked twice.
    ''' </summary>
    Private iClickTime As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last real filter text from the grid's filter label. ".........." is treated as no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

#Region "Form"

    Private Sub M_AR_BizSource_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Raised before prompting and lowered again on each branch that cancels the close, so
        ' leaving the details tab during closing does not prompt a second time.
        iClickTime = 1
        ' Yes runs the same chain as Save and Close, and any failure cancels the close so the
        ' edits stay on screen. Cancel keeps the form open. Any other answer lets it close
        ' unsaved.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                With pclsMARBizSource
                    If .gf_ValidateUserSecurities(True) = True Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) = True Then
                            If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus, Me.Name) = True Then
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
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub M_AR_BizSource_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsMARBizSource
            .gf_SetMaxlengthVer2(Me, "M_AR_BizSource", Nothing)
            .gf_IntializeForm(dgvSummary)
        End With
        ' Reset after setup so the form opens without pending changes.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_AR_BizSource_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The view permission is checked once the form is visible. Closing here goes through
        ' FormClosing like any other close.
        If clsData.gf_ValidateAllowViewForm("MultiProfile", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "DGV Summary"

    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' Clears the key so the details no longer refer to the previously opened row. The flag is
        ' reset afterwards because clearing the fields can raise DataTextChanged.
        sFinCode = ""
        pclsMARBizSource.gf_ClearFormVer2(Me)
        tabInfomation.SelectTab("tabpDetails")
        txtMainCategoryCode.Focus()
        mblnDirty = clsData.Modified.Clean
    End Sub

#End Region

#Region "Toolbar"

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARBizSource
            If .gf_ValidateUserSecurities(False) = True Then
                ' Delete uses the key-only validation overload. Only after confirmation is the
                ' grid reloaded and the form reset to the summary tab.
                If .gf_Validate(sFinCode) = True Then
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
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
        With pclsMARBizSource
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) = True Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARBizSource
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) = True Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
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
        ' Yes delegates to Save and Close, which closes the form only when the save succeeds. No
        ' discards the edits by marking the form clean.
        Select Case clsData.gf_CloseForm(Me, mblnDirty)
            Case MsgBoxResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case MsgBoxResult.No
                mblnDirty = clsData.Modified.Clean
        End Select
        iClickTime = 0  '>>>Flag click
    End Sub


    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARBizSource
            ' On Yes, the code moves on only after a successful save. The grid is reloaded first,
            ' so the neighbouring row is read from refreshed data. Any other answer moves without
            ' saving.
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) = True Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus, Me.Name) = True Then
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
        With pclsMARBizSource
            ' Mirror of the Down handler, stepping to the previous row instead.
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) = True Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus, Me.Name) = True Then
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

#End Region

#Region "Procedure"

    Private Sub NavigateUp()
        Try
            ' At row 0 nothing happens. For example, iCurRow 3 loads row 2's key and becomes 2.
            ' The index changes only after the retrieval succeeds, and Clean is set after filling
            ' because filling raises DataTextChanged.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_BizSource_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow -= 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Sub

    Private Sub NavigateDown()
        Try
            ' With 5 rows the limit is 4, so at iCurRow 4 nothing happens.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_BizSource_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Sub

#End Region

#Region "Control"

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPioneerStatus.CheckedChanged, txtMainCategoryCode.TextChanged, txtDescription.TextChanged
        ' Any edit marks the record unsaved and removes earlier validation markers.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

#End Region

#Region "Control"

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Add
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        ' The opened row becomes the starting point for Up and Down.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        'end add
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_BizSource_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        'add
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        'end add
        txtMainCategoryCode.Focus()
        ' Cleanliness is restored after retrieval, because loading the fields marked the form
        ' dirty.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub RetrieveFormData()
        With pclsMARBizSource
            .gf_RetrieveRecord(sFinCode, txtMainCategoryCode, txtDescription, chkPioneerStatus)
        End With
    End Sub

#End Region

#Region "Tab"

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        '   >>Dong bo du lieu k bi mat dong khi chuyen lai tabSummary
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsMARBizSource.gf_ClearFormVer2(Me)
            '       >>Dong bo du lieu
            pclsMARBizSource.gf_IntializeForm(dgvSummary)
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            '   <<Dong bo du lieu
            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            dtTable = dgvSummary.dgvData.DataSource
            ' Only columns 1 to Count-2 are tried, so the first and last are skipped. Each string
            ' column gets a contains-style filter with quotes doubled, replacing the previous one;
            ' for example, ab on Description gives Description Like '%ab%'. The loop stops at the
            ' first column with MaxLength above 0 whose filter has matches, and rebinds the table.
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next i
        Else
            '       >>Set focus vao dau cho vao so sanh
            Me.txtMainCategoryCode.Focus()
            ' Entering the details tab starts clean, and the current filter label is remembered
            ' unless it shows the placeholder.
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' During a close the prompt is skipped. Otherwise Yes saves through Save and New, which
        ' clears and reloads. Any answer other than Yes or Cancel discards the edits and resyncs
        ' the grid. Cancel leaves everything as it is.
        If iClickTime = 1 Then
        Else
            Dim lCloseForm As MsgBoxResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = MsgBoxResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> MsgBoxResult.Cancel Then
                pclsMARBizSource.gf_ClearFormVer2(Me)
                '       >>Dong bo du lieu
                pclsMARBizSource.gf_IntializeForm(dgvSummary)
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

#End Region

End Class
