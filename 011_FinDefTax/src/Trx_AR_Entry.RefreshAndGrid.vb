' Drives the asset-entry form's detail panel and its summary grid. Picking an asset item and a
' period loads the stored entry, balances and linked movements into the amount boxes through
' pclsTrxAREntry, and clearing either one empties the panel. Moving between the summary and
' details tabs resets the form and carries a summary filter text across the switch. The handlers
' share the form-level flags: blnFormLoad is held True during programmatic updates, and
' blnDoubleClick stops a refresh from reloading data while a row is opened. mblnDirty records
' unsaved edits, sFinCode holds the entry key, and iDeleteDirty and lFilter carry state between
' handlers.
Imports System.Data.SqlClient
Imports FMergeUtilities
Imports DrateTix
Imports Microsoft.Office.Interop

Partial Public Class Trx_AR_Entry
    Inherits bsForm

#Region "Screen Event"
    ''' <summary>
    ''' Runs once the period lookup grid has bound its data, because the FiscalMonth column only
    ''' exists after binding; it relabels that column as Period and widens it to 150.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Every change to the period text, typed or set in code, rebuilds the detail panel.
    ''' </summary>
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Chooses among four cases on the item and period text. Blank item, blank period, or both
    ''' blank: the panel is emptied. An item with a blank period also gets its lookups
    ''' reinitialised. Both filled: the panel is shown and filled with data.
    ''' </summary>
    Private Sub gs_RefreshForm()
        ' When a summary row is being opened, blnFormLoad belongs to the double-click handler, so
        ' this method neither sets nor clears it.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If
        Dim sYear As String
        mdiMain.ErrorProvider.Clear()
        '=====================Start: RefreshForm===============
        If cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()
        ElseIf cboAssetItem.Text.Trim = "" And Not cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()
        ElseIf Not cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()
            With pclsTrxAREntry
                .gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, _
                             cboMainCat, cboSubCat, cboBizSource, cboLocation, cboDepartment, sTypeOFFinance, txtTypeFinance)
            End With
        Else
            gs_ClearFormDetail()
            TabControlDetail.Visible = True
            With pclsTrxAREntry
                .gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, _
                             cboMainCat, cboSubCat, cboBizSource, cboLocation, cboDepartment, sTypeOFFinance, txtTypeFinance)
            End With
            ' The historical-adjustment rows appear in YEAR mode or for period "1" and stay hidden
            ' otherwise, because gs_ClearFormDetail has just hidden them.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                gs_RefreshFormShowHistAdjControl()
            End If

            ' During a double-click the record is loaded elsewhere, so this method skips the
            ' database fetch and the totals here.
            If blnDoubleClick = False Then
                sYear = cboPeriod.Text
                With pclsTrxAREntry
                    ' sFinCode is tested after this first lookup; only a non-empty key leads to
                    ' the full record load into the adjustment, charge and addition boxes.
                    .gf_RetrieveRecord(sFinCode, sYear, cboAssetItem)
                    If Not sFinCode = "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, _
                                              cboSubCat, cboAssetItem, chkFilterOption, txtADQualifyingHisAdj, _
                                              txtADNonQualifyingHisAdj, txtADQualifyingCharrgePeriod, txtADNonQualifyingCharrgePeriod, _
                                              txtADQualifyingAdjImpair, txtADNonQualifyingAdjImpair, txtACVQualifyingHistAdj, txtACVNonQualifyingHistAdj, _
                                              txtACVQualifyingAddition, txtACVNonQualifyingAddition, txtACVQualifyingAdjImpair, txtACVNonQualifyingAdjImpair) = True Then
                            ' A successful load sets iDeleteDirty to 1, the same value the
                            ' double-click handler sets after opening a stored entry.
                            iDeleteDirty = 1
                        End If
                    End If
                    ' Balance brought forward and current-period transfers, disposals and HP
                    ' instalments are fetched whether or not a stored entry was found, so a new
                    ' entry still shows them.
                    .gs_RetrieveBalBF(cboAssetItem.Text("Fin_AR_Item_Code"), sYear, sTypeOFFinance, txtACVQualifyingBalBF, txtACVNonQualifyingBalBF, txtADQualifingBalBF, txtADNonQualifingBalBF)
                    .gs_RetrieveCurrentPeriodLinkage(cboAssetItem.Text("Fin_AR_Item_Code"), sYear, sTypeOFFinance, txtACVQualifyingHPInstall, txtACVNonQualifyingHPInstall, txtACVQualifyingTransfer, txtACVNonQualifyingTransfer, txtACVQualifyingDisp, txtACVNonQualifyingDisp, _
                                   txtADQualifyingTransfer, txtADNonQualifyingTransfer, txtADQualifyingDisposal, txtADNonQualifyingDisposal)
                End With
                ' Totals are worked out only after all the fetched figures are in place.
                ps_ComputeTotal()
            End If
        End If
        '=====================End: RefreshForm===============

        If blnDoubleClick = False Then
            blnFormLoad = False
        End If
        ' Any refresh leaves the form marked dirty, including one that only cleared the panel.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Undoes the hiding done in gs_ClearFormDetail for the ACV and AD historical-adjustment label,
    ''' input and total boxes.
    ''' </summary>
    Private Sub gs_RefreshFormShowHistAdjControl()
        lblACVHistAdj.Visible = True
        txtACVQualifyingHistAdj.Visible = True
        txtACVNonQualifyingHistAdj.Visible = True
        txtACVTotalHistAdj.Visible = True
        lblADHisAdj.Visible = True
        txtADQualifyingHisAdj.Visible = True
        txtADNonQualifyingHisAdj.Visible = True
        txtADTotalHisAdj.Visible = True
    End Sub

    ''' <summary>
    ''' With the box checked, the type, main and sub-category cascade is skipped and the item list
    ''' is loaded directly. Unchecked, each level is enabled and filled only when the level above it
    ''' has text, so an empty type disables all three lower combos.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False

            cboAssetItem.Enabled = True
            With pclsTrxAREntry
                .gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
            End With
        Else
            cboAssetType.Enabled = True
            If Not cboAssetType.Text.Trim = "" Then
                With pclsMARAssetRegister
                    .gf_MainCat(cboAssetType, cboMainCat)
                End With
                cboMainCat.Enabled = True
            Else
                cboMainCat.Enabled = False
            End If

            If Not cboMainCat.Text.Trim = "" Then
                With pclsMARAssetRegister
                    .gf_SubCat(cboMainCat, cboSubCat)
                End With
                cboSubCat.Enabled = True
            Else
                cboSubCat.Enabled = False
            End If

            If Not cboSubCat.Text.Trim = "" Then
                With pclsTrxAREntry
                    .gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
                End With
                cboAssetItem.Enabled = True
            Else
                cboAssetItem.Enabled = False
            End If
        End If

        ' Clearing the detail is wrapped in blnFormLoad so the text resets are treated as
        ' programmatic changes.
        blnFormLoad = True
        If cboPeriod.Text.Trim = "" Or cboAssetItem.Text.Trim = "" Then
            gs_ClearFormDetail()
        End If
        blnFormLoad = False
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Returns the form to a blank new-entry state: the key is emptied, iDeleteDirty goes to 0, and
    ''' only the asset type combo stays enabled.
    ''' </summary>
    Private Sub gs_ClearForm()

        sFinCode = ""
        iDeleteDirty = 0
        cboAssetType.Text = ""
        cboAssetType.Enabled = True
        cboMainCat.Text = ""
        cboMainCat.Enabled = False
        cboSubCat.Text = ""
        cboSubCat.Enabled = False
        cboAssetItem.Text = ""
        cboAssetItem.Enabled = False
        ' If the box was unchecked, this assignment raises CheckedChanged. That handler then
        ' enables cboAssetItem again and reloads its list, overriding the disable just above.
        chkFilterOption.Checked = True

        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' The tab is hidden and reset to its first page, every amount box is set to "0" so the totals
    ''' logic sees numbers, and the hist-adj rows are hidden until gs_RefreshForm decides to show
    ''' them.
    ''' </summary>
    Private Sub gs_ClearFormDetail()

        TabControlDetail.Visible = False
        TabControlDetail.SelectedTab = TabControlDetail.TabPages(0)

        lblACVHistAdj.Visible = False
        txtACVQualifyingHistAdj.Visible = False
        txtACVQualifyingHistAdj.Text = "0"
        txtACVNonQualifyingHistAdj.Visible = False
        txtACVNonQualifyingHistAdj.Text = "0"
        txtACVTotalHistAdj.Visible = False
        txtACVTotalHistAdj.Text = "0"
        txtACVQualifyingBalBF.Text = "0"
        txtACVNonQualifyingBalBF.Text = "0"
        txtACVTotalBalBF.Text = "0"
        txtACVQualifyingAddition.Text = "0"
        txtACVNonQualifyingAddition.Text = "0"
        txtACVTotalAddition.Text = "0"
        txtACVQualifyingHPInstall.Text = "0"
        txtACVNonQualifyingHPInstall.Text = "0"
        txtACVTotalHPInstall.Text = "0"
        txtACVQualifyingTransfer.Text = "0"
        txtACVNonQualifyingTransfer.Text = "0"
        txtACVTotalTransfer.Text = "0"
        txtACVQualifyingDisp.Text = "0"
        txtACVNonQualifyingDisp.Text = "0"
        txtACVTotalDisp.Text = "0"
        txtACVQualifyingAdjImpair.Text = "0"
        txtACVNonQualifyingAdjImpair.Text = "0"
        txtACVTotalAdjImpair.Text = "0"
        txtACVQualifyingBalCF.Text = "0"
        txtACVNonQualifyingBalCF.Text = "0"
        txtACVTotalBalCF.Text = "0"
        lblADHisAdj.Visible = False
        txtADQualifyingHisAdj.Visible = False
        txtADQualifyingHisAdj.Text = "0"
        txtADNonQualifyingHisAdj.Visible = False
        txtADNonQualifyingHisAdj.Text = "0"
        txtADTotalHisAdj.Visible = False
        txtADTotalHisAdj.Text = "0"
        txtADQualifingBalBF.Text = "0"
        txtADNonQualifingBalBF.Text = "0"
        txtADTotalBalBF.Text = "0"
        txtADQualifyingCharrgePeriod.Text = "0"
        txtADNonQualifyingCharrgePeriod.Text = "0"
        txtADTotalCharrgePeriod.Text = "0"
        txtADQualifyingTransfer.Text = "0"
        txtADNonQualifyingTransfer.Text = "0"
        txtADTotalTransfer.Text = "0"
        txtADQualifyingDisposal.Text = "0"
        txtADNonQualifyingDisposal.Text = "0"
        txtADTotalDisposal.Text = "0"
        txtADQualifyingAdjImpair.Text = "0"
        txtADNonQualifyingAdjImpair.Text = "0"
        txtADTotalAdjImpair.Text = "0"
        txtADQualifyingBalCF.Text = "0"
        txtADNonQualifyingBalCF.Text = "0"
        txtADTotalBalCF.Text = "0"
        cboBizSource.Text = ""
        cboLocation.Text = ""
        cboDepartment.Text = ""
        ' The finance type variable is cleared with its display box so the next gf_IntializeForm
        ' call starts without a stale value.
        sTypeOFFinance = ""
        txtTypeFinance.Text = ""

    End Sub

    ''' <summary>
    ''' Starts a new entry: reset controls, clear the form, reinitialise the summary grid, year and
    ''' period lookups, then mark the form clean and switch to the details tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxAREntry
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, _
                          cboAssetType, cboBizSource, cboLocation, cboDepartment)
        End With
        blnFormLoad = False

        ' In YEAR mode the cursor goes to the asset type; otherwise it goes to the period.
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If


        mblnDirty = clsData.Modified.Clean

        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Returns at once on an empty grid, so CurrentRow is only read when rows exist.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Return
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_Entry_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' A filter label of ".........." is skipped, leaving lFilter unchanged, so the summary
        ' filter can be applied again on return.
        If Not dgvSummary.lblFilter.Text = "" Then
            If Not dgvSummary.lblFilter.Text = ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' An iClickTime of 1 skips the unsaved-changes prompt entirely. The prompt only appears when
    ''' focus has moved to the tab strip itself.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Return
        If tabInfomation.Focused Then
            ' Yes saves and starts a new entry. Cancel keeps the edits. Any other answer drops the
            ' edits and resets the form.
            Dim dlgCloseResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
                blnFormLoad = True
                With pclsTrxAREntry
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, _
                                       cboAssetType, cboBizSource, cboLocation, cboDepartment)
                End With
                blnFormLoad = False
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the summary tab. With unsaved changes the user is sent back to the details tab
    ''' and nothing is reset.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True

            With pclsTrxAREntry
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, _
                              cboAssetType, cboBizSource, cboLocation, cboDepartment)

            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = dgvSummary.dgvData.DataSource

            ' Scans columns 1 through Count-2; for example, 6 columns means indices 1 to 4. Each
            ' string column gets a Like filter, with quotes doubled so "a'b" becomes "a''b". The
            ' scan stops at the first column with MaxLength above 0 whose filtered view has rows,
            ' and the grid is rebound to that table. Note that RowFilter is not cleared between
            ' columns, so later checks can still see an earlier column's filter.
            Dim firstCol As Integer = 1
            Dim lastCol As Integer = dtTable.Columns.Count - 2
            Dim Wordmatch As Boolean
            For i As Integer = firstCol To lastCol
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(i).MaxLength > 0 Then
                    Wordmatch = dtTable.DefaultView.Count > 0
                    If Wordmatch Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next i



        Else
            ' Leaving the summary for the details tab marks the form clean and stores the grid's
            ' current filter label unless it is the ".........." placeholder.
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If

    End Sub

#End Region


#Region "ToolBar Event"
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxAREntry
            ' The empty branch means a failed security check ends the click with nothing done.
            ' Validation runs only after the check passes, and the save runs only after validation
            ' passes.
            If Not .gf_ValidateUserSecurities(True) Then
            ElseIf .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, _
                                 cboAssetType, cboMainCat, cboSubCat, cboAssetItem, sTypeOFFinance, TabControlDetail, _
                                 txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, txtACVQualifyingBalCF) Then
                If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, _
                                txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, txtADQualifyingAdjImpair, _
                                txtADNonQualifyingHisAdj, txtADNonQualifyingCharrgePeriod, txtADNonQualifyingAdjImpair, _
                                txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, _
                                txtACVNonQualifyingHistAdj, txtACVNonQualifyingAddition, txtACVNonQualifyingAdjImpair, Me.Name) Then
                    ' The form is marked clean before Close, so mblnDirty shows the saved state
                    ' when the form closes. A failed save leaves the form open and dirty.
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If
            End If
        End With
    End Sub

#End Region



End Class
