''' <summary>
''' Data-entry form for industrial adjustment allowances, keyed by financial period and business
''' source. It keeps the dirty state, the current summary row and the summary filter across tab
''' switches and navigation.
''' </summary>
Public Class Trx_AR_IndustrialAdjustmentAllowance
    Inherits bsForm
    Dim pclsTrxARIndustrialAdjustmentAllowance As New clsTrxARIndustrialAdjustmentAllowance

    'Local variable(s) to hold property value(s)
    Private mblnDirty As clsData.Modified
    Private sFinCode As String = ""
    Private iCurRow As Integer
    Private iClickTime As Integer
    Private iDeleteDirty As Integer

    Private blnFormLoad As Boolean = True
    Private blnDoubleClick As Boolean = True

    Private dsData As New DataGridView
    Private lFilter As String
    Private dtTable As DataTable


#Region "Form Closing Event"
    Private Sub Trx_AR_IndustrialAdjustmentAllowance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This event occurs when the form is closed. Calls the routine clsData.gf_CloseForm2()
        ' to check for saving of records before exiting from the form.

        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                Select Case True
                    Case pclsTrxARIndustrialAdjustmentAllowance.gf_ValidateUserSecurities(True)
                        If Not pclsTrxARIndustrialAdjustmentAllowance.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            iClickTime = 0
                            e.Cancel = True
                            Exit Sub
                        End If

                        If pclsTrxARIndustrialAdjustmentAllowance.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
                            mblnDirty = clsData.Modified.Clean
                        Else
                            iClickTime = 0
                            ' Cancelling on a failed save keeps the form open with the unsaved
                            ' data. DialogResult.No falls through and closes without saving.
                            e.Cancel = True
                        End If
                    Case Else
                        iClickTime = 0
                        e.Cancel = True
                        Exit Sub
                End Select
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
                Exit Sub
        End Select
    End Sub

#End Region

#Region "Form Load Event"
    Private Sub Trx_AR_IndustrialAdjustmentAllowance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This event occurs when the form is loaded before it is displayed.
        ' Routines for setting the maximum textbox length and initializing the form
        ' are called here.

        With pclsTrxARIndustrialAdjustmentAllowance
            .gf_SetMaxlengthVer2(Me, "Trx_AR_IndustrialAdjustmentAllowance", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            ' In year-based entry the Save & New button is hidden.
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False    'form finish loading
        blnDoubleClick = False

        ' gs_ClearForm sets cboBizSource.Text, which raises gs_RefreshForm and marks the form
        ' dirty. For that reason the Clean reset on the next line must stay after this call.
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub
#End Region

#Region "Form Shown"
    Private Sub Trx_AR_IndustrialAdjustmentAllowance_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Check for User Access Rights
        If Not clsData.gf_ValidateAllowViewForm("MultiTaxIncentive", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Overide Control Events"
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        'Hide lookup columns
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' The code and RowNo columns are kept in the lookup data but hidden from the user.
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        'Set lookup columns
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        ' This event trigger when a value is selected from the drop down of cboPeriod
        ' or cboBizSource list or it values were changed.
        ' This procedure calls the gs_RefreshForm() subroutine which clears, retrieves and
        ' calculates the summary information for the current account.
        gs_RefreshForm()
    End Sub
#End Region

#Region "Refresh Form and Clear Form"
    Private Sub gs_RefreshForm()
        ' This routine clears, retrieves and calculates the summary information 
        ' for the current account.
        Dim sFinPeriod As String

        ' During RetrieveFormData, blnDoubleClick is True, so the caller keeps control of
        ' blnFormLoad. This routine must not reset blnFormLoad to False halfway through a
        ' retrieve.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If


        mdiMain.ErrorProvider.Clear()

        'check whether business source combobox is selected and populate the summary information
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True

            'Change Historical Adjustment for Year data entry
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                gs_RefreshFormShowHistAdjControl()
            End If

            sFinPeriod = cboPeriod.Text
            With pclsTrxARIndustrialAdjustmentAllowance
                'Allow Cumulative Amount for Historical Adjustment
                .gf_RetrieveRecord(sFinCode, sFinPeriod, cboBizSource)

                ' A non-empty sFinCode means a saved record exists; iDeleteDirty is passed to
                ' gf_DeleteInfo when Delete is clicked.
                If Not sFinCode = "" Then
                    iDeleteDirty = 1
                Else
                    iDeleteDirty = 0
                End If

                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sFinPeriod, txtNetAdjIncome, txtBalanceBF, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtBFCurrent, txtBFAmtForfeited, txtBFUtilised, txtRemarks)
            End With

            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If

        'Set the form is finish loading
        If blnDoubleClick = False Then
            blnFormLoad = False
        End If
        ' Every lookup text change marks the form dirty, even when the form is only cleared.
        ' Callers that load or clear a record set mblnDirty back to Clean after this runs.
        mblnDirty = clsData.Modified.Dirty
    End Sub


    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub

    Private Sub gs_ClearForm()
        'Clear Form Detail
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""
        gs_ClearFormDetail()
    End Sub

    Private Sub gs_ClearFormDetail()
        'Clear Form Detail
        pnlData.Visible = False

        txtNetAdjIncome.Text = "0"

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

        txtBFAmtForfeited.Text = "0"
        txtCurrentAmtForfeited.Text = "0"
        txtTotalAmtForfeited.Text = "0"

        txtTotal2.Text = "0"


        txtBFUtilised.Text = "0"
        txtUtilised.Text = "0"
        ' txtTotalUtilised is cleared to empty rather than "0". ps_ComputeTotal writes it again on
        ' the next refresh.
        txtTotalUtilised.Text = ""

        txtBalanceCF.Text = "0"

        txtRemarks.Text = ""

    End Sub

#End Region

#Region "Summary Form event"
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        'Perform dialog
        blnFormLoad = True
        With pclsTrxARIndustrialAdjustmentAllowance
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Perform dialog
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_IndustrialAdjAllowance_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True

        RetrieveFormData()

        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        ' The record was just loaded from the database, so it starts Clean even though the lookups
        ' marked it dirty during the retrieve.
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' tabInfomation.Focused is used to detect that the details tab was left by clicking the tab
    ''' header. Choosing Yes saves through Save &amp; New; any other answer discards the details.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub
        If tabInfomation.Focused Then
            Dim dlgResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> DialogResult.Cancel Then
                With pclsTrxARIndustrialAdjustmentAllowance
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARIndustrialAdjustmentAllowance
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            ' ".........." in the filter label is treated the same as no filter.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else
                dtTable = dgvSummary.dgvData.DataSource
                ' The first and the last column are skipped. Each string column overwrites
                ' RowFilter, and the loop stops at the first column with MaxLength > 0 whose
                ' filter leaves rows. Doubling single quotes keeps the RowFilter expression well
                ' formed.
                For i As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(i).DataType.Equals(GetType(System.String)) Then
                        dtTable.DefaultView.RowFilter = dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If
                    If dtTable.Columns(i).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Else
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean

            ' lFilter is replaced only when the summary label holds a real filter, so the filter
            ' captured on double-click is kept otherwise.
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

