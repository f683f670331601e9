' Windows Forms screen for one business source and period: it loads a record and its
' brought-forward figures, lets the user edit four amounts, recomputes the derived totals, and
' saves, deletes or steps through the rows of the summary grid. Persistence, validation and
' security checks all go through pclsTrxARUtilisationCA, which receives the controls themselves
' rather than their values. sFinCode holds the loaded record's key, and iCurRow is its position in
' dgvSummary. mblnDirty records whether there are unsaved edits and drives the prompts on closing,
' navigating and switching tabs. blnFormLoad and blnDoubleClick stop the TextChanged handlers from
' treating programmatic fills as user edits.
Option Strict Off

Imports FMergeControl.clsExtended
Imports FMergeExtension.clsExtension
Imports LanleTor.clsSecurity
Imports FMergeWizard.clsGenerate
Imports FMergerReport.clsReportExtension
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports VB = Microsoft.VisualBasic


Public Class Trx_AR_UtilisationCA

    ''' <summary>
    ''' Every security check, validation, save, retrieve and delete in this form goes through this
    ''' object.
    ''' </summary>
    Private pclsTrxARUtilisationCA As New clsTrxARUtilisationCA
    ''' <summary>
    ''' Clean or Dirty. The close, navigate and tab handlers read it to decide whether to prompt
    ''' before discarding the current entry.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Used only by the transfer listing button.
    ''' </summary>
    Private pclsRptARTransferCA As New clsRptARTransferCA

    ''' <summary>
    ''' Key of the record on screen, with "" meaning a new entry. It is passed to validate, save and
    ''' delete, and gs_RefreshForm reads it after the retrieve call to tell whether a record exists.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' iCurRow is the summary grid row used by up/down navigation. iClickTime is 1 while a close is
    ''' running, so the tab Leave prompt is skipped. iDeleteDirty is 1 only when a stored record is
    ''' loaded and is passed to the delete confirmation.
    ''' </summary>
    Dim iCurRow, iClickTime, iDeleteDirty As Integer
    ''' <summary>
    ''' True while code is filling controls, so DataTextChanged neither marks the form dirty nor
    ''' recomputes. It starts True so that the setup done in Load does not count as an edit.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only inside RetrieveFormData. While it is set, gs_RefreshForm leaves blnFormLoad to the
    ''' caller instead of toggling it.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Filter text captured from the summary grid label. Both "" and the placeholder ".........."
    ''' mean no filter.
    ''' </summary>
    Dim lFilter As String
    ''' <summary>
    ''' Working reference to the summary grid's source, used when the filter is reapplied.
    ''' </summary>
    Dim dtTable As DataTable


#Region " Inherited Events "

    ''' <summary>
    ''' iClickTime is set first so that the tabpDetails Leave handler, which can fire during a
    ''' close, does not prompt a second time. When a close prompt is answered Yes, the record must
    ''' pass the security check, validation and save in that order; a failure at any step cancels
    ''' the close and resets iClickTime.
    ''' </summary>
    Private Sub Trx_AR_UtilisationCA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1

        Select Case gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes

                With pclsTrxARUtilisationCA

                    If .gf_ValidateUserSecurities(True) Then

                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod _
                                                    , cboBizSource _
                                                    , txtHistBalanceBFAdj _
                                                    , txtNetBalancing _
                                                    , txtIA _
                                                    , txtAA _
                                                    , txtCurrentCAForfeited _
                                                    , txtCurrentCAUtilised _
                                                    , txtCurrentIBA _
                                                    , Me.Name) Then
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

            ' No lets the form close with the unsaved entry discarded.
            Case Windows.Forms.DialogResult.No

            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True

        End Select

    End Sub

    ''' <summary>
    ''' Lookups and the summary grid are initialised before focus is set. Focus goes to the control
    ''' that matches the global year type.
    ''' </summary>
    Private Sub Trx_AR_UtilisationCA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With pclsTrxARUtilisationCA
            .gf_SetMaxlengthVer2(Me, "Trx_AR_UtilisationCA", Nothing)

            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            ' In YEAR mode the Save & New toolbar button is hidden.
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        '' ''Put this variable to false when finish binding form.
        blnFormLoad = False
        blnDoubleClick = False
        Call gs_ClearForm()

        ' gs_ClearForm blanks cboBizSource, which fires gs_RefreshForm, and that method always
        ' ends by setting Dirty. The flag must therefore be reset here, or the freshly opened form
        ' would prompt on close.
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' The view permission is checked after the form is displayed. Closing here runs FormClosing
    ''' while the form is still clean.
    ''' </summary>
    Private Sub Trx_AR_UtilisationCA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If Not gf_ValidateAllowViewForm("MultiUtiliseCA", UserGroupId, False) Then
            Me.Close()
        End If


    End Sub

#End Region



#Region " Form Events "

    ''' <summary>
    ''' Hides the key and row-number columns in the business source lookup once its grid is bound.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Relabels and widens the FiscalMonth column in the period lookup.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Both lookups share this handler. Text set by code, such as the clear in gs_ClearForm, also
    ''' triggers a refresh.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' The data panel is shown and loaded only when both lookups hold text. Otherwise the details
    ''' are zeroed and the panel hidden.
    ''' </summary>
    Private Sub gs_RefreshForm()

        ' Outside RetrieveFormData, blnFormLoad is raised so that the text box assignments below
        ' do not fire DataTextChanged as edits.
        If (Not blnDoubleClick) Then blnFormLoad = True
        Dim sFiscalMonth As String
        mdiMain.ErrorProvider.Clear()

        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            ' The details are cleared first, which also hides the historical adjustment controls.
            ' The next step re-shows them only in YEAR mode or when the period text is exactly
            ' "1".
            gs_ClearFormDetail()
            pnlData.Visible = True

            If (gTransactionYearType = "YEAR") Then
                gs_RefreshFormShowHistAdjControl()
            Else
                If (cboPeriod.Text = "1") Then
                    gs_RefreshFormShowHistAdjControl()
                End If

            End If
            sFiscalMonth = cboPeriod.Text
            With pclsTrxARUtilisationCA
                ' The retrieve call fills sFinCode. A non-empty result means a stored record
                ' exists, which makes it deletable.
                .gf_RetrieveRecord(sFinCode, sFiscalMonth, cboBizSource)
                If sFinCode <> "" Then
                    iDeleteDirty = 1
                Else
                    iDeleteDirty = 0
                End If
                ' Loads the brought-forward and current figures into the text boxes, and the
                ' totals are then derived from them.
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sFiscalMonth, txtCABF, txtHistBalanceBFAdj, txtNetBalancing, txtIA, txtAA, txtBFCAForfeited, txtCurrentCAForfeited, txtBFCAUtilised, txtCurrentCAUtilised, txtBFIBA, txtCurrentIBA, txtNetAdjIncome, txtTransferCA)

            End With
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()


        End If
        If (Not blnDoubleClick) Then blnFormLoad = False
        ' This is set unconditionally, even when a lookup is blank. Every caller that clears the
        ' form therefore sets Clean again afterwards.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistBalanceBFAdj.Visible = True
        txtHistBalanceBFAdj.Visible = True
    End Sub

    ''' <summary>
    ''' Blanking cboBizSource triggers gs_RefreshForm through TextChanged. With one lookup empty,
    ''' that call only clears the details.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""

        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' The Integer 0 becomes the text "0" under Option Strict Off. The four boxes handled by
    ''' DataTextChanged raise it here unless blnFormLoad is already set.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False

        txtNetAdjIncome.Text = 0
        lblHistBalanceBFAdj.Visible = False
        ' The historical adjustment box is hidden and reset to editable. gs_RefreshForm decides
        ' whether it is shown again.
        With txtHistBalanceBFAdj
            .Visible = False
            .Text = 0
            .Enabled = True
            .ReadOnly = False
        End With
        txtCABF.Text = 0
        txtNetBalancing.Text = 0
        txtIA.Text = 0
        txtAA.Text = 0
        txtTransferCA.Text = 0

        txtBFCAForfeited.Text = 0
        txtCurrentCAForfeited.Text = 0
        txtTotalCAForfeited.Text = 0

        txtSubTotal.Text = 0

        txtBFCAUtilised.Text = 0
        txtCurrentCAUtilised.Text = 0
        txtTotalCAUtilised.Text = 0

        txtBFIBA.Text = 0
        txtCurrentIBA.Text = 0
        txtTotalIBA.Text = 0

        txtBalCF.Text = 0

    End Sub

