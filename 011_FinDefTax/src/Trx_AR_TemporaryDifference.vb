' Edits one temporary-difference record per period, account, business source, location and
' department: its historical adjustment and closing balance, shown beside the balance brought
' forward. Every read, check, save and delete goes to a controller object that the subclass passes
' in, along with the table and the summary key column. Changing any of the five lookups runs
' gs_RefreshForm, which finds the record, fills the amounts and reads the brought-forward balance.
' The summary tab lists records; a double-click or Up/Down loads one by the key column and
' remembers its grid row. Each save path runs the user-security check, then validation, then the
' save, and stops at the first that fails.
Option Explicit On

Imports DrateTix
Imports System.Windows.Forms


''' <summary>
''' The temporary-difference screens (non-deductible expenses, deferred income, deferred
''' expenditure / unrealised gains): per period, account, business source, location and department,
''' the balance brought forward, the historical adjustment and the closing balance. Same shape as
''' their neighbour Trx_AR_NonBusinessIncome, without the current-year income. Each screen is this
''' form with its own controller (the clsTrxAR* of the screen, which share their members) and table.
''' </summary>
Public Class Trx_AR_TemporaryDifference
    Inherits FinDefTax.bsForm
    ''' <summary>
    ''' Typed Object, so every member call on it is late-bound and resolved at run time by name. Any
    ''' controller passed to the constructor works only if it exposes the gf_/gs_ members with the
    ''' argument lists used here.
    ''' </summary>
    Dim pclsTrxARTemporaryDifference As Object
    ''' <summary>
    ''' The screen's table, for the field lengths.
    ''' </summary>
    Dim sTableName As String
    ' The summary grid's key column (the controller's first SELECT column), read on double-click and Up/Down.
    Dim sCodeColumn As String

    ''' <summary>
    ''' Protected, so only a subclass such as Trx_AR_NonDeductExpensesTD can build the form and
    ''' choose its controller, table, key column, name and title.
    ''' </summary>
    Protected Sub New(ByVal clsController As clsData, ByVal sTable As String, ByVal sCode As String, ByVal sFormName As String, ByVal sTitle As String)
        MyBase.New()
        InitializeComponent()
        pclsTrxARTemporaryDifference = clsController
        sTableName = sTable
        sCodeColumn = sCode
        Me.Name = sFormName
        ' The caption takes the form name, not sTitle; the readable title goes only to lblRule.
        Me.Text = sFormName
        lblRule.Text = sTitle
    End Sub
    ''' <summary>
    ''' Clean or Dirty. The close, tab-switch and navigation prompts read it, so every path that
    ''' loads or saves a record resets it to Clean.
    ''' </summary>
    Dim mblnDirty As clsData.Modified  '//Declare once for each form at top of sheet
    ''' <summary>
    ''' Key of the record on screen, taken from sCodeColumn of the summary grid; "" means no stored
    ''' record is loaded.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Summary grid row of the loaded record, the starting point for Up/Down. gs_ClearForm leaves
    ''' it alone, so navigation carries on from the last row shown.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so that tabpDetails_Leave does not raise its own save
    ''' prompt; reset to 0 when the close is cancelled.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 when a stored record is loaded, 0 otherwise. It is handed to gf_DeleteInfo, which decides
    ''' from it whether to offer deletion.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores text changes. It starts True so values written during
    ''' construction and Load do not count as user edits.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' While True, gs_RefreshForm leaves blnFormLoad alone. Load sets it False, after which every
    ''' refresh brackets its own writes.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    ''' <summary>
    ''' Last real summary filter text, reapplied when the user returns to the summary tab; "" and
    ''' ".........." both mean no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    ''' <summary>
    ''' Runs for every close, including Me.Close from the toolbar and from Shown. A Yes answer must
    ''' save successfully or the close is cancelled; a No closes without saving.
    ''' </summary>
    Private Sub Trx_AR_TemporaryDifference_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Keeps tabpDetails_Leave quiet while the dialog takes focus; each cancel path below sets
        ' it back to 0.
        iClickTime = 1
        ' Takes the form and the dirty flag, returning Yes, No or Cancel.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case System.Windows.Forms.DialogResult.Yes
                With pclsTrxARTemporaryDifference
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance, Me.Name) Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                                Exit Sub
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                        Exit Sub
                    End If
                End With

            ' Cancel keeps the form open and unchanged.
            Case System.Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The controller limits field lengths from sTableName, then fills the grid, year, period and
    ''' the four lookups before anything is cleared.
    ''' </summary>
    Private Sub Trx_AR_TemporaryDifference_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARTemporaryDifference
            .gf_SetMaxlengthVer2(Me, sTableName, Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
        End With
        ' In YEAR mode the period box is not where entry starts, so focus goes to the account
        ' lookup; other modes start at the period.
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' Only now do text changes count as user edits. gs_ClearForm then empties the lookups, and
        ' each emptied lookup runs gs_RefreshForm, which sets mblnDirty to Dirty; the line after
        ' the clear resets it.
        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_TemporaryDifference_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Checked at Shown, after Load. A user group without view rights for "MultiIncomeExp" gets
        ' the form closed straight away, which goes through FormClosing.
        If clsData.gf_ValidateAllowViewForm("MultiIncomeExp", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hides the code and RowNo columns in the lookup grid so the list shows only the readable
    ''' columns; the next two handlers do the same for location and department.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With cboLocation.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Location_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With cboDepartment.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Department_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Only the period lookup grid is relabelled and widened; no columns are hidden.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Hides the account code and RowNo columns, then labels and sizes the Code and Description
    ''' columns.
    ''' </summary>
    Private Sub cboItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboItem.DataCompleteBinding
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
    ''' All five lookups share one handler, so typing, clearing or picking in any of them reloads
    ''' the detail panel.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                        cboItem.TextChanged, cboBizSource.TextChanged, cboLocation.TextChanged, _
                        cboDepartment.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub
    ''' <summary>
    ''' Loads the detail panel only when all five lookups hold text; otherwise it hides and zeroes
    ''' the panel. It ends by setting mblnDirty to Dirty, so any lookup change leaves the form dirty
    ''' even when nothing has been typed.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sPeriodCode As String
        If blnDoubleClick = False Then
            ' Marks the writes below as not being user edits, unless a caller set blnDoubleClick
            ' to manage blnFormLoad itself.
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()
        If cboBizSource.Text.Trim <> "" And cboLocation.Text.Trim <> "" And _
            cboDepartment.Text.Trim <> "" And cboPeriod.Text.Trim <> "" And cboItem.Text.Trim <> "" Then
            ' Zeroes and hides the amounts first, so a combination with no stored row shows 0
            ' rather than the previous record's figures.
            gs_ClearFormDetail()
            pnlData.Visible = True
            ' The historical adjustment is shown in YEAR mode, and otherwise only for period "1".
            ' For example, period "3" in a non-YEAR mode keeps it hidden and at the "0" set by
            ' gs_ClearFormDetail.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            sPeriodCode = cboPeriod.Text
            With pclsTrxARTemporaryDifference
                ' Gets only the period text. sFinCode is tested right after this call to decide
                ' whether a stored record is read.
                .gf_RetrieveRecord(sFinCode, sPeriodCode, cboItem, cboBizSource, cboLocation, cboDepartment)
                iDeleteDirty = 0
                If sFinCode <> "" Then
                    ' Full read into the amount boxes. iDeleteDirty becomes 1 only if this read
                    ' reports success, so Delete is offered only for a record that was actually
                    ' loaded.
                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance) Then
                        iDeleteDirty = 1
                    End If
                End If
                ' Runs whether or not a record was found, so a new combination still shows what
                ' earlier periods bring forward.
                .gs_RetrieveBalBF(cboItem, cboBizSource, cboLocation, cboDepartment, sPeriodCode, txtBalanceBF)
            End With
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then
            blnFormLoad = False
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Shows the historical adjustment label and box together; gs_ClearFormDetail hides both again.
    ''' </summary>
    Private Sub gs_RefreshFormShowHistAdjControl()
        Me.lblHistoricalAdjustment.Visible = True
        Me.txtHistoricalAdjustment.Visible = True
    End Sub
    
    ''' <summary>
    ''' Empties the four non-period lookups, which runs gs_RefreshForm for each, then hides the
    ''' panel. The period and year are left to gf_IntializeForm.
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
    ''' Returns the panel to its resting state: hidden, historical adjustment hidden but editable,
    ''' and all three amounts at "0".
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        Me.lblHistoricalAdjustment.Visible = False
        With txtHistoricalAdjustment
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBalanceBF.Text = "0"
        txtClosingBalance.Text = "0"
    End Sub

    ''' <summary>
    ''' The summary grid's Add link. blnFormLoad stays True around the clear and reinitialisation so
    ''' they do not count as edits, then the form is marked clean and the details tab opens.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARTemporaryDifference
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
        End With
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Ignores double-clicks on an empty grid. Otherwise it takes the key from sCodeColumn of the
    ''' current row and saves that row index for Up/Down.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = CStr(dgvSummary.dgvData.CurrentRow.Cells.Item(sCodeColumn).Value)
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' Remembers the active summary filter so TabInfomation_Click can reapply it; the
        ' ".........." placeholder is not stored.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Fires whenever focus leaves the details tab, but prompts only when the tab strip itself has
    ''' focus and no close is under way. Yes saves through SaveNNew, No discards and resets, and
    ''' Cancel leaves everything as it was.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub
        If tabInfomation.Focused Then
            Dim dlgResult As System.Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = System.Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> System.Windows.Forms.DialogResult.Cancel Then
                With pclsTrxARTemporaryDifference
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the summary. A dirty form is sent straight back to the details tab, so unsaved
    ''' changes cannot be left this way.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARTemporaryDifference
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' With no stored filter the grid keeps whatever gf_IntializeForm loaded.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)
            ' Skips the first and last columns. Each string column's filter replaces the one
            ' before. The loop stops at the first column with MaxLength above 0 whose filtered
            ' view still has rows, and rebinds the grid to the table. A quote in the text is
            ' doubled, so a'b is searched as Like '%a''b%'.
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns.Item(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next

        Else
            ' Moving to the details tab only sets focus, clears the dirty flag and records the
            ' current filter label unless it shows the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboItem.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    ''' <summary>
    ''' Closes only after a successful save. Marking the form clean first means FormClosing finds no
    ''' pending changes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARTemporaryDifference
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is reset for a new entry and focus returns to the first
    ''' entry lookup. Any failure leaves the entered data in place.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARTemporaryDifference
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboItem.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' gf_DeleteInfo gets iDeleteDirty, which records whether a stored record is loaded. Only a Yes
    ''' answer deletes sFinCode; the form is then reset and the summary tab shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARTemporaryDifference
            If .gf_ValidateUserSecurities(False) Then
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = System.Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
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
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' Keeps tabpDetails_Leave quiet while the close dialog has focus.
        iClickTime = 1
        ' When the user answers Yes, SaveNClose saves and closes the form. Unless the user
        ' cancelled, the form is otherwise marked clean. iClickTime is always reset.
        Dim dlgResult As System.Windows.Forms.DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = System.Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> System.Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' gf_NavigateRecord asks about unsaved changes. Yes must save successfully before the form is
    ''' cleared and moved to the next row; any other answer moves without saving. A failed save
    ''' stays on the current record.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARTemporaryDifference
            If clsData.gf_NavigateRecord(mblnDirty) = System.Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance, Me.Name) Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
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
        End With
    End Sub

    ''' <summary>
    ''' Mirror of the Down button, moving one row up after the same save-or-discard choice.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARTemporaryDifference
            If clsData.gf_NavigateRecord(mblnDirty) = System.Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance, Me.Name) Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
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
        End With
    End Sub

    ''' <summary>
    ''' Stops at the first row, so with iCurRow 0 nothing happens. iCurRow moves only after a
    ''' successful load; if the load throws, sFinCode is restored and the error is reported.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow <= 0 Then Exit Sub
            sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow - 1).Cells.Item(sCodeColumn).Value)
            RetrieveFormData()
            mblnDirty = clsData.Modified.Clean
            iCurRow = iCurRow - 1
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the last row: with 5 grid rows, iCurRow 4 meets 4 &gt;= 5 - 1 and exits.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow >= dgvSummary.dgvData.Rows.Count - 1 Then Exit Sub
            sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow + 1).Cells.Item(sCodeColumn).Value)
            RetrieveFormData()
            mblnDirty = clsData.Modified.Clean
            iCurRow = iCurRow + 1
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads sFinCode into all lookups and amounts and marks a stored record as loaded for Delete;
    ''' callers set mblnDirty themselves.
    ''' </summary>
    Private Sub RetrieveFormData()
        pclsTrxARTemporaryDifference.gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtHistoricalAdjustment, txtClosingBalance)
        iDeleteDirty = 1
    End Sub

    '**DataTextChanged*****************
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHistoricalAdjustment.TextChanged, txtClosingBalance.TextChanged
        ' While blnFormLoad is True, values written by code do not mark the form dirty. Only edits made by the user do.
        If blnFormLoad Then Exit Sub
        ' A user edit also clears the error marks left by the last failed validation.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

End Class