#End Region

#Region "Toolbar Click Event"
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        ' This event occurs when the "Save & Close" button on the toolbar is clicked.
        ' It checks the user access right to save, validates the data, saves the data
        ' by calling the routine gf_SaveRecord() and closes the form.

        With pclsTrxARIndustrialAdjustmentAllowance
            Select Case True
                Case .gf_ValidateUserSecurities(True)
                    If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        Exit Sub
                    End If

                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                Case Else
                    Exit Sub
            End Select
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        ' This event occurs when the "Save & New" button on the toolbar is clicked.
        ' It checks the user access right to save, validates the data, saves the data
        ' by calling the routine gf_SaveRecord() and clears the form for a new record.

        With pclsTrxARIndustrialAdjustmentAllowance
            Select Case True
                Case .gf_ValidateUserSecurities(True)
                    If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then Exit Sub

                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                Case Else
                    Exit Sub
            End Select
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        ' This event occurs when the "Delete" button on the toolbar is clicked.
        ' It calls the routine gf_DeleteRecord() to delete the current record
        ' and redirects to the Summary tab.

        With pclsTrxARIndustrialAdjustmentAllowance
            Select Case True
                ' Delete checks gf_ValidateUserSecurities with False, while the save paths pass
                ' True.
                Case .gf_ValidateUserSecurities(False)
                    ' Only Yes deletes. No and Cancel leave the record and the tab unchanged.
                    Select Case clsData.gf_DeleteInfo(iDeleteDirty, False)
                        Case DialogResult.Yes
                            If .gf_DeleteRecord(sFinCode, Me.Name) = True Then
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                                mblnDirty = clsData.Modified.Clean
                                tabInfomation.SelectTab("tabpSummary")
                                If gTransactionYearType = "YEAR" Then
                                    cboBizSource.Focus()
                                Else
                                    cboPeriod.Focus()
                                End If
                            End If
                        Case DialogResult.No

                        Case DialogResult.Cancel

                    End Select
            End Select
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' This event occurs when the "Close" button on the toolbar is clicked.
        ' It calls the routine clsData.gf_CloseForm() to check for saving and calls
        ' the routine tlbBsForm_ToolBarbtnSaveNClose_Click() if necessary.

        iClickTime = 1
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub


    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        ' This event occurs when the "Down" button on the toolbar is clicked.
        ' It calls the routine clsData.gf_NavigateRecord() to check for saving.
        ' If the user clicks "Yes", the data is validated and the record is saved by
        ' calling the routine gf_SaveRecord(). The form is then populated with the
        ' next record in the DataGridView dgvSummary.

        With pclsTrxARIndustrialAdjustmentAllowance
            Select Case clsData.gf_NavigateRecord(mblnDirty)
                Case DialogResult.Yes
                    Select Case True
                        Case .gf_ValidateUserSecurities(True)
                            If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then Exit Sub

                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
                                ' blnFormLoad stays True across clearing and loading, so the
                                ' programmatic text changes neither mark the form dirty nor clear
                                ' the ErrorProvider.
                                blnFormLoad = True
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                                NavigateDown()
                                blnFormLoad = False
                                If gTransactionYearType = "YEAR" Then
                                    cboBizSource.Focus()
                                Else
                                    cboPeriod.Focus()
                                End If
                            End If
                        Case Else
                            Exit Sub
                    End Select
                Case Else
                    ' Choosing No or Cancel moves on without saving, and the unsaved edits are
                    ' dropped.
                    blnFormLoad = True
                    NavigateDown()
                    blnFormLoad = False
                    If gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
            End Select
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        ' This event occurs when the "UP" button on the toolbar is clicked.
        ' It calls the routine clsData.gf_NavigateRecord() to check for saving.
        ' If the user clicks "Yes", the data is validated and the record is saved by
        ' calling the routine gf_SaveRecord(). The form is then populated with the
        ' previous record in the DataGridView dgvSummary.

        With pclsTrxARIndustrialAdjustmentAllowance
            Select Case clsData.gf_NavigateRecord(mblnDirty)
                Case DialogResult.Yes
                    Select Case True
                        Case .gf_ValidateUserSecurities(True)
                            If Not .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then Exit Sub

                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
                                blnFormLoad = True
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                                NavigateUp()
                                blnFormLoad = False
                                If gTransactionYearType = "YEAR" Then
                                    cboBizSource.Focus()
                                Else
                                    cboPeriod.Focus()
                                End If
                            End If
                        Case Else
                            Exit Sub
                    End Select
                Case Else
                    blnFormLoad = True
                    NavigateUp()
                    blnFormLoad = False
                    If gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
            End Select
        End With
    End Sub

    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            ' iCurRow is changed only after RetrieveFormData returns. If an exception is reported
            ' here, the row index stays on the last record that loaded.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_IndustrialAdjAllowance_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            ' The last row index is Rows.Count - 1, so Down does nothing on the final row.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_IndustrialAdjAllowance_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


    Private Sub RetrieveFormData()
        'Retrieve Data 
        blnDoubleClick = True
        With pclsTrxARIndustrialAdjustmentAllowance
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) = True Then
                Call ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub
