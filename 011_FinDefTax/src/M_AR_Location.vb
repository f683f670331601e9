' Maintains location records in a two-tab form, where a summary grid lists the records and a
' details tab edits a code and a description. Double-clicking a grid row, or stepping with the Up
' and Down buttons, sets sFinCode and iCurRow and then loads that record; an empty sFinCode means
' the next save creates a new record. Any edit raises TextChanged, which sets mblnDirty, and
' closing, navigating and switching tabs check that flag to prompt before edits are lost. Saving
' runs a security check, then field validation, then the save on pclsMARLocation, each only if the
' previous step passed. While a close is in progress, iClickTime is 1, which stops the details-tab
' Leave handler from prompting.
#Region "IMPORT NAMESPACE"
Imports DrateTix

#End Region

Public Class M_AR_Location
#Region "Global Declaration"
    Private pclsMARLocation As New clsMARLocation
    ''' <summary>
    ''' Key of the record shown in the details tab. An empty string means a new, unsaved record.
    ''' </summary>
    Private sFinCode As String
    Private mblnDirty As clsData.Modified

    ''' <summary>
    ''' Set to 1 once an existing record is opened from the grid and back to 0 on returning to the
    ''' summary. It is passed to gf_DeleteInfo.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Index of the loaded record in dgvSummary.dgvData, used by the Up and Down navigation.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is being handled, so that tabpDetails_Leave skips its unsaved-changes
    ''' prompt.
    ''' </summary>
    Private iClickTime As Integer

    Private dsData As New DataGridView

    ''' <summary>
    ''' Filter text taken from the grid's filter label, reapplied when the user returns to the
    ''' summary tab.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable
#End Region
#Region "Form Events"
    Private Sub M_AR_Location_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' On Yes the record is saved first. If the security check, validation or save fails, the
        ' close is cancelled and iClickTime goes back to 0 so the tab-leave prompt works again. On
        ' any other answer than Yes or Cancel, the form closes without saving.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case System.Windows.Forms.DialogResult.Yes
                With pclsMARLocation
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                            If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, CType((Me), System.Windows.Forms.Form).Name) Then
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
            Case System.Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub
    Private Sub M_AR_Location_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsMARLocation
            .gf_SetMaxlengthVer2(CType((Me), System.Windows.Forms.Form), "M_AR_Location", Nothing)
            .gf_IntializeForm(dgvSummary)
        End With
        ' Reset after setup, so that any TextChanged raised while the form is prepared does not
        ' leave it marked dirty.
        mblnDirty = clsData.Modified.Clean

    End Sub
    Private Sub M_AR_Location_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' If the user group may not view this form, the form closes at once. mblnDirty is still
        ' Clean here, so FormClosing has no pending edits.
        If clsData.gf_ValidateAllowViewForm("MultiProfile", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "Datagridview Events"
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' Clearing the key makes the next save insert a new record. The flag is reset last, in
        ' case clearing the text boxes raised TextChanged and marked the form dirty.
        sFinCode = ""
        pclsMARLocation.gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
        tabInfomation.SelectTab("tabpDetails")
        txtMainCategoryCode.Focus()
        mblnDirty = clsData.Modified.Clean
    End Sub
#End Region
#Region "Toolbar events"
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARLocation
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(sFinCode) Then
                    ' After the user confirms, the record is deleted and the grid is reloaded so
                    ' the row disappears. The form is then cleared and reset, and the view returns
                    ' to the summary tab.
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                        .gf_DeleteRecord(sFinCode, CType((Me), System.Windows.Forms.Form).Name)
                        .gf_IntializeForm(dgvSummary)
                        .gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
                        sFinCode = ""
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARLocation
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, CType((Me), System.Windows.Forms.Form).Name) Then
                        ' Marked clean before Close, so that FormClosing sees no pending edits and
                        ' does not prompt again.
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARLocation
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, CType((Me), System.Windows.Forms.Form).Name) Then
                        ' The grid is reloaded so the saved row appears, and the key is emptied so
                        ' the next save creates a new record.
                        .gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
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

        ' While the prompt and any save run, iClickTime stays at 1, so leaving the details tab
        ' during the close does not prompt a second time.
        Select Case clsData.gf_CloseForm(CType((Me), System.Windows.Forms.Form), mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case Windows.Forms.DialogResult.No
                mblnDirty = clsData.Modified.Clean
        End Select

        ' Pending changes are discarded only on No, and the tab-leave prompt is re-enabled.
        iClickTime = 0
    End Sub
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARLocation
            ' Yes means the pending edits should be saved before moving on; any other answer moves
            ' without saving. Here the result of gf_SaveRecord is not checked, and the grid is
            ' reloaded before iCurRow is tested.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, CType((Me), System.Windows.Forms.Form).Name)
                        .gf_IntializeForm(dgvSummary)
                        ' With 5 rows and iCurRow 3, the test 3 < 4 holds and the form moves to
                        ' row 4. At iCurRow 4 it does not hold, so the saved record stays shown
                        ' and is marked clean.
                        If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                            .gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
                            sFinCode = ""
                            NavigateDown()
                        Else
                            mblnDirty = clsData.Modified.Clean
                        End If
                    End If
                End If
            Else
                NavigateDown()
            End If

        End With
    End Sub
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARLocation
            ' Same save-then-move flow as Down, but the form is cleared before NavigateUp without
            ' a first-row check. NavigateUp itself does nothing at row 0.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, CType((Me), System.Windows.Forms.Form).Name)
                        .gf_IntializeForm(dgvSummary)
                        .gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
                        sFinCode = ""
                        NavigateUp()
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub
#End Region
#Region "Navigate Buttons"
    ''' <summary>
    ''' Loads the record one row above iCurRow, reading its key from the Fin_AR_Location_Code cell;
    ''' for example, iCurRow 2 reads row 1. iCurRow changes only after the load succeeds. On an
    ''' error the previous key is restored and the error is reported.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Location_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of NavigateUp: it reads row iCurRow + 1 only while a row below exists, and on an
    ''' error it restores the previous key.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Location_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region
