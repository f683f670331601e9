' Edits the stored historical adjustment and current amounts for one business source and period,
' and shows the brought-forward, total and carried-forward balances beside them, with a summary
' grid tab and a details tab. Filling both lookups runs gs_RefreshForm, which asks the helper
' class for the record key in sFinCode and the balances, then ps_ComputeTotal derives the totals.
' Toolbar actions check security and input, save or delete through the same helper, then reset the
' form by calling gf_ClearFormVer2, gf_IntializeForm and gs_ClearForm in that order. Shared flags
' link the handlers: blnFormLoad stops code-driven edits from marking the form dirty,
' blnDoubleClick keeps gs_RefreshForm from toggling that flag during retrieval, iClickTime mutes
' the tab-leave prompt while closing, and iCurRow tracks the grid row for up/down navigation.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DrateTix
Imports FMergeWizard
Imports System.Data


Public Class Trx_AR_DefferedTaxAssetsNotRecog
    Inherits bsForm

    ''' <summary>
    ''' Helper that does all validation, retrieval, saving and deletion for this form; every toolbar
    ''' path goes through this one instance.
    ''' </summary>
    Dim pclsTrxARDefferedTaxAssetsNotRecog As New clsTrxARDefferedTaxAssetsNotRecog
    ''' <summary>
    ''' Unsaved-edit state; set Dirty by user edits and gs_RefreshForm, and reset to Clean after
    ''' each load, save, delete or discard.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record on screen; empty means a new, unsaved entry, and it is passed to
    ''' validation, save and delete.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Grid index of the record last opened or navigated to; gs_ClearForm does not reset it, so
    ''' up/down continue from this row after a save.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so tabpDetails_Leave skips its unsaved-changes prompt;
    ''' reset to 0 when the close is cancelled or the close button finishes.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 once a stored record is loaded and 0 after a clear; handed to clsData.gf_DeleteInfo for
    ''' the delete prompt.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' Starts True so text changes raised during Load do not mark the form dirty; code sets it True
    ''' around any programmatic fill.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' Starts True so the gs_RefreshForm calls raised during Load leave blnFormLoad alone;
    ''' RetrieveFormData sets it True for the same reason.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary-grid filter text, reapplied when the user returns to the summary tab;
    ''' ".........." is treated as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    ''' <summary>
    ''' Runs on every close path; Cancel, a failed security check, failed validation or a failed
    ''' save all cancel the close, and iClickTime goes back to 0 so tab-leave prompts work again.
    ''' </summary>
    Private Sub Trx_AR_DefferedTaxAssetsNotRecog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iRes As MsgBoxResult
        iClickTime = 1
        iRes = clsData.gf_CloseForm2(Me, mblnDirty)

        Select Case iRes
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
            Case MsgBoxResult.Yes
                With pclsTrxARDefferedTaxAssetsNotRecog
                    If .gf_ValidateUserSecurities(True) = False Then
                        iClickTime = 0
                        e.Cancel = True
                    Else
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) = True Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, Me.Name) = True Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Field initialisers keep blnFormLoad and blnDoubleClick True through set-up, so lookup text
    ''' events fired here neither toggle the load flag nor mark edits; both are cleared before the
    ''' final clear and Clean reset.
    ''' </summary>
    Private Sub Trx_AR_DefferedTaxAssetsNotRecog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARDefferedTaxAssetsNotRecog
            Call .gf_SetMaxlengthVer2(Me, "Trx_AR_DefferedTaxAssetsNotRecog", Nothing)
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' In YEAR mode only the business source needs choosing and Save & New is hidden; otherwise
        ' the user starts at the period lookup.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_DefferedTaxAssetsNotRecog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs after the form is displayed and closes it when the user's group may not view it.
        Dim blnAllowViewForm As Boolean = clsData.gf_ValidateAllowViewForm("MultiAssetEquity", clsData.UserGroupId, False)

        If blnAllowViewForm = False Then
            Me.Close()
        End If
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        ' Hides the code and row-number columns in the business source lookup grid, leaving the
        ' descriptive columns visible.
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With


    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Either lookup changing reloads the details, so a record appears as soon as both a business
    ''' source and a period are filled.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        Call gs_RefreshForm()
    End Sub