#End Region

#Region "Other control Text changed event"
    ''' <summary>
    ''' Only the four amount boxes a user can type into are handled here. The computed boxes written
    ''' by ps_ComputeTotal are not listed, so recomputing never re-enters this handler.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUtilised.TextChanged, txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, txtHistoricalAdjustment.TextChanged
        ' This event occurs when some of the summary fields in the form are changed.
        ' It calls the routine ps_ComputeTotal() to recompute the totals.

        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: txtCurrentTotal and txtTotalAmtForfeited are written first and then read back
    ''' as text for txtTotal2, and txtTotal and txtTotal2 are read back for Balance C/F. Example:
    ''' historical 100 + balance B/F 500 gives total 600; current 200 + 300 = 500; forfeited 50 + 0
    ''' = 50; txtTotal2 = 450; utilised 100 + 150 = 250; Balance C/F = 600 + 450 - 250 = 800.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dAmt As Double

        'Total Allowable Item
        dAmt = IsDBNumberNull(txtHistoricalAdjustment.Text) + IsDBNumberNull(txtBalanceBF.Text)
        txtTotal.Text = clsExtended.FormatNumber(dAmt, False)

        'Current Year IAA on qualifying Purchases
        dAmt = IsDBNumberNull(txtBFCurrent.Text) + IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = clsExtended.FormatNumber(dAmt, False)

        'Less : Amount Forfeited
        dAmt = IsDBNumberNull(txtBFAmtForfeited.Text) + IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = clsExtended.FormatNumber(dAmt, False)

        'Total Income Qualifying For IAA utilised for qualifying purchase
        dAmt = IsDBNumberNull(txtCurrentTotal.Text) - IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = clsExtended.FormatNumber(dAmt, False)

        'IAA Utilised
        dAmt = IsDBNumberNull(txtBFUtilised.Text) + IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = clsExtended.FormatNumber(dAmt, False)

        'Balance CF
        dAmt = IsDBNumberNull(txtTotal.Text) + IsDBNumberNull(txtTotal2.Text) - IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dAmt, False)
    End Sub

    Private Sub txtRemarks_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtRemarks.TextChanged
        ' This event occurs when some of the text in the Remarks textbox is changed.
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub
#End Region

End Class
