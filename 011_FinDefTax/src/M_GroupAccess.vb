' Edits the access rights of one user group. A combo picks the group, and a runtime tree of main
' and sub menus, read from Sys_UserPrivilege_Main and Sys_UserPrivilege_Sub, picks which menu's
' forms appear in dgSubMenu with Save, Process, Delete and View check cells. Rights edits are
' mirrored into pclsGroupAccess.dtblGroupAccess, and gf_SaveRecord is called on save. Three master
' forms push rights onto their dependents, and a dependent cannot drop a right its master still
' holds. Shared flags steer the handlers: mblnInitialize silences group changes while the combo
' refills, blnIsFormLoad silences cascades during bulk or programmatic changes, iClickTime
' silences the tab-leave prompt while closing, and mblnDirty with iDeleteDirty decide when to ask
' about saving. Most reset paths run the same order: refill the group's table, clear the rights
' grid and dependency panel, untick the select-all boxes quietly, reset the flags and rebuild the
' tree.
Imports DrateTix

Public Class M_GroupAccess
    Inherits FinDefTax.bsForm

    ''' <summary>
    ''' Helper that fills the summary grid and group combo, retrieves and saves rights, and owns
    ''' dtblGroupAccess, the in-memory rights table that rights edits here are copied into and that
    ''' the dependency checks query.
    ''' </summary>
    Private pclsGroupAccess As New clsGroupAccess
    ''' <summary>
    ''' Group id taken from a double-clicked summary row; set to an empty string whenever the form
    ''' is reset for a new entry.
    ''' </summary>
    Private sGroupID As String
    ''' <summary>
    ''' Clean or Dirty; set Dirty by any change in a rights column and read by the close, tab and
    ''' leave prompts to decide whether to ask about saving.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' 1 once a rights cell has changed, 0 after each reset or save; only the group-change prompt
    ''' in DataTextChanged reads it.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Held at InitializeStart while the group combo is refilled, so DataTextChanged ignores the
    ''' SelectedIndexChanged events this raises.
    ''' </summary>
    Private mblnInitialize As clsData.FormInitialize
    ''' <summary>
    ''' Set to 1 while a close prompt is on screen so tabpDetails_Leave does not raise a second
    ''' prompt as focus moves, and back to 0 when the close is cancelled or the prompt is done.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' True while code changes check cells or select-all boxes; it stops the dependency logic in
    ''' dgSubMenu_CellValueChanged and the select-all handlers, so only the user's own clicks
    ''' cascade.
    ''' </summary>
    Private blnIsFormLoad As Boolean = False

    Private dsData As New DataGridView
    ''' <summary>
    ''' Last filter text read from the summary grid's filter label, reapplied when going back to the
    ''' first tab; an empty value and the '..........' placeholder both count as no filter.
    ''' </summary>
    Private lFilter As String
    ''' <summary>
    ''' The summary grid's bound DataTable, fetched only to reapply lFilter.
    ''' </summary>
    Private dtTable As DataTable
    ''' <summary>
    ''' Menu tree built at runtime by AddTreeNodes and hosted in lvReports; the name of the selected
    ''' node chooses which menu's forms load into dgSubMenu.
    ''' </summary>
    Private TV As New TreeView

    ''' <summary>
    ''' Holds the most recently added sub menu node.
    ''' </summary>
    Private SecGroup As TreeNode


    ''' <summary>
    ''' Prompts through gf_CloseForm2 with Yes, No or Cancel. Yes saves after the security check, No
    ''' lets the form close with its edits dropped, and Cancel keeps it open.
    ''' </summary>
    Private Sub M_GroupAccess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iAnswer As DialogResult
        ' Raised for the duration of the prompt so the details tab's Leave handler stays quiet
        ' while the dialog takes focus.
        iClickTime = 1
        iAnswer = clsData.gf_CloseForm2(Me, mblnDirty)
        Select Case iAnswer
            Case vbYes
                'Check user security before saving. If no admin or normal access is given then the data can not be saved
                With pclsGroupAccess
                    ' A failed security check keeps the form open without trying to save, and
                    ' clears iClickTime so later tab changes prompt again.
                    If .gf_ValidateUserSecurities = False Then
                        iClickTime = 0
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' A failed save also cancels the close; a successful one marks the form clean
                    ' before it goes.
                    If .gf_SaveRecord(Me.cboGroup, Me.Name) = False Then
                        iClickTime = 0
                        e.Cancel = True
                    Else
                        mblnDirty = clsData.Modified.Clean
                    End If
                End With
            ' Edits are dropped and the close goes ahead; iClickTime is left at 1 since the form
            ' is going away.
            Case vbNo
                Exit Sub
            ' Cancel keeps the form open with its edits and dirty flags unchanged.
            Case vbCancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Builds the first view of the form: field lengths, summary grid and group combo, the selected
    ''' group's data table and rights grid, then the menu tree.
    ''' </summary>
    Private Sub M_GroupAccess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Flagged before the combo is filled, so the selection changes that filling raises do not
        ' reach DataTextChanged.
        mblnInitialize = FinDefTax.clsData.FormInitialize.InitializeStart

        mblnInitialize = clsData.FormInitialize.InitializeStart
        With pclsGroupAccess

            Call .gf_SetMaxlengthVer2(Me, "M_GroupAccess", Nothing)
            Call .gf_IntializeForm(Me.dgvSummary, Me.cboGroup)                           'Call procedure to retrieved only summary information

            ' CStr turns the combo's SelectedValue into the group id string; RetrieveFormData gets
            ' no menu, so none of its column-hiding rules apply.
            Call .gf_IntializeDataTableData(CStr(Me.cboGroup.SelectedValue))
            Call RetrieveFormData(Me.cboGroup.SelectedValue)
            ' Marked clean after loading so nothing done while filling the grid counts as a user
            ' edit.
            mblnDirty = clsData.Modified.Clean

            iDeleteDirty = 0
        End With
        ' Ending initialisation lets DataTextChanged react to the user choosing another group.
        mblnInitialize = clsData.FormInitialize.InitializeEnd

        ' The tree comes last; picking one of its nodes is what loads a menu's forms into
        ' dgSubMenu.
        Call AddTreeNodes()
    End Sub

    ''' <summary>
    ''' Once the form is visible, runs the view check for the GrpAccess table and the current user's
    ''' group, and closes the form at once when the check returns False.
    ''' </summary>
    Private Sub M_GroupAccess_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnReadOnly As Boolean
        Dim strTableName As String = "GrpAccess"

        blnReadOnly = clsData.gf_ValidateAllowViewForm(strTableName, clsData.UserGroupId, False)

        If blnReadOnly = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current group's rights and resets the form for the next entry; a failed security
    ''' check or save returns early and leaves everything as it was. DataTextChanged and
    ''' tabpDetails_Leave also call it when the user answers Yes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsGroupAccess

            'Check user security before saving. If no admin or normal access is given then the data can not be saved
            If .gf_ValidateUserSecurities = False Then
                Exit Sub
            End If

            If .gf_SaveRecord(Me.cboGroup, Me.Name) = False Then
                Exit Sub
            End If

            ' ChkSelectAll is unticked here while blnIsFormLoad is False. If it was ticked, its
            ' handler clears every writable right in the grid and the data table before the reload
            ' below replaces them.
            sGroupID = ""
            ChkSelectAll.Checked = False
            ' The initialisation flag keeps the combo refill from running DataTextChanged.
            mblnInitialize = FinDefTax.clsData.FormInitialize.InitializeStart
            mblnInitialize = clsData.FormInitialize.InitializeStart


            ' On this path the rights grid is retrieved before the group's data table is refilled,
            ' the reverse of the order used on load.
            Call .gf_IntializeForm(Me.dgvSummary, Me.cboGroup)                           'Call procedure to retrieved only summary information
            Call RetrieveFormData(Me.cboGroup.SelectedValue)
            Call .gf_IntializeDataTableData(CStr(Me.cboGroup.SelectedValue))

            ' No current cell while the columns go (Mono's grid otherwise leaves a removed cell).
            Me.dgSubMenu.CurrentCell = Nothing
            ' With its columns cleared, the rights grid stays empty until a menu node is picked in
            ' the tree; pf_DependencyInVisible hides the dependency panel along with it.
            Me.dgSubMenu.Columns.Clear()
            Call pf_DependencyInVisible()

            ' blnIsFormLoad wraps the checkbox reset so unticking the boxes starts no cascade.
            blnIsFormLoad = True
            Call pf_ClearCheckBox()
            blnIsFormLoad = False

            mblnInitialize = clsData.FormInitialize.InitializeEnd
            mblnDirty = clsData.Modified.Clean                                                'Set form is in "CLEAN" mode

            iDeleteDirty = 0                                                                  'Set form is in "UPDATE" mode
            Me.cboGroup.Focus()

        End With
    End Sub

    ''' <summary>
    ''' Saves, then closes. The flags are cleared before Close so the FormClosing prompt sees a
    ''' clean form. On a failed check or save the form stays open with its edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click

        With pclsGroupAccess

            'Check user security before saving. If no admin or normal access is given then the data can not be saved
            If .gf_ValidateUserSecurities = False Then
                Exit Sub
            End If

            If .gf_SaveRecord(Me.cboGroup, Me.Name) = False Then
                Exit Sub
            End If
            iDeleteDirty = 0
            mblnDirty = clsData.Modified.Clean
            Me.Close()
        End With
    End Sub

    ''' <summary>
    ''' Asks about unsaved edits through gf_CloseForm. Yes goes through the save-and-close path,
    ''' Cancel does nothing, and any other answer marks the form clean. iClickTime is 1 only while
    ''' this runs.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim iAnswer As DialogResult
        iClickTime = 1
        iAnswer = clsData.gf_CloseForm(Me, mblnDirty)

        Select Case iAnswer
            Case vbYes
                Call tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case vbCancel
            Case Else
                ' Cleared when the edits are dropped, so a FormClosing that follows sees a clean form.
                mblnDirty = clsData.Modified.Clean
        End Select
        iClickTime = 0

    End Sub

    ''' <summary>
    ''' Reacts to the user choosing another group. gf_CloseForm receives iDeleteDirty, which is 1
    ''' after a rights edit and 0 otherwise. A Yes answer saves and resets through SaveNNew; any
    ''' other answer drops the edits and reloads everything for the newly selected group.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroup.SelectedIndexChanged
        ' Skipped while code is refilling the combo.
        If mblnInitialize = FinDefTax.clsData.FormInitialize.InitializeStart Then
            Exit Sub
        End If

        If sender.Equals(Me.cboGroup) Then
            If clsData.gf_CloseForm(iDeleteDirty) = MsgBoxResult.Yes Then
                Call Me.tlbBsForm_ToolBarbtnSaveNNew_Click()
                mblnDirty = clsData.Modified.Clean
            Else
                pclsGroupAccess.gf_IntializeDataTable() 'Initialize dtblGroupAccess for every group change.

                ' The table is refilled for the new group before the grid; the grid's columns are
                ' then cleared, so the user must pick a menu node again.
                Call pclsGroupAccess.gf_IntializeDataTableData(CStr(Me.cboGroup.SelectedValue))
                Call RetrieveFormData(Me.cboGroup.SelectedValue)
                Me.dgSubMenu.CurrentCell = Nothing
                Me.dgSubMenu.Columns.Clear()
                Call pf_DependencyInVisible()

                blnIsFormLoad = True
                Call pf_ClearCheckBox()
                blnIsFormLoad = False
                ' Clears any error markers left from the previous group.
                Call FinDefTax.mdiMain.ErrorProvider.Clear()

                mblnDirty = clsData.Modified.Clean
                iDeleteDirty = 0                                                       'Set form is in "UPDATE" mode
                ' The tree is rebuilt with no node selected for the new group.
                Call AddTreeNodes()
                'Get focus after executing whole function
                Me.cboGroup.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the dependency grid and labels for the row being entered through the four-argument
    ''' gf_IntializeForm. Any exception from it is caught and dropped, so moving between cells
    ''' raises no error.
    ''' </summary>
    Private Sub dgSubMenu_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSubMenu.CellEnter

        ' *********************************************************************************
        ' Purpose	            : Display Dependency Information
        ' Function Name	        : dgSubMenu_CellEnter
        ' Parameters	        : sender, e
        ' *********************************************************************************

        Try
            If (dgSubMenu.SelectedCells.Count > 0) Then
                With pclsGroupAccess
                    Call .gf_IntializeForm(dgSubMenu, dgDependency, lblRemark, lblDependency)
                End With
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Keeps dgSubMenu and dtblGroupAccess in step and applies the dependency rules in three
    ''' stages. Any rights edit marks the form dirty. For user edits only, the row's rights are
    ''' copied to the table and a master's rights are pushed onto its dependents. Finally, a
    ''' dependent's right that its master still needs is ticked again.
    ''' </summary>
    Private Sub dgSubMenu_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSubMenu.CellValueChanged

        Dim iRow As Integer
        Dim dr() As DataRow
        Dim sFormCode As String


        With Me.dgSubMenu
            ' The column and row counts guard the column lookups against an emptied grid.
            If (.Columns.Count > 0) Then
                If .Rows.Count > 0 Then
                    ' The column test uses the changed cell given by e. An edit in any of the four
                    ' rights columns marks the form dirty, including edits made by code during
                    ' bulk changes.
                    If e.ColumnIndex = .Columns.Item("GA_Save").Index Or e.ColumnIndex = .Columns.Item("GA_Process").Index Or e.ColumnIndex = .Columns.Item("GA_Delete").Index Or e.ColumnIndex = .Columns.Item("GA_View").Index Then
                        iDeleteDirty = 1
                        mblnDirty = clsData.Modified.Dirty
                    End If
                End If
            End If
        End With

        ' The remaining stages run only for edits made while blnIsFormLoad is False, which leaves
        ' out the select-all loops and checkbox resets.
        If blnIsFormLoad = False Then

            With Me.dgSubMenu
                If (.Columns.Count > 0) Then
                    If .Rows.Count > 0 Then
                        If .SelectedCells.Count > 0 Then


                            ' Any error mark on the selected cell is cleared before the rules run.
                            .SelectedCells(0).ErrorText() = ""


                            ' *********************************************************************************
                            ' Purpose	            : Check and uncheck dependency sub menu saving and deleting
                            ' Function Name	        : dgSubMenu_CellValueChanged
                            ' Parameters	        : sender, e
                            ' *********************************************************************************

                            If .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Save").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Process").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Delete").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_View").Index Then
                                ' The form code comes from the selected cell's row while the
                                ' rights values are read from e.RowIndex; the two are the same row
                                ' when the changed cell is the selected one.
                                sFormCode = CStr(.Rows(.SelectedCells(0).RowIndex).Cells("UserPrivilege_DetailCode").Value)
                                ' Single quotes in the code are doubled so the filter string stays
                                ' well formed. Only the first matching row is updated, and all
                                ' four rights are copied whichever column changed.
                                dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode='" & Replace(sFormCode, "'", "''") & "'")

                                If dr.Length > 0 Then
                                    dr(0)("GA_Save") = .Rows(e.RowIndex).Cells.Item("GA_Save").Value
                                    dr(0)("GA_Process") = .Rows(e.RowIndex).Cells.Item("GA_Process").Value
                                    dr(0)("GA_Delete") = .Rows(e.RowIndex).Cells.Item("GA_Delete").Value
                                    dr(0)("GA_View") = .Rows(e.RowIndex).Cells.Item("GA_View").Value
                                End If

                                ' Masters push rights onto dependents. Ticking Process on
                                ' SingleErrorTrack ticks Save and Delete on every dependency-grid
                                ' row and on the table rows for SingleSetupTranx and RatesCA;
                                ' ticking View there ticks their View. Unticking a master right
                                ' changes no dependent.
                                Select Case sFormCode

                                    Case "SingleErrorTrack"

                                        'check all dependency sub menu
                                        If .Rows(e.RowIndex).Cells.Item("GA_Process").Value = True Then
                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Save").Value = True
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Delete").Value = True
                                                Next iRow
                                            End If

                                            ' The table rows are set directly because the
                                            ' dependent forms need not be among the rows dgSubMenu
                                            ' is showing for the current menu.
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleSetupTranx','RatesCA')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_Save") = True
                                                    dr(iRow)("GA_Delete") = True
                                                Next iRow
                                            End If
                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = True Then
                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_View").Value = True
                                                Next iRow
                                            End If

                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleSetupTranx','RatesCA')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_View") = True
                                                Next iRow
                                            End If
                                        End If

                                    ' MultiCOMapping's Process ticks Save, Delete and Process on
                                    ' MultiIncomeExp; its View ticks that form's View.
                                    Case "MultiCOMapping"

                                        If .Rows(e.RowIndex).Cells.Item("GA_Process").Value = True Then

                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Save").Value = True
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Delete").Value = True
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Process").Value = True
                                                Next iRow
                                            End If

                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiIncomeExp')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_Save") = True
                                                    dr(iRow)("GA_Delete") = True
                                                    dr(iRow)("GA_Process") = True
                                                Next iRow
                                            End If
                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = True Then

                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_View").Value = True
                                                Next iRow
                                            End If

                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiIncomeExp')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_View") = True
                                                Next iRow
                                            End If
                                        End If

                                    ' YearEnd's Process ticks BackUp's Process and its View ticks
                                    ' BackUp's View; Save and Delete are not passed on.
                                    Case "YearEnd"

                                        If .Rows(e.RowIndex).Cells.Item("GA_Process").Value = True Then

                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_Process").Value = True
                                                Next iRow
                                            End If

                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('BackUp')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_Process") = True
                                                Next iRow
                                            End If
                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = True Then

                                            If dgDependency.Rows.Count > 0 Then
                                                For iRow = 0 To dgDependency.Rows.Count - 1
                                                    dgDependency.Rows(iRow).Cells.Item("GA_View").Value = True
                                                Next iRow
                                            End If

                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('BackUp')")

                                            If dr.Length > 0 Then
                                                For iRow = 0 To dr.Length - 1
                                                    dr(iRow)("GA_View") = True
                                                Next iRow
                                            End If
                                        End If
                                End Select
                            End If
                        End If
                    End If
                End If
            End With


            With dgSubMenu
                If (.Columns.Count > 0) Then
                    If .Rows.Count > 0 Then
                        If .SelectedCells.Count > 0 Then
                            .SelectedCells(0).ErrorText() = ""

                            ' *********************************************************************************
                            ' Purpose	            : Check main dependency sub menu access rights
                            ' Function Name	        : dgSubMenu_CellValueChanged
                            ' Parameters	        : sender, e
                            ' *********************************************************************************

                            If .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Save").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Process").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_Delete").Index Or .SelectedCells(0).ColumnIndex = .Columns.Item("GA_View").Index Then

                                Dim sDependencySubMenu As String
                                Dim iRowCount As Integer
                                Dim iAnswer As DialogResult
                                ' The reverse rule for dependent rows: each right the row lacks is
                                ' checked against its master's row in the table.
                                sDependencySubMenu = CStr(.Rows(.SelectedCells(0).RowIndex).Cells("UserPrivilege_DetailCode").Value)

                                Select Case sDependencySubMenu

                                    ' For example, unticking Save on RatesCA while the table's
                                    ' SingleErrorTrack row has Process set finds one row, shows
                                    ' the UserAccessDependency message and, on OK, ticks Save
                                    ' again. Every right of the row is tested, not only the
                                    ' changed one, so one click can bring several messages when
                                    ' other rights are also off.
                                    Case "SingleSetupTranx", "RatesCA"

                                        If .Rows(e.RowIndex).Cells.Item("GA_Save").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    ' Setting the value re-enters this handler, whose
                                                    ' second stage then writes True back to the table
                                                    ' row.
                                                    .Rows(e.RowIndex).Cells.Item("GA_Save").Value = True
                                                End If

                                            End If
                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_Delete").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_Delete").Value = True
                                                End If

                                            End If
                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_View = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_View").Value = True
                                                End If
                                            End If
                                        End If

                                    ' MultiIncomeExp depends on MultiCOMapping: its Save, Delete
                                    ' and Process are held while the master has Process, and its
                                    ' View while the master has View.
                                    Case "MultiIncomeExp"

                                        If .Rows(e.RowIndex).Cells.Item("GA_Save").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_Save").Value = True
                                                End If
                                            End If

                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_Delete").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_Delete").Value = True
                                                End If
                                            End If

                                        End If


                                        If .Rows(e.RowIndex).Cells.Item("GA_Process").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_Process").Value = True
                                                End If
                                            End If

                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_View = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_View").Value = True
                                                End If
                                            End If

                                        End If

                                    ' BackUp depends on YearEnd for Process and View only.
                                    Case "BackUp"

                                        If .Rows(e.RowIndex).Cells.Item("GA_Process").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('YearEnd') AND GA_Process = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_Process").Value = True
                                                End If
                                            End If

                                        End If

                                        If .Rows(e.RowIndex).Cells.Item("GA_View").Value = False Then
                                            dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('YearEnd') AND GA_View = 1")
                                            iRowCount = dr.Length

                                            If iRowCount > 0 Then
                                                iAnswer = gclsError.gf_ErrorHandler("UserAccessDependency", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                                                If iAnswer = vbOK Then
                                                    .Rows(e.RowIndex).Cells.Item("GA_View").Value = True
                                                End If
                                            End If
                                        End If

                                End Select
                            End If
                        End If
                    End If
                End If
            End With
        End If


    End Sub

    ''' <summary>
    ''' Resets the form for a new group entry from the summary's add link without saving. It runs
    ''' the same reset as the second half of SaveNNew, then switches to the details tab and rebuilds
    ''' the tree. Unlike that path, it does not retrieve the rights grid before clearing its
    ''' columns.
    ''' </summary>
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        sGroupID = ""
        ' As in SaveNNew, ChkSelectAll is unticked outside blnIsFormLoad, so a ticked box clears
        ' the writable rights before the table is refilled.
        ChkSelectAll.Checked = False
        mblnInitialize = FinDefTax.clsData.FormInitialize.InitializeStart
        mblnInitialize = clsData.FormInitialize.InitializeStart

        With pclsGroupAccess
            Call .gf_IntializeForm(Me.dgvSummary, Me.cboGroup)                           'Call procedure to retrieved only summary information

            Call .gf_IntializeDataTableData(CStr(Me.cboGroup.SelectedValue))

            Me.dgSubMenu.CurrentCell = Nothing
            Me.dgSubMenu.Columns.Clear()
            Call pf_DependencyInVisible()

            blnIsFormLoad = True
            Call pf_ClearCheckBox()
            blnIsFormLoad = False

            Me.tabInfomation.SelectTab("tabpDetails")                                    'Go to Details tab
            mblnInitialize = clsData.FormInitialize.InitializeEnd
            mblnDirty = clsData.Modified.Clean                                                'Set form is in "CLEAN" mode

            iDeleteDirty = 0                                                       'Set form is in "UPDATE" mode
            Call AddTreeNodes()
        End With
    End Sub

    ''' <summary>
    ''' Opens the group in the double-clicked summary row for editing on the details tab.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Check any row exists
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        ' The group id comes from the first cell of the current row and must convert with CInt
        ' below.
        sGroupID = clsExtended.IsDBStrNull(Me.dgvSummary.dgvData.CurrentRow.Cells.Item(0).Value)

        With pclsGroupAccess
            Call .gf_IntializeForm(Me.dgvSummary, Me.cboGroup)       ' this step is used for intialize user groups.
            ' When this changes the combo's selection, SelectedIndexChanged runs DataTextChanged
            ' with initialisation already ended. Its save prompt and reload therefore happen
            ' before the lines below.
            Me.cboGroup.SelectedValue = CInt(sGroupID)

            ' The data table is filled from the id string taken from the summary row, not from the
            ' combo's value.
            Call .gf_IntializeDataTableData(sGroupID)
            Me.dgSubMenu.CurrentCell = Nothing
            Me.dgSubMenu.Columns.Clear()
            Call pf_DependencyInVisible()

            blnIsFormLoad = True
            Call pf_ClearCheckBox()
            blnIsFormLoad = False
            iDeleteDirty = 0                                                       'Set form is in "UPDATE" mode
            Call AddTreeNodes()


            ' A filter other than the '..........' placeholder is kept in lFilter so
            ' TabInfomation_Click can reapply it later.
            If Not dgvSummary.lblFilter.Text = "" Then
                If Not dgvSummary.lblFilter.Text = ".........." Then lFilter = dgvSummary.lblFilter.Text
            End If

            'Go to Details tab
            Me.tabInfomation.SelectTab("tabpDetails")
            Call Me.cboGroup.Focus()
            mblnDirty = clsData.Modified.Clean                                                'Set form is in "CLEAN" mode
            FinDefTax.mdiMain.ErrorProvider.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Loads dgSubMenu with the rights of group sGroupID for menu sMenu, then locks the cells and
    ''' hides the columns that do not apply. sMenu is a tree node name or empty; it is passed to
    ''' gf_RetrieveRecord and also picks which columns to hide. The sGroupID parameter hides the
    ''' field of the same name.
    ''' </summary>
    Private Sub RetrieveFormData(ByVal sGroupID As String, Optional ByVal sMenu As String = "")

        Dim iRow As Integer
        Dim sFormCode As String

        ' Select-all boxes are unticked quietly before the new rows arrive.
        blnIsFormLoad = True
        Call pf_ClearCheckBox()
        blnIsFormLoad = False

        pclsGroupAccess.gf_RetrieveRecord(sGroupID, dgSubMenu, sMenu)

        With dgSubMenu

            ' In each row, a right that does not apply to that form is made read-only and grey,
            ' which also makes the select-all loops skip it. For example, the BackUp row gets Save
            ' and Delete locked and keeps Process and View editable, while AuditTrialGroupFile
            ' gets all four locked.
            If .Rows.Count > 0 Then
                For iRow = 0 To .Rows.Count - 1

                    sFormCode = CStr(.Rows(iRow).Cells.Item("UserPrivilege_DetailCode").Value)

                    If sFormCode = "GrpProfileYear" Or sFormCode = "FinancialYear" Or sFormCode = "AuditTeam" Or sFormCode = "AddUser" Or sFormCode = "UserGroup" Or sFormCode = "GrpAccess" Or sFormCode = "UserUltilities" Or sFormCode = "TaxRateSetup" Or sFormCode = "RatesCA" Or sFormCode = "SingleTaxIncentive" Or sFormCode = "SingleIncomeExp" Or sFormCode = "SingleBizLoss" Or sFormCode = "SingleCurTaxDETTax" Or sFormCode = "SingleUnderOver" Or sFormCode = "SingleAssetEquity" Or sFormCode = "SingleReport" Or sFormCode = "MultiProfile" Or sFormCode = "MultiSetupClassCA" Or sFormCode = "MultiTaxIncentive" Or sFormCode = "MultiCurTaxDETTax" Or sFormCode = "MultiUnderOver" Or sFormCode = "MultiBizLoss" Or sFormCode = "MultiAssetEquity" Or sFormCode = "MultiReport" Or sFormCode = "AuditTrialDetail" Or sFormCode = "AuditTrialGroupFile" Or sFormCode = "LoginInfoTool" Then
                        .Rows(iRow).Cells.Item("GA_Process").ReadOnly = True
                        .Rows(iRow).Cells.Item("GA_Process").Style.BackColor = Color.LightGray
                    End If

                    If sFormCode = "GrpProfileYear" Or sFormCode = "UserUltilities" Or sFormCode = "LoginInfoTool" Or sFormCode = "SingleErrorTrack" Or sFormCode = "SingleReport" Or sFormCode = "MultiCOMapping" Or sFormCode = "MultiReport" Or sFormCode = "YearEnd" Or sFormCode = "BackUp" Or sFormCode = "AuditTrialDetail" Or sFormCode = "AuditTrialGroupFile" Or sFormCode = "TaxRateSetup" Then
                        .Rows(iRow).Cells.Item("GA_Delete").ReadOnly = True
                        .Rows(iRow).Cells.Item("GA_Delete").Style.BackColor = Color.LightGray
                    End If
                    If sFormCode = "UserUltilities" Or sFormCode = "LoginInfoTool" Or sFormCode = "SingleErrorTrack" Or sFormCode = "SingleReport" Or sFormCode = "MultiCOMapping" Or sFormCode = "MultiReport" Or sFormCode = "YearEnd" Or sFormCode = "BackUp" Or sFormCode = "AuditTrialDetail" Or sFormCode = "AuditTrialGroupFile" Then
                        .Rows(iRow).Cells.Item("GA_Save").ReadOnly = True
                        .Rows(iRow).Cells.Item("GA_Save").Style.BackColor = Color.LightGray
                    End If
                    If sFormCode = "AuditTrialGroupFile" Then
                        .Rows(iRow).Cells.Item("GA_View").ReadOnly = True
                        .Rows(iRow).Cells.Item("GA_View").Style.BackColor = Color.LightGray
                    End If
                Next iRow
            End If

        End With

        ' Whole columns are hidden for some menus: TranxBackUp hides Save and Delete, TaxRate
        ' hides Process and Delete, and AuditTrial hides Process, Save and Delete. Columns are
        ' only hidden here, never shown again.
        With dgSubMenu
            If sMenu = "GrpProfileYear" Or sMenu = "TaxRate" Or sMenu = "LoginInfo" Or sMenu = "SingleSgmtTaxIncen" Or sMenu = "SingleSgmtIncExp" Or sMenu = "SingleSgmtBizLoss" Or sMenu = "SingleSgmtTaxUnOver" Or sMenu = "SingleSgmtAssEquity" Or sMenu = "SingleSgmtRpt" Or sMenu = "MultiSgmtTaxIncen" Or sMenu = "MultiSgmtProfile" Or sMenu = "MultiSgmtTaxUnOver" Or sMenu = "MultiSgmtBizLoss" Or sMenu = "MultiSgmtAssEquity" Or sMenu = "MultiSgmtRpt" Or sMenu = "AuditTrial" Then
                .Columns.Item("GA_Process").Visible = False
            End If

            If sMenu = "LoginInfo" Or sMenu = "SingleSgmtErrorTrack" Or sMenu = "SingleSgmtRpt" Or sMenu = "MultiSgmtCOMap" Or sMenu = "MultiSgmtRpt" Or sMenu = "TranxYearEnd" Or sMenu = "TranxBackUp" Or sMenu = "AuditTrial" Then
                .Columns.Item("GA_Save").Visible = False
            End If

            If sMenu = "LoginInfo" Or sMenu = "SingleSgmtErrorTrack" Or sMenu = "SingleSgmtRpt" Or sMenu = "MultiSgmtCOMap" Or sMenu = "MultiSgmtRpt" Or sMenu = "TranxYearEnd" Or sMenu = "TranxBackUp" Or sMenu = "AuditTrial" Or sMenu = "TaxRate" Then
                .Columns.Item("GA_Delete").Visible = False
            End If
        End With

        ' The dependency panel stays hidden until a cell is entered.
        Call pf_DependencyInVisible()
    End Sub

    ''' <summary>
    ''' ChkSelectAll applies to all four rights: Save, Process and Delete through one helper and
    ''' View through the other, and both read ChkSelectAll's state.
    ''' </summary>
    Private Sub ChkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelectAll.CheckedChanged

        Call pf_DependencyInVisible()

        If blnIsFormLoad = False Then
            Call pf_SelectAll_CheckedChanged_Detail(Me.ChkSelectAll)
            Call pf_SelectAllView_CheckedChanged_Detail(Me.ChkSelectAll)
        End If
    End Sub

    ''' <summary>
    ''' Sets every writable Save, Process and Delete cell to chkObj's state in two passes. The first
    ''' pass writes the grid and the table and pushes master rights to dependents in the table. The
    ''' second ticks dependents again in the grid where their master holds Process, without the
    ''' messages the per-cell handler shows.
    ''' </summary>
    Private Sub pf_SelectAll_CheckedChanged_Detail(ByRef chkObj As CheckBox)
        Dim iRow As Integer
        Dim dr() As DataRow
        Dim sFormCode As String
        Dim iAnswer As Integer

        ' Set for the whole routine so each cell write skips the per-cell dependency logic; the
        ' first stage of dgSubMenu_CellValueChanged still marks the form dirty.
        blnIsFormLoad = True

        With Me.dgSubMenu
            If (.Columns.Count > 0) Then
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1
                        sFormCode = CStr(.Rows.Item(iRow).Cells.Item("UserPrivilege_DetailCode").Value)

                        If Not .Rows(iRow).Cells.Item("GA_Save").ReadOnly Then
                            .Rows(iRow).Cells.Item("GA_Save").Value = chkObj.Checked
                        End If
                        If Not .Rows(iRow).Cells.Item("GA_Process").ReadOnly Then
                            .Rows(iRow).Cells.Item("GA_Process").Value = chkObj.Checked
                        End If
                        If Not .Rows(iRow).Cells.Item("GA_Delete").ReadOnly Then
                            .Rows(iRow).Cells.Item("GA_Delete").Value = chkObj.Checked
                        End If

                        ' All three rights are copied to the table row, including read-only ones
                        ' left at their old value.
                        dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode='" & Replace(sFormCode, "'", "''") & "'")

                        If dr.Length > 0 Then
                            dr(0)("GA_Save") = .Rows.Item(iRow).Cells.Item("GA_Save").Value
                            dr(0)("GA_Process") = .Rows.Item(iRow).Cells.Item("GA_Process").Value
                            dr(0)("GA_Delete") = .Rows.Item(iRow).Cells.Item("GA_Delete").Value
                        End If

                        ' The same master-to-dependent pushes as the per-cell handler, but in the
                        ' table only and for Process only; View is handled by
                        ' pf_SelectAllView_CheckedChanged_Detail.
                        Select Case sFormCode

                            Case "SingleErrorTrack"
                                If .Rows.Item(iRow).Cells.Item("GA_Process").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleSetupTranx','RatesCA')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_Save") = True
                                            dr(iAnswer)("GA_Delete") = True
                                        Next iAnswer
                                    End If
                                End If

                            Case "MultiCOMapping"
                                If .Rows.Item(iRow).Cells.Item("GA_Process").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiIncomeExp')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_Save") = True
                                            dr(iAnswer)("GA_Delete") = True
                                            dr(iAnswer)("GA_Process") = True
                                        Next iAnswer
                                    End If
                                End If

                            Case "YearEnd"
                                If .Rows.Item(iRow).Cells.Item("GA_Process").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('BackUp')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_Process") = True
                                        Next iAnswer
                                    End If
                                End If
                        End Select
                    Next iRow
                End If
            End If
        End With

        ' The second pass runs after every master has been written, so the grid catches up with
        ' rights the first pass granted in the table to rows it had already passed. For example,
        ' unticking the box also sets SingleErrorTrack's Process False, so no master matches and
        ' nothing is ticked again.
        With Me.dgSubMenu
            If (.Columns.Count > 0) Then
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1
                        sFormCode = CStr(.Rows.Item(iRow).Cells.Item("UserPrivilege_DetailCode").Value)

                        Select Case sFormCode

                            Case "SingleSetupTranx", "RatesCA"
                                If .Rows.Item(iRow).Cells.Item("GA_Save").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_Process = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_Save").Value = True
                                    End If
                                End If

                                If .Rows.Item(iRow).Cells.Item("GA_Delete").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_Process = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_Delete").Value = True
                                    End If
                                End If
                            Case "MultiIncomeExp"
                                If .Rows.Item(iRow).Cells.Item("GA_Save").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_Process = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_Save").Value = True
                                    End If
                                End If

                                If .Rows.Item(iRow).Cells.Item("GA_Delete").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_Process = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_Delete").Value = True
                                    End If
                                End If
                            Case "BackUp"
                                If .Rows.Item(iRow).Cells.Item("GA_Process").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('YearEnd') AND GA_Process = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_Process").Value = True
                                    End If
                                End If

                        End Select

                    Next iRow
                End If

            End If
        End With

        blnIsFormLoad = False
    End Sub

    ''' <summary>
    ''' Applies chkSelectAllView's state to the View column only.
    ''' </summary>
    Private Sub chkSelectAllView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllView.CheckedChanged

        Call pf_DependencyInVisible()

        If blnIsFormLoad = False Then
            Call pf_SelectAllView_CheckedChanged_Detail(Me.chkSelectAllView)
        End If
    End Sub

    ''' <summary>
    ''' View-only counterpart of pf_SelectAll_CheckedChanged_Detail with the same two passes. It
    ''' sets each writable View cell and its table row, and pushes View from SingleErrorTrack,
    ''' MultiCOMapping and YearEnd to their dependents in the table. It then ticks a dependent's
    ''' View in the grid when its master's View is set.
    ''' </summary>
    Private Sub pf_SelectAllView_CheckedChanged_Detail(ByRef chkObj As CheckBox)
        Dim iRow As Integer
        Dim dr() As DataRow
        Dim sFormCode As String
        Dim iAnswer As Integer

        blnIsFormLoad = True

        With Me.dgSubMenu
            If (.Columns.Count > 0) Then
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1

                        ' Read-only View cells, such as AuditTrialGroupFile's, keep their value
                        ' but are still copied to the table.
                        If Not .Rows(iRow).Cells.Item("GA_View").ReadOnly Then
                            .Rows(iRow).Cells.Item("GA_View").Value = chkObj.Checked
                        End If

                        sFormCode = CStr(.Rows.Item(iRow).Cells.Item("UserPrivilege_DetailCode").Value)

                        dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode='" & Replace(sFormCode, "'", "''") & "'")

                        If dr.Length > 0 Then
                            dr(0)("GA_View") = .Rows.Item(iRow).Cells.Item("GA_View").Value
                        End If

                        Select Case sFormCode

                            Case "SingleErrorTrack"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleSetupTranx','RatesCA')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_View") = True
                                        Next iAnswer
                                    End If
                                End If

                            Case "MultiCOMapping"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiIncomeExp')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_View") = True
                                        Next iAnswer
                                    End If
                                End If

                            Case "YearEnd"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = True Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('BackUp')")
                                    If dr.Length > 0 Then
                                        For iAnswer = 0 To dr.Length - 1
                                            dr(iAnswer)("GA_View") = True
                                        Next iAnswer
                                    End If
                                End If
                        End Select
                    Next iRow
                End If
            End If
        End With

        With Me.dgSubMenu
            If (.Columns.Count > 0) Then
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1
                        sFormCode = CStr(.Rows.Item(iRow).Cells.Item("UserPrivilege_DetailCode").Value)

                        Select Case sFormCode

                            Case "SingleSetupTranx", "RatesCA"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('SingleErrorTrack') AND GA_View = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_View").Value = True
                                    End If
                                End If
                            Case "MultiIncomeExp"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('MultiCOMapping') AND GA_View = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_View").Value = True
                                    End If
                                End If

                            Case "BackUp"
                                If .Rows.Item(iRow).Cells.Item("GA_View").Value = False Then
                                    dr = pclsGroupAccess.dtblGroupAccess.Select("UserPrivilege_DetailCode IN ('YearEnd') AND GA_View = 1")
                                    iAnswer = dr.Length

                                    If iAnswer > 0 Then
                                        .Rows.Item(iRow).Cells.Item("GA_View").Value = True
                                    End If
                                End If
                        End Select
                    Next iRow
                End If
            End If
        End With

        blnIsFormLoad = False
    End Sub

    ''' <summary>
    ''' Selecting the first tab with unsaved edits sends the user back to tabpDetails. Otherwise the
    ''' form is reset as for a new entry and the remembered filter is reapplied to the summary grid.
    ''' Any other tab focuses the group combo, marks the form clean and remembers the current filter
    ''' text.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                Me.tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            sGroupID = ""
            Call pclsGroupAccess.gf_IntializeForm(Me.dgvSummary, Me.cboGroup) 'Call procedure to retrieved only summary information
            Call pclsGroupAccess.gf_IntializeDataTableData(CStr(Me.cboGroup.SelectedValue))
            Me.dgSubMenu.CurrentCell = Nothing
            Me.dgSubMenu.Columns.Clear()
            Call pf_DependencyInVisible()
            blnIsFormLoad = True
            Call pf_ClearCheckBox()
            blnIsFormLoad = False
            Call FinDefTax.mdiMain.ErrorProvider.Clear()

            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            Call AddTreeNodes()

            ' Nothing is reapplied when no filter was remembered.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = dgvSummary.dgvData.DataSource
            ' Columns 1 to Count-2 are tried, skipping the first and last; with five columns, i
            ' runs 1, 2, 3. Each string column replaces the RowFilter with a LIKE match on
            ' lFilter, with quotes doubled. The first such column with a positive MaxLength whose
            ' filter leaves rows rebinds the grid and stops the loop. Otherwise the filter of the
            ' last string column tried stays on the view.
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(System.String)) Then dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & Replace(lFilter, "'", "''") & "%'"


                If dtTable.Columns(i).MaxLength > 0 Then
                    Dim bblnHasRows As Boolean = dtTable.DefaultView.Count > 0
                    If bblnHasRows Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If

            Next i
        Else
            'Set focus after executing whole function
            Me.cboGroup.Focus()
            ' Any tab other than the first resets the dirty flag, and the summary's filter text is
            ' kept unless it is the placeholder.
            mblnDirty = clsData.Modified.Clean                                                'Set form is in "CLEAN" mode

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If

    End Sub

    ''' <summary>
    ''' Offers to save when focus leaves the details page for the tab strip, unless a close prompt
    ''' is already running. Yes saves and resets through SaveNNew and No discards by marking the
    ''' form clean. Cancel leaves the dirty flag set, which makes TabInfomation_Click return to
    ''' tabpDetails.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub
        ' Only a move onto the tab strip itself prompts; leaving for other controls passes
        ' silently.
        If Me.tabInfomation.Focused Then
            Dim lCloseForm As MsgBoxResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = vbCancel Then Exit Sub
            If lCloseForm = vbYes Then
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            Else
                mblnDirty = clsData.Modified.Clean
            End If
            iDeleteDirty = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds TV from scratch with one root node per Sys_UserPrivilege_Main row in SortSeq order,
    ''' keyed by UserPrivilege_MainCode and labelled with Description. Each root gets its sub menus
    ''' from AddSecTreeNodes. Node keys become node names, which TV_AfterSelect passes to
    ''' RetrieveFormData as the menu.
    ''' </summary>
    Private Sub AddTreeNodes()

        Dim ds As DataSet
        Dim mTreeView As TreeNode

        ' *********************************************************************************
        ' Purpose	            : Add Treenodes into the nodes collection of TreeView Control.
        ' Function Name	        : AddTreeNodes
        ' *********************************************************************************

        'Retrieve records From Sys_UserPrivilege_Main based on sort sequence
        Dim strSQL As String
        strSQL = "SELECT * FROM Sys_UserPrivilege_Main WITH (NOLOCK) ORDER BY SortSeq"
        ' Clearing first lets the many callers rebuild the tree without duplicating nodes.
        TV.Nodes.Clear()
        TV.Size = New Size(574, 521)
        TV.ShowLines = False
        ds = clsConnection.gf_ExecuteDataset(strSQL)

        With ds
            If .Tables.Count > 0 Then
                With .Tables(0)

                    If .Rows.Count > 0 Then
                        For i As Integer = 0 To .Rows.Count - 1
                            ' Add all nodes into the nodes collection of Treeview Control
                            mTreeView = TV.Nodes.Add(.Rows(i)("UserPrivilege_MainCode"), .Rows(i)("Description"))
                            ' Add nested Treeview
                            AddSecTreeNodes(.Rows(i)("UserPrivilege_MainCode"), mTreeView)
                            ' TV is hosted in lvReports; the add runs once per main row and only
                            ' when at least one row came back.
                            Me.lvReports.Controls.Add(Me.TV)
                        Next i
                    End If

                End With
            End If
        End With
        ' Removing before adding keeps exactly one AfterSelect subscription however often the tree
        ' is rebuilt; RemoveHandler on a handler not yet attached does nothing.
        RemoveHandler TV.AfterSelect, AddressOf TV_AfterSelect
        AddHandler TV.AfterSelect, AddressOf TV_AfterSelect

    End Sub


    ''' <summary>
    ''' Adds one child node under Menu for each Sys_UserPrivilege_Sub row of the main menu whose
    ''' code is sParent, in SortSeq order and keyed by UserPrivilege_SubCode. Quotes in the parent
    ''' code are doubled inside the SQL literal.
    ''' </summary>
    Private Sub AddSecTreeNodes(ByRef sParent As String, ByRef Menu As TreeNode)
        ' *********************************************************************************
        ' Purpose	            : Add SubTreenodes into the nodes collection of TreeView Control.
        ' Function Name	        : AddSecTreeNodes
        ' Parameters	        : sParent, Menu
        ' *********************************************************************************

        Dim sSQL As String
        Dim ds As DataSet
        sSQL = "SELECT * FROM Sys_UserPrivilege_Sub WITH (NOLOCK) " & _
               "WHERE Fin_UserPrivilege_Main_Code IN (SELECT Fin_UserPrivilege_Main_Code FROM Sys_UserPrivilege_Main WITH (NOLOCK)" & _
               "                                       WHERE UserPrivilege_MainCode = '" & Replace(sParent, "'", "''") & "')" & _
               " ORDER BY SortSeq"

        ds = clsConnection.gf_ExecuteDataset(sSQL)

        With ds

            If .Tables.Count > 0 Then
                With .Tables(0)
                    If .Rows.Count > 0 Then
                        For i As Integer = 0 To .Rows.Count - 1
                            SecGroup = Menu.Nodes.Add(.Rows(i)("UserPrivilege_SubCode"), .Rows(i)("Description"))
                        Next i
                    End If
                End With
            End If

        End With
    End Sub

    ''' <summary>
    ''' Loads the selected menu's forms into dgSubMenu. The names Setup, SingleSegment, MultiSegment
    ''' and Transaction instead empty the grid and hide the dependency panel. Any other node name,
    ''' such as a sub menu code, goes to RetrieveFormData with the combo's group.
    ''' </summary>
    Private Sub TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' *********************************************************************************
        ' Purpose	            : Display Treeview selected item data.
        ' Function Name	        : TV_AfterSelect
        ' *********************************************************************************

        Dim mainTree As TreeView = CType(sender, TreeView)
        Dim node As TreeNode = mainTree.SelectedNode

        ' Select-all boxes are unticked quietly so the new menu starts with both boxes clear.
        blnIsFormLoad = True
        Call pf_ClearCheckBox()
        blnIsFormLoad = False

        If Not node.Name = "Setup" And Not node.Name = "SingleSegment" And Not node.Name = "MultiSegment" And Not node.Name = "Transaction" Then
            RetrieveFormData(Me.cboGroup.SelectedValue, node.Name)
        Else
            Me.dgSubMenu.CurrentCell = Nothing
            Me.dgSubMenu.Columns.Clear()
            Call pf_DependencyInVisible()
        End If

    End Sub


    ''' <summary>
    ''' Empties and hides the dependency grid and its two labels; dgSubMenu_CellEnter fills them
    ''' again through gf_IntializeForm.
    ''' </summary>
    Private Sub pf_DependencyInVisible()
        Me.dgDependency.Columns.Clear()
        Me.lblRemark.Visible = False
        Me.lblDependency.Visible = False
        Me.dgDependency.Visible = False
    End Sub


    ''' <summary>
    ''' Unticking raises both checkboxes' CheckedChanged handlers. Every caller sets blnIsFormLoad
    ''' around this call, so those handlers only hide the dependency panel.
    ''' </summary>
    Private Sub pf_ClearCheckBox()
        ChkSelectAll.Checked = False
        chkSelectAllView.Checked = False
    End Sub

End Class