#End Region


#Region " DataGridView EVENTS "

    ''' <summary>
    ''' Starts a new entry from the summary grid's add label. The form is cleared and the lookups
    ''' reinitialised under blnFormLoad, then marked clean and switched to the details tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        blnFormLoad = True

        With pclsTrxARUtilisationCA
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

#End Region

    ''' <summary>
    ''' Loads the selected summary row into the details tab and remembers its index for up/down
    ''' navigation.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub

        Else
            ' The row's Fin_AR_UtilisationCA_Code becomes the key that RetrieveFormData loads.
            sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_UtilisationCA_Code").Value
            iCurRow = dgvSummary.dgvData.CurrentRow.Index

            '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
            blnFormLoad = True
            RetrieveFormData()
            '' ''Put this variable to false when finish binding form.
            blnFormLoad = False

            tabInfomation.SelectTab("tabpDetails")

            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

            '' ''Get filter info
            If Not dgvSummary.lblFilter.Text = "" Then
                If Not dgvSummary.lblFilter.Text = ".........." Then
                    lFilter = dgvSummary.lblFilter.Text
                End If
            End If
            iDeleteDirty = 1
            mblnDirty = clsData.Modified.Clean
        End If

    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave


        ' A close in progress has already prompted the user, so the tab change does not prompt
        ' again.
        If (iClickTime = 1) Then Exit Sub

        ' Only when the tab header has focus, meaning the user is switching tabs. Yes saves
        ' through Save & New; Cancel keeps the entry; otherwise it is discarded.
        If tabInfomation.Focused Then
            Dim dlgResult As Windows.Forms.DialogResult = gf_CloseForm(mblnDirty)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
                blnFormLoad = True
                With pclsTrxARUtilisationCA
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                blnFormLoad = False
                mblnDirty = clsData.Modified.Clean
            End If

        End If

    End Sub

    ''' <summary>
    ''' Index 0 is the summary tab. With unsaved edits the user is sent back to the details tab.
    ''' Otherwise the entry is discarded and the remembered filter is reapplied to the grid.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            blnFormLoad = True
            With pclsTrxARUtilisationCA
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With

            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean


            ''To filter the result when user clicks back to the Summary tab
            iDeleteDirty = 0
            ' Nothing is reapplied when no filter was captured, and the grid keeps its current
            ' view.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else

                dtTable = dgvSummary.dgvData.DataSource
                ' Columns 1 to Count-2 are tried, so the first and last columns are never
                ' filtered. Each string column replaces RowFilter with a LIKE match, with single
                ' quotes doubled; for example, a filter of AB'C becomes Like '%AB''C%'.
                For Col As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(Col).DataType.Equals(GetType(String)) Then
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(Col).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If

                    ' Only a column with a set MaxLength can stop the loop, which DataColumn
                    ' leaves at -1 unless set. The loop stops at the first such column whose
                    ' filtered view still has rows.
                    If dtTable.Columns(Col).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then

                            dgvSummary.dgvData.DataSource = dtTable

                            Exit For
                        End If
                    End If
                Next
            End If

        Else
            ' The details tab was clicked. Focus follows the year type, and the filter label is
            ' captured unless it shows the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else

                lFilter = dgvSummary.lblFilter.Text
            End If

        End If


    End Sub

    ''' <summary>
    ''' The form closes only after security, validation and save all succeed. It is marked clean
    ''' first, so the closing handler sees nothing pending.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click

        With pclsTrxARUtilisationCA

            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod _
                                          , cboBizSource _
                                          , txtHistBalanceBFAdj _
                                          , txtNetBalancing _
                                          , txtIA _
                                          , txtAA _
                                          , txtCurrentCAForfeited _
                                          , txtCurrentCAUtilised _
                                          , txtCurrentIBA _
                                          , Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()

                    End If

                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' After a successful save, the form is cleared and the lookups reinitialised for the next
    ''' entry. A failure leaves the entry on screen.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        With pclsTrxARUtilisationCA

            If .gf_ValidateUserSecurities(True) Then

                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod _
                                                        , cboBizSource _
                                                        , txtHistBalanceBFAdj _
                                                        , txtNetBalancing _
                                                        , txtIA _
                                                        , txtAA _
                                                        , txtCurrentCAForfeited _
                                                        , txtCurrentCAUtilised _
                                                        , txtCurrentIBA _
                                                        , Me.Name) Then

                        '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                        blnFormLoad = True

                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()

                        '' ''Put this variable to false when finish binding form.
                        blnFormLoad = False

                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If

                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' The security check here is called with False, where the save paths pass True. The record is
    ''' deleted only when the confirmation, which receives iDeleteDirty, returns Yes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsTrxARUtilisationCA

            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then

                        '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                        blnFormLoad = True

                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()

                        '' ''Put this variable to false when finish binding form.
                        blnFormLoad = False

                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                        mblnDirty = clsData.Modified.Clean

                        ' After a delete the user returns to the summary grid, because the deleted
                        ' record can no longer be shown.
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If
                End If
            End If

        End With

    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' Suppresses the tab Leave prompt while this close runs. iClickTime is reset afterwards
        ' whatever the answer; the form is marked clean unless the user cancelled.
        iClickTime = 1
        Dim dlgResult As Windows.Forms.DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            ' A Yes answer goes through Save & Close, which closes only if the save succeeds.
            ' Otherwise the form stays open with its edits.
            tlbBsForm_ToolBarbtnSaveNClose_Click()

        ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If

        iClickTime = 0

    End Sub

    ''' <summary>
    ''' A Yes answer to the navigation prompt saves the current entry first. If any save step fails,
    ''' nothing moves. Any other answer moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsTrxARUtilisationCA

            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then

                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod _
                                                        , cboBizSource _
                                                        , txtHistBalanceBFAdj _
                                                        , txtNetBalancing _
                                                        , txtIA _
                                                        , txtAA _
                                                        , txtCurrentCAForfeited _
                                                        , txtCurrentCAUtilised _
                                                        , txtCurrentIBA _
                                                        , Me.Name) Then

                            '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                            blnFormLoad = True

                            '' ''Clear form before retrieve data from database records
                            .gf_ClearFormVer2(Me)
                            ' gs_ClearForm does not reset iCurRow, so NavigateDown continues from
                            ' the remembered row after the grid is reinitialised.
                            gs_ClearForm()

                            '' ''Create new dataview instance for MyDataGrid
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                            '' ''Put this variable to false when finish binding form.
                            NavigateDown()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If

                        End If

                    End If
                End If

            Else

                '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                blnFormLoad = True

                '' ''Go the next record
                NavigateDown()

                '' ''Put this variable to false when finish binding form.
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Mirrors the Down handler, moving one row toward the top of the summary grid.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsTrxARUtilisationCA

            If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then

                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod _
                                                        , cboBizSource _
                                                        , txtHistBalanceBFAdj _
                                                        , txtNetBalancing _
                                                        , txtIA _
                                                        , txtAA _
                                                        , txtCurrentCAForfeited _
                                                        , txtCurrentCAUtilised _
                                                        , txtCurrentIBA _
                                                        , Me.Name) Then

                            '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                            blnFormLoad = True

                            '' ''Clear form before retrieve data from database records
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()

                            '' ''Create new dataview instance for MyDataGrid
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                            '' ''Put this variable to false when finish binding form.
                            NavigateUp()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If

                        End If

                    End If
                End If

            Else

                '' ''Put this variable to true when binding form, do not trigger the control when binding the form.
                blnFormLoad = True

                '' ''Go the previous record
                NavigateUp()

                '' ''Put this variable to false when finish binding form.
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If

            End If

        End With

    End Sub

    Private Sub NavigateUp()
        ' Kept so a failed load can restore the key of the record that was on screen.
        Dim sOldFinCode As String = sFinCode
        Try
            ' There is no wrap-around; at the first row nothing happens. An exception before the
            ' decrement leaves iCurRow unchanged, and it is reported.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_UtilisationCA_Code").Value
                RetrieveFormData()
                ' The row index changes only after the load succeeds, so a failure leaves both the
                ' index and the key pointing at the old row.
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            ' RetrieveFormData may have thrown before it cleared this flag. Reset it so later
            ' refreshes toggle blnFormLoad again.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' There is no wrap-around at the last row. For example, with 5 rows and iCurRow 4, the test 4
    ''' &lt; 4 fails and nothing happens.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_UtilisationCA_Code").Value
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

    ''' <summary>
    ''' blnDoubleClick stays raised while the lookups are filled, because their TextChanged
    ''' refreshes must not reset blnFormLoad. Totals are recomputed, and the record is marked
    ''' deletable, only when the retrieve returns True.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        With pclsTrxARUtilisationCA
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Handles the four user-editable amounts. Edits mark the form dirty and update the totals,
    ''' while fills by code under blnFormLoad are ignored.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistBalanceBFAdj.TextChanged, txtCurrentIBA.TextChanged, txtCurrentCAUtilised.TextChanged, txtCurrentCAForfeited.TextChanged
        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()

            ps_ComputeTotal()
        End If

    End Sub
    ''' <summary>
    ''' The order matters, because later sums read back the text already written by earlier ones.
    ''' Each result is formatted with FormatNumber(x, False), and False converts to 0 decimal
    ''' places.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim ldbTotal As Double

        ldbTotal = IsDBNumberNull(txtBFCAForfeited.Text) + IsDBNumberNull(txtCurrentCAForfeited.Text)
        txtTotalCAForfeited.Text = FormatNumber(ldbTotal, False)

        ' Example: with forfeited 100 BF plus 50 current, the total is 150. With CABF 1000, net
        ' balancing 200, IA 300, AA 100 and both the adjustment and transfer at 0, the subtotal is
        ' 1000+200+300+100-150 = 1450.
        ldbTotal = IsDBNumberNull(txtHistBalanceBFAdj.Text) + IsDBNumberNull(txtCABF.Text) + IsDBNumberNull(txtNetBalancing.Text) + IsDBNumberNull(txtIA.Text) + IsDBNumberNull(txtAA.Text) + IsDBNumberNull(txtTransferCA.Text) - IsDBNumberNull(txtTotalCAForfeited.Text)
        txtSubTotal.Text = FormatNumber(ldbTotal, False)

        ldbTotal = IsDBNumberNull(txtBFCAUtilised.Text) + IsDBNumberNull(txtCurrentCAUtilised.Text)
        txtTotalCAUtilised.Text = FormatNumber(ldbTotal, False)

        ldbTotal = IsDBNumberNull(txtBFIBA.Text) + IsDBNumberNull(txtCurrentIBA.Text)
        txtTotalIBA.Text = FormatNumber(ldbTotal, False)

        ' Continuing the example: utilised 400 BF plus 200 current gives 600, and IBA 50 plus 0
        ' gives 50. The balance carried forward is then 1450-600-50 = 800.
        ldbTotal = IsDBNumberNull(txtSubTotal.Text) - IsDBNumberNull(txtTotalCAUtilised.Text) - IsDBNumberNull(txtTotalIBA.Text)
        txtBalCF.Text = FormatNumber(ldbTotal, False)

    End Sub

    ''' <summary>
    ''' After the report permission check, a background thread runs the progress display while the
    ''' report is produced. The report runs only if gf_CheckYearEndNotInProgress returns True. The
    ''' cursor and spinner are reset on both the success and the error path.
    ''' </summary>
    Private Sub btnTransferCAListing_Click(ByVal sender As Object) Handles btnTransferCAListing.Click
        Try
            If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) Then

                Me.Cursor = Cursors.WaitCursor
                Dim newThread1 As System.Threading.Thread = Nothing
                newThread1 = New System.Threading.Thread(AddressOf BackgroundProcessBar)
                newThread1.Priority = System.Threading.ThreadPriority.Highest
                newThread1.IsBackground = True
                newThread1.Start()
                WaitForProcessBar(newThread1)

                With pclsRptARTransferCA
                    If gf_CheckYearEndNotInProgress() Then
                        .gf_ProcessReport("", cboPeriod.Text.Trim, cboBizSource)
                    End If

                End With

                Me.Cursor = Cursors.Default

                AnimatedSplashFrom.LoadingCircle1.Active = False
                Application.DoEvents()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the current utilised amount from the figures on screen, after the process permission
    ''' check.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            If gf_ValidateAllowProcessForm("MultiUtiliseCA", UserGroupId) Then
                Dim Total As Double = 0
                Dim NetAI As Double = 0
                Dim NetBal As Double = 0
                Dim CAUtilised As Double = 0

                ' When net adjusted income is 0 and net balancing is negative, the negative
                ' balancing amount is used directly. For example, -200 with 0 utilised brought
                ' forward gives a current utilised amount of -200.
                If IsDBNumberNull(txtNetAdjIncome.Text) = 0 And IsDBNumberNull(txtNetBalancing.Text) < 0 Then
                    NetBal = IsDBNumberNull(txtNetBalancing.Text)
                Else
                    ' Otherwise, negative income counts as 0 and the amount is the smaller of
                    ' income and the subtotal. For example, income 900, subtotal 1450 and 400
                    ' utilised brought forward give 900-400 = 500.
                    NetAI = IsDBNumberNull(txtNetAdjIncome.Text)
                    If NetAI < 0 Then
                        NetAI = 0
                    End If

                    CAUtilised = IsDBNumberNull(txtSubTotal.Text)

                    If NetAI >= CAUtilised Then
                        NetBal = CAUtilised
                    Else
                        NetBal = NetAI
                    End If
                End If

                Total = NetBal - IsDBNumberNull(txtBFCAUtilised.Text)

                ' This assignment fires DataTextChanged, which marks the form dirty. The explicit
                ' recompute below then refreshes the totals again.
                txtCurrentCAUtilised.Text = FormatNumber(Total, False)

                ps_ComputeTotal()
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
