''' <summary>
''' A Windows form for entering and maintaining non-deductible expense records, keyed by account
''' code and period, that hands loading, validation, saving, deleting and clearing to
''' clsNonDeductibleExpensesPD. The handlers share the current account code, the dirty flag and an
''' initialization flag. While the initialization flag is InitializeStart, control-change events
''' skip record lookups. Tab index 0 resets the entry fields, while tab index 1 and grid
''' double-clicks load a record. Close and tab-leave prompts route through the Save handler, so
''' unsaved edits go through the same validation.
''' </summary>
Public Class Trx_NonDeductibleExpensesPD
#Region "Variable Declaration"
    Dim sFYear As String
    Dim sFPeriod As String
    ''' <summary>
    ''' Account code of the record being edited, shared by the load, save and delete paths. A value
    ''' of 0 means none is chosen.
    ''' </summary>
    Dim AccCode As Integer
    'Create an instance for the business logic
    Private pclsNonDeductibleExpensesPD As New clsNonDeductibleExpensesPD

    'Variable to keep track of changes in the form
    Dim mblnDirty As clsData.Modified

    'Variable to track record deletion
    Dim DeleteDirty As Integer
    ''' <summary>
    ''' While this is InitializeStart, DataTextChanged skips account lookups, so filling the
    ''' controls in code does not reload records.
    ''' </summary>
    Dim mblnInitialize As clsData.FormInitialize
#End Region

#Region "Control Event"
    Private Sub Trx_NonDeductibleExpensesPD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' The WHERE 1=2 condition matches no rows, so the query supplies only the joined tables'
        ' column layout to gf_SetMaxlength.
        pclsNonDeductibleExpensesPD.gf_SetMaxlength(Me, " ", "SELECT * FROM Trx_NonDeductableExpensesPD INNER JOIN M_AccCode ON Trx_NonDeductableExpensesPD.AccCode =M_AccCode.AccCode WHERE 1=2")
        pclsNonDeductibleExpensesPD.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        ' Filling the controls above fires DataTextChanged, which marks the form dirty, so the
        ' flag is reset here.
        mblnDirty = "0"
    End Sub
    Private Sub Trx_NonDeductibleExpensesPD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        ' If the user's group may not view "SingleIncomeExp", the form closes itself at once
        ' through the Close path.
        If clsData.gf_ValidateAllowViewForm("SingleIncomeExp", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)

        End If
    End Sub
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged, cmbItemDesc.SelectedIndexChanged, txtAmount2.TextChanged, txtAmount1.TextChanged, cmbItemDesc.TextChanged, cmbYear.SelectedIndexChanged
        ' The dirty flag below is still set during initialization, so callers that fill controls
        ' reset it afterwards.
        If mblnInitialize <> clsData.FormInitialize.InitializeStart Then
            ' A new period or item re-resolves the account code and reloads the matching record
            ' for that period.
            If sender.Equals(cmbPeriod) Or sender.Equals(cmbItemDesc) Then
                AccCode = pclsNonDeductibleExpensesPD.gf_CheckAccCodeChanged(Me)
                pclsNonDeductibleExpensesPD.gf_RetrieveRecord(Me, AccCode, cmbPeriod.SelectedValue, "")
            End If

        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
    Private Sub dgNonDeductibleExpenses_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgNonDeductibleExpenses.CellDoubleClick
        ' Guards against an empty grid, where CurrentRow has no cells to read.
        If dgNonDeductibleExpenses.RowCount <= 0 Then Return
        tabNonDeductibleExpensesPD.SelectTab("tabpNonDeductibleExpenses")
        ' Cells are read by position (4 = account code, 2 = year, 3 = period), so reordering the
        ' grid columns changes what loads.
        AccCode = dgNonDeductibleExpenses.CurrentRow.Cells(4).Value

        sFYear = dgNonDeductibleExpenses.CurrentRow.Cells(2).Value
        sFPeriod = dgNonDeductibleExpenses.CurrentRow.Cells(3).Value
        pclsNonDeductibleExpensesPD.gf_RetrieveRecord(Me, AccCode, sFPeriod, "")

        DeleteDirty = 1
        ' Loading the record fires the change handlers, which set Dirty, so it is cleared after
        ' the load.
        mblnDirty = clsData.Modified.Clean

    End Sub
    Private Sub objCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeductAggregateIncome.CheckedChanged, chkOffset.CheckedChanged
        ' Amount 2 copies Amount 1 only at the moment a box changes. For example, with Amount 1 at
        ' "500", ticking Offset gives "500", and clearing both boxes gives "0".
        If chkDeductAggregateIncome.Checked = True Or chkOffset.Checked = True Then
            txtAmount2.Text = txtAmount1.Text
        Else
            txtAmount2.Text = "0"
        End If
    End Sub
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, SaveToolStripButton.Click, NewToolStripButton.Click, CloseToolStripButton.Click
        Dim strInput As String
        ' The handler dispatches on the sender's name, so other handlers can call it directly with
        ' a toolbar button as the sender.
        Select Case sender.name
            'Save current row
            Case "SaveToolStripButton"
                If tabNonDeductibleExpensesPD.SelectedIndex = 0 Then Return
                If SaveToolStripButton.Enabled = False Then Return
                With pclsNonDeductibleExpensesPD
                    If .gf_ValidateUserSecurities(True) = True Then
                        If pclsNonDeductibleExpensesPD.gf_Validate(Me) = True Then
                            ' A selected value of 0 falls back to the stored AccCode, so a record
                            ' opened from the grid keeps its code.
                            .gf_SaveRecord(Me, IIf(cmbItemDesc.SelectedValue = 0, AccCode, cmbItemDesc.SelectedValue))
                            .gf_IntializeForm(Me)
                            .gf_ClearForm(Me)
                            mblnDirty = clsData.Modified.Clean
                            tabNonDeductibleExpensesPD.SelectTab("tabpSummary")
                        End If
                    End If

                End With

            Case "NewToolStripButton"
                ' Resetting these fields means the next save uses the item chosen on the cleared
                ' form.
                AccCode = "0"
                sFYear = ""
                sFPeriod = ""
                pclsNonDeductibleExpensesPD.gf_ClearForm(Me)
                tabNonDeductibleExpensesPD.SelectTab("tabpNonDeductibleExpenses")
                mblnDirty = clsData.Modified.Clean
            Case "DeleteToolStripButton"
                If tabNonDeductibleExpensesPD.SelectedIndex = 0 Then Return
                With pclsNonDeductibleExpensesPD
                    If .gf_ValidateUserSecurities(False) Then
                        strInput = .gf_CheckAccCode(Me, AccCode, cmbPeriod.SelectedValue)
                        ' An empty result shows the gf_CheckInfo message and stops. Otherwise,
                        ' deletion proceeds only after the user confirms with Yes.
                        If strInput = "" Then
                            clsData.gf_CheckInfo(clsData.Modified.Dirty)
                            Return
                        ElseIf clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                            .gf_DeleteRecord(Me)
                            .gf_IntializeForm(Me)
                            .gf_ClearForm(Me)
                            mblnDirty = clsData.Modified.Clean
                            tabNonDeductibleExpensesPD.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "CloseToolStripButton"
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ' A successful save sets mblnDirty Clean before the recursive close, so the
                    ' second pass sees no pending changes.
                    ToolBar_Click(SaveToolStripButton, e)
                    ' If security or validation fails, the flag stays dirty, so the form stays
                    ' open and keeps the edits.
                    If mblnDirty = clsData.Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e)
                    End If
                End If
        End Select
    End Sub
    Private Sub tabNonDeductibleExpensesPD_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabNonDeductibleExpensesPD.Selected
        ' Clearing or retrieving below changes the controls, so lookups are suppressed until
        ' InitializeEnd.
        mblnInitialize = clsData.FormInitialize.InitializeStart
        Select Case tabNonDeductibleExpensesPD.SelectedIndex
            Case 0
                pclsNonDeductibleExpensesPD.gf_IntializeForm(Me)
                pclsNonDeductibleExpensesPD.gf_ClearForm(Me)
                DeleteDirty = 0
                AccCode = 0
                mblnDirty = clsData.Modified.Clean
            Case 1
                AccCode = pclsNonDeductibleExpensesPD.gf_CheckAccCodeChanged(Me)
                ' An empty period combined with "NextPeriod" asks the retrieval to choose the
                ' period itself.
                pclsNonDeductibleExpensesPD.gf_RetrieveRecord(Me, AccCode, "", "NextPeriod")
                DeleteDirty = 1
                mblnDirty = clsData.Modified.Clean
        End Select
        mblnInitialize = clsData.FormInitialize.InitializeEnd
    End Sub
    Private Sub tabpNonDeductibleExpenses_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpNonDeductibleExpenses.Leave
        ' Skipped when the Close button is pressed, because the Close path already prompts.
        If CloseToolStripButton.Pressed = False Then
            If clsData.gf_CloseForm(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                ToolBar_Click(SaveToolStripButton, e)

            Else
                ' A refusal keeps the form dirty, so a later close prompts again.
                mblnDirty = clsData.Modified.Dirty
            End If
        End If
    End Sub
#End Region

End Class