#Region "Form Global Function"

    ''' <summary>
    ''' Reloads the details from the current lookup values, or clears them if either is blank. It
    ''' ends by marking the form Dirty, so callers that want a clean state reset mblnDirty
    ''' afterwards, as the load, tab, double-click and navigation handlers do.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sFiscalMonth As String

        ' Only takes ownership of blnFormLoad when not inside RetrieveFormData, so nested calls
        ' leave the caller's setting in place.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If

        mdiMain.ErrorProvider.Clear()

        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            Call gs_ClearFormDetail()
            pnlData.Visible = True

            ' The historical adjustment stays hidden after gs_ClearFormDetail except in YEAR mode
            ' or period "1"; for example, period "2" in monthly mode keeps it hidden.
            If gTransactionYearType = "YEAR" Then gs_RefreshFormShowHistAdjControl() Else If cboPeriod.Text = "1" Then gs_RefreshFormShowHistAdjControl()

            sFiscalMonth = cboPeriod.Text
            With pclsTrxARDefferedTaxAssetsNotRecog
                .gf_RetrieveRecord(sFinCode, sFiscalMonth, cboBizSource)

                ' A non-empty key after retrieval means a stored record exists and can be deleted.
                If sFinCode <> "" Then
                    iDeleteDirty = 1
                End If

                ' Fills the historical adjustment, brought-forward, brought-forward current and
                ' current fields while blnFormLoad is True, so these writes do not count as user
                ' edits.
                Call .gs_RetrieveRecordIncludeBalBF(cboBizSource, sFiscalMonth, txtHistoricalAdjustment, txtBalanceBF, txtBFCurrent, txtCurrent)
            End With
            Call ps_ComputeTotal()
        Else
            Call gs_ClearFormDetail()
        End If

        If blnDoubleClick = False Then
            blnFormLoad = False
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub

    ''' <summary>
    ''' Returns to a new-entry state: no key, nothing to delete, business source reset through
    ''' ReturnID, and details cleared.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.ReturnID("system", "Code")

        Call gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Hides the detail panel and zeroes every amount; txtHistoricalAdjustment is also made
    ''' editable again in case retrieval had locked it.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        lblHistoricalAdjustment.Visible = False
        With txtHistoricalAdjustment
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBalanceBF.Text = "0"
        txtTotal.Text = "0"
        txtBFCurrent.Text = "0"
        txtCurrent.Text = "0"
        txtCurrentTotal.Text = "0"
        txtBalanceCF.Text = "0"
    End Sub

    ''' <summary>
    ''' Starts a new entry from the summary tab; blnFormLoad is held True while the helper
    ''' reinitialises the controls so those changes are not treated as edits.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxARDefferedTaxAssetsNotRecog
            Call .gf_ClearFormVer2(Me)
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            Call gs_ClearForm()
        End With

        blnFormLoad = False

        ' In YEAR mode no period is chosen, so the details are refreshed at once from the default
        ' business source.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            gs_RefreshForm()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = clsData.Modified.Clean

        tabInfomation.SelectTab("tabpDetails")
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' Ignores double-clicks on an empty grid; otherwise loads the clicked row's key and
        ' remembers its index for navigation.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_DeferTax_AssetNotRecog_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()

        ' Saves the grid's current filter text so the summary tab can reapply it later, unless it
        ' is empty or the ".........." placeholder.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skips the prompt while a close is already under way, because the close handlers ask the
        ' user themselves.
        If iClickTime = 1 Then Exit Sub

        If tabInfomation.Focused Then
            Dim dlgCloseResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
                ' Yes saves through Save & New; Cancel keeps the edits; any other answer discards
                ' the edits by reinitialising the form.
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
                With pclsTrxARDefferedTaxAssetsNotRecog
                    Call .gf_ClearFormVer2(Me)
                    Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                gs_ClearForm()
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim iCol As Integer

        ' Index 0 is the summary tab; leaving the details with unsaved edits sends the user back
        ' to the details tab instead.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARDefferedTaxAssetsNotRecog
                Call .gf_ClearFormVer2(Me)
                Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            gs_ClearForm()
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' Reapplies the saved filter to the grid's DataTable view, skipping the first and last
            ' columns. Each string column in turn gets a LIKE filter with quotes doubled (A'B
            ' becomes '%A''B%'), and the loop stops at the first column with a MaxLength whose
            ' filter matches rows; if none match, the last string column's filter stays applied.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = dgvSummary.dgvData.DataSource
            For iCol = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(iCol).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCol).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(iCol).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Moving to the details tab refreshes at once in YEAR mode, then marks the form Clean
            ' because gs_RefreshForm leaves it Dirty.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                gs_RefreshForm()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub

            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    ''' <summary>
    ''' Closes only after security, validation and save all succeed; marking Clean first lets the
    ''' FormClosing handler see no unsaved edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARDefferedTaxAssetsNotRecog
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is reset for a new entry; a failure at any step leaves the
    ''' edits on screen.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARDefferedTaxAssetsNotRecog
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, Me.Name) = True Then
                        Call .gf_ClearFormVer2(Me)
                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        mblnDirty = clsData.Modified.Clean

                        If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARDefferedTaxAssetsNotRecog
            ' Delete checks security with False rather than the True used for saving, then asks
            ' for confirmation before removing sFinCode's record and returning to the summary tab.
            If .gf_ValidateUserSecurities(False) = True Then
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) = True Then
                        Call .gf_ClearFormVer2(Me)
                        Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' iClickTime is raised for the whole close so the tab-leave prompt stays silent. Yes saves and
    ''' closes; any answer other than Cancel discards by marking the form Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgCloseResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARDefferedTaxAssetsNotRecog
            ' A Yes answer saves before moving and a failed save blocks the move; any other answer
            ' moves without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, Me.Name) = True Then
                            blnFormLoad = True
                            Call .gf_ClearFormVer2(Me)
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateDown()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARDefferedTaxAssetsNotRecog
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, Me.Name) = True Then
                            blnFormLoad = True
                            Call .gf_ClearFormVer2(Me)
                            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateUp()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateUp()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the grid row above iCurRow; at row 0 nothing changes.
    ''' </summary>
    Private Sub NavigateUp()

        Dim sPrevFinCode As String = sFinCode
        Try

            ' iCurRow is decremented only after the row's record has been retrieved; any exception
            ' is reported and leaves the position unchanged.
            If iCurRow > 0 Then
                sFinCode = CType(dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_DeferTax_AssetNotRecog_Code").Value, String)
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If

        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()

        Dim sPrevFinCode As String = sFinCode
        Try

            ' Only moves while a row exists below; with 5 rows and iCurRow 4 the check 4 < 4 fails
            ' and the position stays put. As with NavigateUp, iCurRow changes only after a
            ' successful retrieval.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = CType(dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_DeferTax_AssetNotRecog_Code").Value, String)
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If

        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record for sFinCode with blnDoubleClick True, so any lookup text change raised by
    ''' retrieval reaches gs_RefreshForm without it toggling blnFormLoad; totals are computed and
    ''' the details refreshed only when retrieval reports success.
    ''' </summary>
    Private Sub RetrieveFormData()
        Dim blnRecord As Boolean
        blnDoubleClick = True
        With pclsTrxARDefferedTaxAssetsNotRecog
            blnRecord = .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource)

            If blnRecord = True Then
                Call ps_ComputeTotal()
                gs_RefreshForm()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only the two user-editable amounts mark the form dirty and recompute totals; the computed
    ''' boxes have no handler, so ps_ComputeTotal cannot trigger itself.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrent.TextChanged, txtHistoricalAdjustment.TextChanged
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()

            Call ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Total = historical adjustment + balance B/F, current total = B/F current + current, balance
    ''' C/F = total + current total. For example, 100 + 500 = 600 and 50 + 25 = 75 give 675. The
    ''' last step reads back the formatted text just written rather than the raw doubles.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblTotal As Double

        dblTotal = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text) + clsExtended.IsDBNumberNull(txtBalanceBF.Text)
        txtTotal.Text = clsExtended.FormatNumber(dblTotal, False)

        dblTotal = clsExtended.IsDBNumberNull(txtBFCurrent.Text) + clsExtended.IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = clsExtended.FormatNumber(dblTotal, False)

        dblTotal = clsExtended.IsDBNumberNull(txtTotal.Text) + clsExtended.IsDBNumberNull(txtCurrentTotal.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dblTotal, False)

    End Sub

#End Region


End Class
