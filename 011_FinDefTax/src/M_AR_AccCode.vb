' Maintains account code records on a two-tab form, with a summary grid and a details tab, through
' the pclsMARAccCode helper. Every load, validation and save call hands that helper the same set
' of detail controls plus sFinCode. sFinCode holds the key of the record being edited and is
' emptied by ClearForm. iCurRow tracks that record's grid row for the up and down buttons.
' mblnDirty records unsaved edits: control handlers set it Dirty, and loads, clears and successful
' saves set it Clean. The close, tab and navigation paths consult it before discarding work, while
' three check boxes jointly decide which offset, percentage and income lookup controls are shown.
Imports DrateTix
Imports System.Security.Permissions
Imports System.Data.Odbc
Imports FMerge_Wizard_Ver2
Imports GraphLibrary

Partial Public Class M_AR_AccCode

    ''' <summary>
    ''' Does the form setup, validation, saving, loading and deletion; the Boolean results of its
    ''' security, validation and save calls gate each next step, so a False at any point stops the
    ''' chain without clearing the form.
    ''' </summary>
    Private pclsMARAccCode As New clsMARAccCode
    ''' <summary>
    ''' Used only to fill the percentage box with a starting value when that box is made visible
    ''' while it still reads zero.
    ''' </summary>
    Private pclsTrxARNonDeductExpensesPD As New clsTrxARNonDeductExpensesPD
    ''' <summary>
    ''' Handed to the close and navigation prompts so they know whether there are unsaved edits; any
    ''' handler that repopulates controls must set it back to Clean afterwards, because the change
    ''' events it fires mark it Dirty.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record shown on the details tab; set from the grid on double-click and
    ''' navigation, and reset to "" by ClearForm.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Set to 1 when a record is opened from the grid and to 0 when the form is cleared by tab
    ''' changes; handed unchanged to the delete confirmation.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Grid row index of the record being shown, taken on double-click and moved one step at a time
    ''' by NavigateUp and NavigateDown.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so tabpDetails_Leave skips its own prompt, and put
    ''' back to 0 whenever the close is cancelled or the close button finishes.
    ''' </summary>
    Private iClickTime As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid label; reapplied to the grid when the user
    ''' returns to the summary tab.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' A Yes answer runs the security, validation and save chain; if any step returns False the
    ''' close is cancelled and iClickTime is reset so later tab leaves prompt again. Cancel keeps
    ''' the form open. Any other answer lets the form close without saving.
    ''' </summary>
    Private Sub M_AR_AccCode_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                With pclsMARAccCode
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, cboType, sFinCode, chkOffSet, cboBizIncome, chkDeductAggregateIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) Then
                            If .gf_SaveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, Me.Name, chkPartialAllowable) Then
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
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Limits field lengths, fills the grid and lookups, then clears the details. mblnDirty is set
    ''' Clean last because ClearForm unticks boxes, and their CheckedChanged handlers mark the form
    ''' Dirty.
    ''' </summary>
    Private Sub M_AR_AccCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsMARAccCode
            .gf_SetMaxlengthVer2(CType(Me, Form), "M_AR_AccCode", Nothing)
            .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
        End With

        ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Runs the access check after the form is on screen; without view rights the form closes
    ''' straight away through FormClosing.
    ''' </summary>
    Private Sub M_AR_AccCode_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnFormAccess As Boolean
        blnFormAccess = gf_ValidateAllowViewForm("MultiIncomeExp", UserGroupId, False)
        If blnFormAccess = False Then
            Me.Close()
        End If
    End Sub

#Region " Lookup Table "
    ''' <summary>
    ''' Hides the key and row number columns of the type lookup and sets captions and widths for the
    ''' two visible ones.
    ''' </summary>
    Private Sub cboType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboType.DataCompleteBinding
        With cboType.frmLookUpDGV.dgvLookUp
            .Columns("ParameterID").Visible = False
            .Columns("RowNo").Visible = False

            .Columns("GroupType").HeaderText = "Category"
            .Columns("GroupType").Width = 140
            .Columns("Description").HeaderText = "Categort Type"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Any type change empties the income lookup. The offset panel is shown only for the
    ''' NonDeductExpensesPD type, where the lookup stays enabled only if the offset box is already
    ''' ticked. Every other type hides the panel and resets its controls, and the form is marked
    ''' Dirty either way.
    ''' </summary>
    Private Sub cboType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboType.TextChanged
        mdiMain.ErrorProvider.Clear()

        cboBizIncome.Text = ""

        Select Case IsDBStrNull(cboType.Text("ParameterID"))
            Case "NonDeductExpensesPD"
                pnlOffSet.Visible = True

                If chkOffSet.Checked = True Then
                    cboBizIncome.Enabled = True
                Else
                    cboBizIncome.Enabled = False
                End If
            Case Else
                pnlOffSet.Visible = False
                ' Resetting the detail controls here fires the check box handlers; the Dirty flag
                ' set just below is meant to stand.
                gs_ClearFormDetail()
        End Select
        mblnDirty = clsData.Modified.Dirty

    End Sub

    ''' <summary>
    ''' Hides the key and row number columns of the income lookup and sets captions and widths for
    ''' the code and description columns.
    ''' </summary>
    Private Sub cboBizIncome_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizIncome.DataCompleteBinding
        With cboBizIncome.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AccCode").Visible = False
            .Columns("RowNo").Visible = False

            .Columns("Code").HeaderText = "Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150

        End With
    End Sub
#End Region
#Region " Control"
    ''' <summary>
    ''' The partial, aggregate and offset boxes share a rule: the percentage box shows while any one
    ''' of them is ticked, and unticking one hides it only when the other two are also unticked.
    ''' Only a ticked offset box keeps the income lookup enabled. For example, unticking partial
    ''' while aggregate is ticked and offset is not clears and disables the lookup but leaves the
    ''' percentage box visible.
    ''' </summary>
    Private Sub chkPartialAllowable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPartialAllowable.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkPartialAllowable.Checked = True Then
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                ' A zero value gets the helper's starting value; any non-zero figure already typed
                ' is kept.
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
            Else
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        Else
            If chkOffSet.Checked = False Then
                cboBizIncome.Enabled = False
                cboBizIncome.Text = ""
            End If
            If chkOffSet.Checked = False And chkDeductAggregateIncome.Checked = False Then
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Same rule as chkPartialAllowable_CheckedChanged, with this box and the partial box swapped.
    ''' </summary>
    Private Sub chkDeductAggregateIncome_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeductAggregateIncome.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkDeductAggregateIncome.Checked = True Then
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
            Else
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        Else
            If chkOffSet.Checked = False Then
                cboBizIncome.Enabled = False
                cboBizIncome.Text = ""
            End If

            If chkOffSet.Checked = False And chkPartialAllowable.Checked = False Then
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Offset is the only one of the three boxes that enables the income lookup, so unticking it
    ''' always clears and disables the lookup. The percentage controls are hidden only if neither
    ''' other box is ticked.
    ''' </summary>
    Private Sub chkOffSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOffSet.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkOffSet.Checked = True Then
            cboBizIncome.Enabled = True
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
            Else
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        Else
            cboBizIncome.Enabled = False
            cboBizIncome.Text = ""
            If chkDeductAggregateIncome.Checked = False And chkPartialAllowable.Checked = False Then
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Hiding the percentage text box keeps its value; a zero value is refilled when the box is
    ''' shown again.
    ''' </summary>
    Private Sub chkUsePercentage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUsePercentage.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkUsePercentage.Checked = True Then
            txtNonDeductExpPercentageOffset.Visible = True
            If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
            End If
        Else
            txtNonDeductExpPercentageOffset.Visible = False
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region
#Region "Form"
    ''' <summary>
    ''' Empties sFinCode so the next save is handed no record key, hides the offset panel and
    ''' re-enables the type lookup before resetting the detail controls.
    ''' </summary>
    Private Sub ClearForm()
        sFinCode = ""
        pnlOffSet.Visible = False
        cboType.Enabled = True
        gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Unticking a ticked box here raises its CheckedChanged handler, which marks the form Dirty,
    ''' so most callers set mblnDirty to Clean afterwards.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        chkPartialAllowable.Checked = False
        chkDeductAggregateIncome.Checked = False
        chkOffSet.Checked = False
        cboBizIncome.Text = ""
        cboBizIncome.Enabled = False
        chkUsePercentage.Checked = False
        chkUsePercentage.Visible = False
        ' Resetting to "0" means the zero test in the check box handlers refills the starting
        ' percentage the next time the box is shown.
        txtNonDeductExpPercentageOffset.Text = "0"
        txtNonDeductExpPercentageOffset.Visible = False
    End Sub
    ''' <summary>
    ''' Starts a blank entry: clears every control, reinitialises the grid and lookups, then moves
    ''' to the details tab with the form marked Clean.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        With pclsMARAccCode
            .gf_ClearFormVer2(Me)
            ClearForm()
            .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)

            txtCode.Focus()
            tabInfomation.SelectTab("tabpDetails")
            mblnDirty = clsData.Modified.Clean
        End With
    End Sub
    ''' <summary>
    ''' Opens the clicked grid row on the details tab; with no rows it does nothing. Row index and
    ''' key are taken before RetrieveFormData, and mblnDirty is reset last because filling the
    ''' controls fires change events.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        ' This index is also the starting point for the up and down buttons.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_AccCode").Value

        RetrieveFormData()


        tabInfomation.SelectTab("tabpDetails")

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        txtCode.Focus()
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub
    ''' <summary>
    ''' Skipped while a close is under way, so the user is not asked twice. The prompt runs only if
    ''' the tab control can take focus.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub
        tabInfomation.Focus()
        If tabInfomation.Focused = True Then
            ' Yes saves through the Save & New path. Cancel keeps the edits. Any other answer
            ' discards them and clears the form.
            Dim lCloseForm As Windows.Forms.DialogResult = gf_CloseForm(mblnDirty)
            If lCloseForm = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> Windows.Forms.DialogResult.Cancel Then
                With pclsMARAccCode
                    .gf_ClearFormVer2(Me)
                    ClearForm()
                    .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
                End With

                iDeleteDirty = 0
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub
    ''' <summary>
    ''' Index 0 is the summary tab; with unsaved edits the click is bounced back to the details tab.
    ''' Otherwise the details are cleared and the stored filter is reapplied. An empty filter or the
    ''' dotted placeholder text means no filter.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsMARAccCode
                .gf_ClearFormVer2(Me)
                ClearForm()
                .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
            End With

            mdiMain.ErrorProvider.Clear()

            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            dtTable = dgvSummary.dgvData.DataSource
            Dim i As Integer
            ' Checks columns 1 to Count-2, skipping the first and last. Each string column gets a
            ' LIKE filter, and the loop rebinds and stops at the first column with a positive
            ' MaxLength whose view has rows. For a 5-column table, columns 1 to 3 are tried.
            For i = 1 To dtTable.Columns.Count - 2
                ' Quotes are doubled for the DataView expression syntax, so a filter of a'b
                ' becomes the pattern %a''b%.
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit Sub
                    End If
                End If
            Next
        Else
            ' Any other tab gets focus on the code field and a Clean flag, and the filter label is
            ' remembered unless it shows the placeholder.
            txtCode.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub
#End Region


#Region " Tool Bar "

    ''' <summary>
    ''' Closes only after security, validation and save all succeed; mblnDirty is set Clean first so
    ''' FormClosing sees no pending edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARAccCode
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, cboType, sFinCode, chkOffSet, cboBizIncome, chkDeductAggregateIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) Then
                    If .gf_SaveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, Me.Name, chkPartialAllowable) Then
                        mblnDirty = clsData.Modified.Clean

                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is cleared for the next entry. ClearForm runs after the
    ''' helper's reinitialisation, so sFinCode is empty for the next save. tabpDetails_Leave also
    ''' uses this handler for its Yes answer.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARAccCode
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, cboType, sFinCode, chkOffSet, cboBizIncome, chkDeductAggregateIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) Then
                    If .gf_SaveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, Me.Name, chkPartialAllowable) Then
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
                        ClearForm()
                        txtCode.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The user confirms first, then the key is validated, then the record is deleted. Only a
    ''' successful delete clears the form and returns to the summary tab. This path passes False to
    ''' the security check, where the save paths pass True.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARAccCode
            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteTrans(iDeleteDirty) = Windows.Forms.DialogResult.Yes Then
                    If .gf_Validate(sFinCode) Then
                        If .gf_DeleteRecord(sFinCode, Me.Name) Then
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
                            ClearForm()
                            mblnDirty = clsData.Modified.Clean
                            tabInfomation.SelectTab("tabpSummary")
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' iClickTime stays 1 during the prompt so no tab-leave prompt appears. A Yes answer hands off
    ''' to the save-and-close path, which closes the form only if the save succeeds.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgResult As DialogResult = gf_CloseForm(CType(Me, Form), mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        ' The flag is cleared for any answer other than Yes or Cancel, so a later close or leave
        ' sees the form as clean. After Yes it is cleared only when the save succeeds.
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' With unsaved edits the user is asked first. Yes saves and moves only if the save succeeds.
    ''' Any other answer moves at once, and loading the next record overwrites the edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARAccCode
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, cboType, sFinCode, chkOffSet, cboBizIncome, chkDeductAggregateIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) Then
                        If .gf_SaveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, Me.Name, chkPartialAllowable) Then
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
                            ClearForm()
                            NavigateDown()
                        End If
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mirror of tlbBsForm_ToolBarbtnDown_Click, moving one row up instead.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARAccCode
            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtCode, txtDescription, cboType, sFinCode, chkOffSet, cboBizIncome, chkDeductAggregateIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) Then
                        If .gf_SaveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, Me.Name, chkPartialAllowable) Then
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(Me.dgvSummary, Me.cboType, Me.cboBizIncome)
                            ClearForm()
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

#Region " Sub "
    ''' <summary>
    ''' Does nothing on the first row. From iCurRow 3 it loads the key in row 2 and sets iCurRow to
    ''' 2. iCurRow changes only after the load, so an error caught here leaves it on the old row.
    ''' </summary>
    Private Sub NavigateUp()
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_AccCode").Value

                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean

                iCurRow -= 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing on the last row. With 5 rows and iCurRow 4 the test 4 &lt; 4 fails, so the form
    ''' stays put. Rows are counted in the grid's current order.
    ''' </summary>
    Private Sub NavigateDown()
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_AccCode").Value

                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean

                iCurRow += 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Single place where the current key and the detail controls go to the helper for loading;
    ''' callers reset mblnDirty afterwards.
    ''' </summary>
    Private Sub RetrieveFormData()
        pclsMARAccCode.gf_RetrieveRecord(sFinCode, txtCode, txtDescription, cboType, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkDeductAggregateIncome, chkPartialAllowable)
    End Sub
#End Region

    ''' <summary>
    ''' Shared by the free-text fields: any edit marks the form Dirty and clears error icons left by
    ''' the last validation.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged, cboBizIncome.TextChanged, txtDescription.TextChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub
End Class
