Public Class Trx_AR_ReinvestmentAllowance
    Private pclsTrxARReinvestmentAllowance As New clsTrxARReinvestmentAllowance   '**Class
    Private mblnDirty As clsData.Modified         '**Form has been modified 

    Private sFinCode As String = ""

    ''' <summary>
    ''' This is the grid row index used by NavigateUp and NavigateDown.
    ''' </summary>
    Private iCurRow As Integer         '**Keep track the current row 
    ''' <summary>
    ''' 1 while a close is being handled, 0 otherwise.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' 1 once a stored record is loaded, 0 after returning to the first tab.
    ''' </summary>
    Private iDeleteDirty As Integer

    ''' <summary>
    ''' True while code, not the user, is filling controls.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True while RetrieveFormData is loading a record.
    ''' </summary>
    Private blnDoubleClick As Boolean = True

    Private dsData As New DataGridView
    ''' <summary>
    ''' This is the summary grid's filter text, reapplied when the first tab is clicked.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

#Region " Overriding Of Base Form's Event "

    Private Sub Trx_AR_ReinvestmentAllowance_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        '**Check if there is some changes on screen before closing the form
        Dim iResponse As DialogResult

        ' iClickTime = 1 makes tabpDetails_Leave skip its own save prompt while the form is
        ' closing. Every path that cancels the close resets it to 0.
        iClickTime = 1
        iResponse = clsData.gf_CloseForm2(Me, mblnDirty)

        Select Case iResponse
            ' Permission, validation and save must all succeed, or the close is cancelled. Any
            ' answer other than Yes or Cancel closes without saving.
            Case MsgBoxResult.Yes
                With pclsTrxARReinvestmentAllowance
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, 
                        cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, 
                            txtHistoricalAdjustment, txtCurrent, 
                            txtCurrentAmtForfeited, txtUtilised, txtRemarks,
                            Me.Name) Then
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

    Private Sub Trx_AR_ReinvestmentAllowance_Load(ByVal sender As System.Object, 
    ByVal e As System.EventArgs) Handles MyBase.Load
        '**Set the max length of the text field with 
        '**table field varchar column's length
        With pclsTrxARReinvestmentAllowance
            .gf_SetMaxlengthVer2(Me, "Trx_AR_ReinvestmentAllowance", Nothing)

            '**Load the sql command into form when load the form first time
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, 
            cboBizSource)
        End With
    
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            ' Yearly mode starts at the business source and hides Save & New.
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        ' blnFormLoad starts True from its field initialiser, so text changes made during setup
        ' above do not mark the form modified.
        blnFormLoad = False
        blnDoubleClick = False

        '**Clear all information on Form
        gs_ClearForm()

        '**Indicate form has not been modified
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub Trx_AR_ReinvestmentAllowance_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Me.Shown
        Dim blnOK As Boolean

        ' If the user group may not view "MultiTaxIncentive", the form closes as soon as it is
        ' shown.
        blnOK = clsData.gf_ValidateAllowViewForm("MultiTaxIncentive", 
        clsData.UserGroupId, False)
        If Not blnOK Then
            Me.Close()
        End If
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
    Handles cboBizSource.DataCompleteBinding
        '**Not to display the unwanted column in the LookUp DataGridView.
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' These names must match the lookup's result columns. Columns(name) yields Nothing for
            ' an unknown name, and setting Visible would then throw.
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With

    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
    Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        '**Refresh the form when user change the setup content
        gs_RefreshForm()
    End Sub

    Private Sub gs_RefreshForm()
        '**Refresh the form when user change the value of lookup combobox
        '**It will call up all the values from database according to the setup
        Dim sPeriod As String
    
        ' When RetrieveFormData runs, blnDoubleClick is True and the caller keeps control of
        ' blnFormLoad. Otherwise blnFormLoad is held True for this refresh, so amounts filled here
        ' do not fire dirty marking.
        If Not blnDoubleClick Then
            blnFormLoad = True
        End If

    
        mdiMain.ErrorProvider.Clear()

        '**Validate if at least the BSSOURCE and PERIOD is not empty
        If cboBizSource.Text.Trim() <> "" And cboPeriod.Text.Trim <> "" Then
            '**Clear all the information in the form before displaying
            '**the information from database
            gs_ClearFormDetail()

            pnlData.Visible = True

        
            '**Control what components will show up in the form
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                ' The historical adjustment is shown in yearly mode, and otherwise only for period
                ' "1".
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            '**Retrieve the record from the database exists then display
            '**all information in the form
            sPeriod = cboPeriod.Text

            With pclsTrxARReinvestmentAllowance
                '**Retrieve all those record amounts
                .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)

                ' iDeleteDirty is later handed to gf_DeleteInfo. A non-empty code after retrieval
                ' marks that a stored record is loaded.
                If sFinCode <> "" Then
                    iDeleteDirty = 1
                Else
                    iDeleteDirty = 0
                End If

                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtStatutory, _
                     txtBalanceBF, txtHistoricalAdjustment, txtCurrent, _
                     txtCurrentAmtForfeited, txtUtilised, txtBFCurrent, _
                     txtBFAmtForfeited, txtBFUtilised, txtRemarks)
            End With

            '**Compute the total amount
            ps_ComputeTotal()
        Else
            '**Only 1 value in the setup, then remove all the information from
            '**form
            gs_ClearFormDetail()
        End If

        If Not blnDoubleClick Then
            blnFormLoad = False
        End If
    
        '**Indicate form has been modified
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        '**All the controls to indicate the year of the filing
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub

    Private Sub gs_ClearForm()
    
        '**Reset the form control to default value/format
        sFinCode = ""
        iDeleteDirty = 0

        '**Clear information in the Setup
        cboBizSource.Text = ""
    
        '**Reset and clear all the information in the form
        gs_ClearFormDetail()
    
    End Sub

    Private Sub gs_ClearFormDetail()

        ' Details stay hidden until both lookups have a value. The historical adjustment reappears
        ' only through gs_RefreshFormShowHistAdjControl.
        pnlData.Visible = False

        '**Reset all the setup information
        txtStatutory.Text = "0"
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
        txtTotalUtilised.Text = ""
        txtBalanceCF.Text = "0"
        txtRemarks.Text = ""
    End Sub

    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        ' This stops the clearing below from marking the form modified.
        blnFormLoad = True

        With pclsTrxARReinvestmentAllowance
            '**Clear all user control information
            .gf_ClearFormVer2(Me)

            gs_ClearForm()

            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod,
            cboBizSource)
        End With

        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
    
        '**Indicate form has not been modified
        mblnDirty = clsData.Modified.Clean

        tabInfomation.SelectTab("tabpDetails")

    End Sub

    Private Sub dgvSummary_DoubleClick() _
    Handles dgvSummary.DGV_Ext_CellDoubleClick

        '**Validate if any record in data grid view
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells(
        "Fin_AR_ReinvestmentAllowance_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True

        RetrieveFormData()
        blnFormLoad = False
    
        '**Change to setup tab after that
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        '**Modified the Delete Dirty value to default for Delete process
        If dgvSummary.lblFilter.Text <> "" Then
            ' ".........." is the filter label's empty state. Only real filter text is kept in
            ' lFilter, so it can be reapplied on return to the first tab.
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        '**Indicate form has not been modified
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tabpDetails.Leave
        '**Perform only if form is formerly saved

        If iClickTime = 1 Then
            Exit Sub
        End If

        ' The prompt appears only when the tab control has focus, as when its header is clicked.
        ' Cancel keeps the entry; any other answer but Yes discards it and resets the form.
        If tabInfomation.Focused Then
            '** Check if got modify before leaving the form
            Dim iResponse As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If iResponse = MsgBoxResult.Yes Then
                Me.tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf iResponse <> MsgBoxResult.Cancel Then

                pclsTrxARReinvestmentAllowance.gf_ClearFormVer2(Me)
                gs_ClearForm()
                pclsTrxARReinvestmentAllowance.gf_IntializeForm(dgvSummary,
                txtYear, cboPeriod, lblPeriod, cboBizSource)

                '**Indicate form has not been modified
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tabInfomation.Click
        Dim iCount As Integer

        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            blnFormLoad = True

            '**Perform only if form is formerly saved
            pclsTrxARReinvestmentAllowance.gf_ClearFormVer2(Me)
            gs_ClearForm()
            pclsTrxARReinvestmentAllowance.gf_IntializeForm(dgvSummary, txtYear,
            cboPeriod, lblPeriod, cboBizSource)

            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()

            '**Indicate form has not been modified
            mblnDirty = clsData.Modified.Clean

            '**Modified the Delete Dirty value to default for Delete process
            iDeleteDirty = 0

            '** To check for sorting purposes
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = dgvSummary.dgvData.DataSource

            ' Columns 0 and the last one are skipped. Each string column's filter replaces the
            ' previous one. The loop stops at the first column with MaxLength > 0 whose filter
            ' matches rows. If none matches, the last string column's filter stays on the view.
            For iCount = 1 To dtTable.Columns.Count - 2  '**End ColumnNo 
                '**Set filter to Date column and Series column
                If dtTable.Columns(iCount).DataType.Equals(GetType(String)) Then
                    ' Single quotes are doubled so filter text cannot end the RowFilter string
                    ' literal.
                    dtTable.DefaultView.RowFilter = "" & 
                    dtTable.Columns(iCount).ColumnName & " Like '%" & lFilter.Replace("'", "''") & 
                    "%'"
                End If

                If dtTable.Columns.Item(iCount).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            '** Fix Cursor at first column when sort is performed 
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

            '**Indicate form has not been modified
            mblnDirty = clsData.Modified.Clean

            '** To check for sorting purposes
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() _
    Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        '**Save the record into database and exit the screen
        With pclsTrxARReinvestmentAllowance
            ' Permission, validation and save run in this order. The form closes only when all
            ' three pass.
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, 
                cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, 
                    txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, 
                    txtUtilised, txtRemarks, Me.Name) Then
                        '**Indicate form has not been modified
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() _
      Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        '**Save the record into database and add in the new record
        With pclsTrxARReinvestmentAllowance
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, 
                cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, 
                    txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, 
                    txtUtilised, txtRemarks, Me.Name) Then
                        ' The form is cleared for a new entry only after a successful save.
                        .gf_ClearFormVer2(Me)

                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, 
                        lblPeriod, cboBizSource)

                        '**Indicate form has not been modified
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

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() _
      Handles tlbBsForm.ToolBarbtnDelete_Click
    
        '**Delete a record from the database
        Dim iResponse As DialogResult

        '**Permission is denied
        '**To save as dirty form to avoid user close the form without 
        '**making any changes

        With pclsTrxARReinvestmentAllowance
            ' Delete asks for confirmation only after the permission check passes. The form is
            ' cleared and the summary tab shown only if the delete succeeds.
            If .gf_ValidateUserSecurities(False) Then

                iResponse = clsData.gf_DeleteInfo(iDeleteDirty, False)
                If iResponse = MsgBoxResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then

                        .gf_ClearFormVer2(Me)

                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, 
                        lblPeriod, cboBizSource)

                        '**Indicate form has not been modified
                        mblnDirty = clsData.Modified.Clean
                    
                        '** Show SummaryTab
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

    Private Sub tlbBsForm_ToolBarbtnClose_Click() _
      Handles tlbBsForm.ToolBarbtnClose_Click
        '**Call the same close form function
        Dim iResponse As DialogResult
        iClickTime = 1
        ' The modified flag is cleared only when the user declines to save. iClickTime is reset
        ' whatever the user answered.
        iResponse = clsData.gf_CloseForm(Me, mblnDirty)
        If iResponse = MsgBoxResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf iResponse <> MsgBoxResult.Cancel Then
            '**Indicate form has not been modified
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() _
      Handles tlbBsForm.ToolBarbtnDown_Click
        Dim iResponse As DialogResult

        '**Prompt user for confirmation to save if any changes is done on form
        '**before navigating
        With pclsTrxARReinvestmentAllowance

            iResponse = clsData.gf_NavigateRecord(mblnDirty)

            ' On Yes, the record must save before moving. A failed check or save leaves the
            ' current record on screen. Any other answer moves without saving.
            If iResponse = MsgBoxResult.Yes Then

                '**Permission is denied
                '**To save as dirty form to avoid user close the form 
                '**without making any changes
                If .gf_ValidateUserSecurities(True) Then

                    '**Validate before saving
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod,
                    cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, 
                        txtHistoricalAdjustment, txtCurrent, 
                        txtCurrentAmtForfeited, txtUtilised, txtRemarks, 
                        Me.Name) Then
                            ' This stops the clear and reload from marking the form modified.
                            blnFormLoad = True

                            .gf_ClearFormVer2(Me)

                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, 
                            lblPeriod, cboBizSource)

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
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If

            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() _
      Handles tlbBsForm.ToolBarbtnUp_Click
        Dim iResponse As DialogResult

        '**Prompt user for confirmation to save if any changes is done on form 
        '**before navigating
        With pclsTrxARReinvestmentAllowance

            iResponse = clsData.gf_NavigateRecord(mblnDirty)

            If iResponse = MsgBoxResult.Yes Then

                '**Permission is denied
                '**To save as dirty form to avoid user close the form without 
                '**making any changes
                If .gf_ValidateUserSecurities(True) Then

                    '**Validate before saving
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod,
                    cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, 
                        txtHistoricalAdjustment, txtCurrent, 
                        txtCurrentAmtForfeited, txtUtilised, txtRemarks, 
                        Me.Name) Then
                            blnFormLoad = True

                            .gf_ClearFormVer2(Me)

                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, 
                            lblPeriod, cboBizSource)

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
                blnFormLoad = True
                NavigateUp()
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
    
        Dim sOldFinCode As String = sFinCode
        Try
            '**Navigate one row up
            If iCurRow > 0 Then

                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells(
                "Fin_AR_ReinvestmentAllowance_Code").Value

                RetrieveFormData()
                '**Indicate form has not been modified
                mblnDirty = clsData.Modified.Clean
            
                '**Change the current row detected 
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
            '**Navigate one row down
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells(
                "Fin_AR_ReinvestmentAllowance_Code").Value

                RetrieveFormData()
                '**Indicate form has not been modified
                mblnDirty = clsData.Modified.Clean
            
                '**Change the current row detected 
                iCurRow = iCurRow + 1
            End If

        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub RetrieveFormData()
        ' This keeps gs_RefreshForm, fired when the lookups are filled, from setting blnFormLoad
        ' back to False halfway through the load.
        blnDoubleClick = True

        '**Retrieve the record from database into form
        With pclsTrxARReinvestmentAllowance

            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
            
                '**Compute the total amount
                ps_ComputeTotal()
                ' Delete is armed only when the retrieval succeeds.
                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Only these four inputs feed the totals. ps_ComputeTotal writes to other boxes, so this
    ''' handler does not re-enter itself. While blnFormLoad is True, values filled by code neither
    ''' mark the form modified nor recompute the totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles txtHistoricalAdjustment.TextChanged, _
      txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, _
      txtUtilised.TextChanged
        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Derived boxes are filled in order and read back from their text, so each sum must be written
    ''' before a later line uses it. Example: B/F 1000 and historical adjustment 200 give Total
    ''' 1200; B/F current 500 and current 300 give 800; forfeited 100 and 50 give 150; Total2 = 800
    ''' - 150 = 650; utilised 200 and 100 give 300; Balance C/F = 1200 + 650 - 300 = 1550.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblAmount As Double

        dblAmount = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text) + 
        clsExtended.IsDBNumberNull(txtBalanceBF.Text)
        txtTotal.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtBFCurrent.Text) + 
        clsExtended.IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtBFAmtForfeited.Text) + 
        clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtCurrentTotal.Text) - 
        clsExtended.IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtBFUtilised.Text) + 
        clsExtended.IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtTotal.Text) + 
        clsExtended.IsDBNumberNull(txtTotal2.Text) - clsExtended.IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dblAmount, False)

    End Sub

    Private Sub txtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtRemarks.TextChanged
        '**Indicate form has been modified    
        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub

#End Region

End Class