#Region "Misc Procedures and Functions"
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged, txtMainCategoryCode.TextChanged
        ' Any edit of either field marks the form dirty and clears the error markers left by the
        ' last validation.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        With dgvSummary
            ' An empty grid has no current row, so the handler stops here.
            If .dgvData.RowCount <= 0 Then
                Exit Sub
            End If
            lFilter = .lblFilter.Text
            iCurRow = .dgvData.CurrentRow.Index
            sFinCode = .dgvData.CurrentRow.Cells("Fin_AR_Location_Code").Value
            RetrieveFormData()
            tabInfomation.SelectTab("tabpDetails")
            ' The placeholder ".........." shown in the filter label means no filter is set, so it
            ' is not stored.
            If .lblFilter.Text <> "" Then
                If .lblFilter.Text <> ".........." Then
                    lFilter = .lblFilter.Text
                End If
            End If
            txtMainCategoryCode.Focus()
            iDeleteDirty = 1
            mblnDirty = clsData.Modified.Clean
        End With
    End Sub
    Private Sub RetrieveFormData()
        ' Fills the two text boxes with the record named by sFinCode, so callers set sFinCode
        ' first.
        pclsMARLocation.gf_RetrieveRecord(sFinCode, txtMainCategoryCode, txtDescription)
    End Sub
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        With pclsMARLocation
            ' Index 0 is the summary tab. With unsaved edits, the details tab is reselected and
            ' nothing is cleared.
            If tabInfomation.SelectedIndex = 0 Then
                If mblnDirty = clsData.Modified.Dirty Then
                    tabInfomation.SelectTab("tabpDetails")
                    Exit Sub
                End If
                .gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
                .gf_IntializeForm(dgvSummary)
                mdiMain.ErrorProvider.Clear()
                mblnDirty = clsData.Modified.Clean
                iDeleteDirty = 0
                If lFilter = "" Or lFilter = ".........." Then
                    Exit Sub
                End If

                dtTable = dgvSummary.dgvData.DataSource
                ' Columns 1 to Count-2 are tried, skipping the first and last; with 5 columns, i
                ' runs from 1 to 3. Each string column replaces the RowFilter with a Like '%text%'
                ' match, with quotes doubled for the filter syntax, so O'Neil becomes O''Neil. The
                ' loop stops at the first column with a MaxLength whose filter leaves rows.
                For i As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(i).DataType.Equals(GetType(System.String)) Then
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like " & "'%" & lFilter.Replace("'", "''") & "%'"
                    End If
                    If dtTable.Columns(i).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If
                Next

            Else
                ' Switching to the details tab marks the form clean and keeps the grid's current
                ' filter, unless the label shows the placeholder.
                txtMainCategoryCode.Focus()
                mblnDirty = clsData.Modified.Clean
                If dgvSummary.lblFilter.Text = ".........." Then
                    Exit Sub
                End If
                lFilter = dgvSummary.lblFilter.Text
            End If
        End With
    End Sub
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skipped while a close is running, because the close handlers prompt themselves.
        If iClickTime = 1 Then Exit Sub
        ' Yes saves through Save & New; Cancel keeps the edits; otherwise the edits are
        ' discarded and the grid is reloaded.
        Dim lCloseForm As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
        If lCloseForm = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNNew_Click()
        ElseIf lCloseForm <> Windows.Forms.DialogResult.Cancel Then
            pclsMARLocation.gf_ClearFormVer2(CType((Me), System.Windows.Forms.Form))
            pclsMARLocation.gf_IntializeForm(dgvSummary)

            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
#End Region
End Class
