''' <summary>
''' Runs the entry screen for a CA entry, one record per CA item and period. The user picks an asset
''' type, main category, sub category, asset item and CA item in a cascade, or checks the filter
''' option to pick the asset item directly. Once both a CA item and a period are set, gs_RefreshForm
''' fills the detail panel from the saved record, the balance brought forward and the current-period
''' linkage, and ps_ComputeTotal then derives the IA and AA amounts. The handlers share several
''' fields: sFinCode names the loaded record, iCurRow is its grid row for up/down navigation,
''' mblnDirty drives every save prompt, and blnFormLoad and blnDoubleClick stop change handlers from
''' reacting while code fills the controls. Every save path runs the same order through
''' pclsTrxARCAEntry: security check, then validation, then save.
''' </summary>
Public Class Trx_AR_CAEntry
    ''' <summary>
    ''' This one helper instance does the security checks, validation, retrieval, saving, deletion
    ''' and the amount lookups for the whole screen.
    ''' </summary>
    Private pclsTrxARCAEntry As New clsTrxARCAEntry
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private pclsMARCAItem As New clsMARCAItem
    ''' <summary>
    ''' Marked Dirty by most selection and amount changes, and by every detail refresh. Reset to
    ''' Clean after each load, save or clear. The close, tab and navigation prompts all read it.
    ''' </summary>
    Private mblnDirty As Modified
    ''' <summary>
    ''' Code of the loaded record. It is empty for a new entry and is reset by gs_ClearForm. It is
    ''' set from the grid's Fin_AR_CAEntry_Code cell on double-click or navigation, and passed to
    ''' validate, save and delete.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index of the loaded record in dgvSummary.dgvData. NavigateUp and NavigateDown move it by
    ''' one, staying within 0 to Rows.Count - 1.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so that tabpDetails_Leave returns without raising its
    ''' own save prompt. Put back to 0 whenever the close is cancelled.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' 1 once an existing record has been loaded or retrieved, 0 after a full clear. It is handed
    ''' to gf_DeleteInfo before a delete.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' The previous-period AA and IA figures are passed to gs_RetrieveBalBF with the balance
    ''' brought forward. ps_ComputeTotal then uses them, and gs_ClearFormDetail resets both to zero.
    ''' </summary>
    Private numPrePeriodAA As Double = 0.0
    Private numPrePeriodIA = 0
    ''' <summary>
    ''' Starts True so that change events raised while the form is built and loaded are ignored.
    ''' Code sets it True around every programmatic clear or fill, so the amount handlers neither
    ''' mark the form dirty nor recompute during that time.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only while RetrieveFormData runs. During that time gs_RefreshForm leaves blnFormLoad
    ''' alone and skips its own retrieval, because RetrieveFormData performs the same retrieval
    ''' itself.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last filter text read from the summary grid's label, where ".........." counts as no filter.
    ''' It is reapplied to the grid when the user returns to the first tab.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    ''' <summary>
    ''' Asks whether to save before closing. On Yes it runs the full security, validate and save
    ''' chain, and any failure there cancels the close. Cancel also cancels it, and any other answer
    ''' lets the form close without saving.
    ''' </summary>
    Private Sub Trx_AR_CAEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intRtn As DialogResult = Nothing

        ' Set first so that a Leave event on the details tab during closing does not raise a
        ' second prompt.
        iClickTime = 1
        'Check if form is dirty before closing
        intRtn = gf_CloseForm2(Me, mblnDirty)
        Select Case intRtn
            Case Windows.Forms.DialogResult.Yes
                'Save Code Here

                With pclsTrxARCAEntry
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtCAExpenditureDisp, txtCAExpenditureHistAdj, txtCAExpdentireBalBf, txtCAExpenditureAddition, txtCAExpenditureHPInstall, txtCAExpenditureTransfer, txtCAExpenditureAdj, txtCAResidualDisp, txtCAResidualHistAdj, txtCAResidualBalBf, txtCAResidualAddition, txtCAResidualHPInstall, txtCAResidualTransfer, txtCAResidualAdj) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj, Me.Name) Then
                                mblnDirty = Modified.Clean
                            Else
                                ' Clearing iClickTime after a cancelled close lets the details-tab
                                ' prompt work again.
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
    ''' Sets field lengths and initialises the summary grid, year, period and asset type through the
    ''' helper. Focus goes to asset type for YEAR transactions and to period otherwise.
    ''' </summary>
    Private Sub Trx_AR_CAEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARCAEntry
            .gf_SetMaxlengthVer2(Me, "Trx_AR_CAEntry_Main", Nothing)
            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
        End With

        If gTransactionYearType = "YEAR" Then
            Me.cboAssetType.Focus()
        Else
            Me.cboPeriod.Focus()
        End If
        ' Cleared only after initialisation, so text set during Load does not count as a user
        ' edit.
        blnFormLoad = False
        blnDoubleClick = False

        'Clean the form
        mblnDirty = Modified.Clean

        ' The detail panel stays hidden until both a CA item and a period are chosen, which
        ' happens in gs_RefreshForm.
        pnlData.Visible = False
    End Sub
    Private Sub Trx_AR_CAEntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The permission check runs only after the form is shown. A user not allowed to view
        ' "MultiTranx" sees the form close at once.
        If gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False) = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Lays out the lookup grid each time it finishes binding. The column names must match those in
    ''' the bound data, because a missing name leaves .Columns(...) returning Nothing and the
    ''' property set then fails. The other DataCompleteBinding handlers follow the same pattern.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With

    End Sub
    ''' <summary>
    ''' In cascade mode (filter unchecked), a new asset type clears every lower level, reloads the
    ''' main category list for it and enables only the main category box. With the filter checked,
    ''' the lower boxes are left alone, but the form is still marked dirty.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            cboCAItem.Text = ""
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
            If cboAssetType.Text.Trim = "" Then
                cboMainCat.Enabled = False
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboMainCat.Enabled = True
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            End If

        End If


        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With Me.cboMainCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With

    End Sub
    ''' <summary>
    ''' Same rule one level down: a new main category clears the sub category, asset item and CA
    ''' item, reloads sub categories, and enables only the sub category box, and only when a main
    ''' category is chosen.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            cboCAItem.Text = ""
            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
            If cboMainCat.Text.Trim = "" Then
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboSubCat.Enabled = True
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding
        With Me.cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With

    End Sub
    ''' <summary>
    ''' Reloads the asset item list for the chosen sub category. The filter checkbox is passed along
    ''' with it, and this handler runs only while that box is unchecked.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboAssetItem.Text = ""
            cboCAItem.Text = ""
            pclsMARCAItem.gf_AssetItemNotFL(Me.cboAssetItem, Me.chkFilterOption, Me.cboSubCat)
            If cboSubCat.Text.Trim = "" Then
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
                cboCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
        With Me.cboAssetItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Runs in both modes, because the CA item list always depends on the asset item. It also hands
    ''' the asset item, the filter option and the three parent boxes to
    ''' pclsMARCAItem.gf_IntializeForm.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        mdiMain.ErrorProvider.Clear()
        cboCAItem.Text = ""
        pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
        pclsMARCAItem.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)
        If cboAssetItem.Text.Trim = "" Then
            cboCAItem.Enabled = False
        Else
            cboCAItem.Enabled = True
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboCAItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboCAItem.DataCompleteBinding
        With Me.cboCAItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_CAItem_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "CA Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "CA Item"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' The detail panel depends on both the CA item and the period, so a change to either one
    ''' refreshes it.
    ''' </summary>
    Private Sub cboCAItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCAItem.TextChanged
        gs_RefreshForm()
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub
    ''' <summary>
    ''' Rebuilds the detail panel from the current CA item and period, or clears it when either is
    ''' blank. When RetrieveFormData is not driving it, it raises blnFormLoad so the many box writes
    ''' below do not trigger recomputes. It then fetches the saved amounts, the balance brought
    ''' forward and the current-period linkage, in that order, and computes totals last because
    ''' ps_ComputeTotal reads all of those boxes.
    ''' </summary>
    Private Sub gs_RefreshForm()
        Dim sFiscalMonth As String

        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        If cboCAItem.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            ' gs_ClearFormDetail also hides the historical adjustment boxes, so they must be shown
            ' again after it runs.
            gs_ClearFormDetail()
            pnlData.Visible = True
            pclsTrxARCAEntry.gf_IntializeForm(cboCAItem, txtCAClass, txtIA, txtAA, chkAARateFactor)

            ' For YEAR transactions the historical adjustment boxes show for any period. Otherwise
            ' they show only when the period text is exactly "1", so a text of "01" keeps them
            ' hidden.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            If blnDoubleClick = False Then
                sFiscalMonth = cboPeriod.Text
                With pclsTrxARCAEntry

                    'Filling Text Box With Saved Values


                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj) Then
                        ' A saved record exists for this CA item and period, so Delete is allowed
                        ' to act on it.
                        iDeleteDirty = 1
                    End If



                    'Retreive Amount from Balance B/F
                    .gs_RetrieveBalBF(cboCAItem.Text("Fin_AR_CAItem_Code"), sFiscalMonth, txtCAExpdentireBalBf, txtCAResidualBalBf, numPrePeriodAA, numPrePeriodIA)

                    'Retrieve Amount from Current Period
                    .gs_RetrieveCurrentPeriodLinkage(cboCAItem.Text("Fin_AR_CAItem_Code"), sFiscalMonth, txtCAExpenditureHPInstall, txtCAResidualHPInstall, txtCAExpenditureTransfer, txtCAResidualTransfer, txtCAExpenditureDisp, txtCAResidualDisp)

                End With

                ps_ComputeTotal()
            End If
        Else
            gs_ClearFormDetail()
        End If
        ' Ends in the Dirty state even after a pure retrieval. Callers that load a record, such as
        ' the double-click and navigation paths, set it back to Clean afterwards.
        If blnDoubleClick = False Then blnFormLoad = False

        mblnDirty = Modified.Dirty
    End Sub
    Private Sub gs_RefreshFormShowHistAdjControl()
        lblCAHistAdj.Visible = True
        txtCAExpenditureHistAdj.Visible = True
        txtCAResidualHistAdj.Visible = True
    End Sub
    ''' <summary>
    ''' Checked means the category cascade is bypassed. Asset type, main category and sub category
    ''' are locked, and the asset item list is loaded without them. Unchecked rebuilds each level
    ''' from the top in order, because every list load reads its parent's text. A level is enabled
    ''' only when its parent already holds a value.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True

            pclsMARCAItem.gf_AssetItemNotFL(Me.cboAssetItem, Me.chkFilterOption, Me.cboSubCat)

            If cboAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                cboCAItem.Enabled = True
            Else
                cboCAItem.Enabled = False
            End If
        Else
            cboAssetType.Enabled = True

            If cboAssetType.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                cboMainCat.Enabled = True
            Else
                cboMainCat.Enabled = False
            End If


            If cboMainCat.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                cboSubCat.Enabled = True
            Else
                cboSubCat.Enabled = False
            End If


            If cboSubCat.Text.Trim <> "" Then
                pclsMARCAItem.gf_AssetItemNotFL(Me.cboAssetItem, Me.chkFilterOption, Me.cboSubCat)
                cboAssetItem.Enabled = True
            Else
                cboAssetItem.Enabled = False
            End If

            If cboAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                cboCAItem.Enabled = True
            Else
                cboCAItem.Enabled = False
            End If

        End If
        ' blnFormLoad is raised around the possible clear so that zeroing the amount boxes does
        ' not run ps_ComputeTotal.
        blnFormLoad = True
        If cboPeriod.Text.Trim = "" Or cboCAItem.Text.Trim = "" Then gs_ClearFormDetail()
        blnFormLoad = False
        mblnDirty = Modified.Dirty
    End Sub
    ''' <summary>
    ''' Returns the form to a new-entry state. It forgets the record code, clears every selection,
    ''' and turns the filter option on, which leaves only the asset item as a starting point once
    ''' the CheckedChanged handler runs. Callers raise blnFormLoad around it.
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
        chkFilterOption.Checked = True
        cboCAItem.Text = ""
        cboCAItem.Enabled = False
        txtCAClass.Text = ""
        txtIA.Text = "0"
        txtAA.Text = "0"
        gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Zeros every amount box and the previous-period figures, and hides the panel and the
    ''' historical adjustment boxes. The CA class, IA and AA boxes are reset only when no CA item is
    ''' selected, because they belong to the CA item and not to the period.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        If cboCAItem.Text.Trim = "" Then
            txtCAClass.Text = ""
            txtIA.Text = "0"
            txtAA.Text = "0"
        End If

        pnlData.Visible = False

        lblCAHistAdj.Visible = False
        With txtCAExpenditureHistAdj
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With

        With txtCAResidualHistAdj
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With

        txtCAExpdentireBalBf.Text = "0"
        txtCAResidualBalBf.Text = "0"
        txtCAExpenditureAddition.Text = "0"
        txtCAResidualAddition.Text = "0"
        txtCAExpenditureHPInstall.Text = "0"
        txtCAResidualHPInstall.Text = "0"
        txtCAExpenditureTransfer.Text = "0"
        txtCAResidualTransfer.Text = "0"
        txtCAExpenditureDisp.Text = "0"
        txtCAResidualDisp.Text = "0"
        txtCAExpenditureAdj.Text = "0"
        txtCAResidualAdj.Text = "0"
        txtCAIA.Text = "0"
        txtCAAA.Text = "0"
        numPrePeriodAA = 0.0
        numPrePeriodIA = 0
        chkAARateFactor.Checked = True
    End Sub
    ''' <summary>
    ''' Starts a new entry from the summary grid's add link. It clears and reinitialises under
    ''' blnFormLoad, then switches to the details tab with the form marked Clean.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARCAEntry
            .gf_ClearFormVer2(Me)
            Call gs_ClearForm()
            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
        End With


        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            Me.cboAssetType.Focus()
        Else
            Me.cboPeriod.Focus()
        End If
        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    ''' <summary>
    ''' Loads the selected summary row into the details tab and records its row index for later
    ''' up/down navigation. The grid's filter text is remembered unless it is empty or the
    ''' ".........." placeholder.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_CAEntry_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True
        Call RetrieveFormData()
        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            Me.cboAssetType.Focus()
        Else
            Me.cboPeriod.Focus()
        End If

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        mblnDirty = Modified.Clean
    End Sub
    ''' <summary>
    ''' Runs when the user leaves the details tab by clicking the tab header. Yes saves and starts a
    ''' new entry. Cancel does nothing here, and any other answer discards the edits and clears the
    ''' form. When a close is in progress (iClickTime = 1) it does nothing at all.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        Dim intRtn As DialogResult = Nothing

        If iClickTime = 1 Then Exit Sub

        If tabInfomation.Focused Then
            'Check whether user want to save the information
            intRtn = gf_CloseForm(mblnDirty)
            If intRtn = Windows.Forms.DialogResult.Yes Then
                'Save Code Here

                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf intRtn <> Windows.Forms.DialogResult.Cancel Then
                blnFormLoad = True
                With pclsTrxARCAEntry
                    .gf_ClearFormVer2(Me)
                    Call gs_ClearForm()
                    .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
                End With

                blnFormLoad = False
                mblnDirty = Modified.Clean
            End If
        End If

    End Sub
    ''' <summary>
    ''' When the first tab is picked with edits still pending, it sends the user back to the details
    ''' tab. Otherwise it clears the form and reapplies the remembered filter. When the details tab
    ''' is picked, it moves focus and stores the grid's current filter text.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARCAEntry
                .gf_ClearFormVer2(Me)
                Call gs_ClearForm()
                .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
            End With
            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            Dim colCounter As Integer


            dtTable = dgvSummary.dgvData.DataSource
            ' Columns 1 to Count - 2 are tried, skipping the first and last. Each string column
            ' replaces the RowFilter with a LIKE on that column, with single quotes doubled, so a
            ' filter of A'B becomes Like '%A''B%'. The loop rebinds and stops at the first column
            ' whose MaxLength is above zero and whose filtered view is not empty.
            For colCounter = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(colCounter).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(colCounter).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(colCounter).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If


            Next
        Else
            If gTransactionYearType = "YEAR" Then
                Me.cboAssetType.Focus()
            Else
                Me.cboPeriod.Focus()
            End If

            mblnDirty = Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If

    End Sub
    ''' <summary>
    ''' The full chain of security, validation and save must succeed before the form closes. A
    ''' failure at any step leaves the form open with its data intact.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARCAEntry
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtCAExpenditureDisp, txtCAExpenditureHistAdj, txtCAExpdentireBalBf, txtCAExpenditureAddition, txtCAExpenditureHPInstall, txtCAExpenditureTransfer, txtCAExpenditureAdj, txtCAResidualDisp, txtCAResidualHistAdj, txtCAResidualBalBf, txtCAResidualAddition, txtCAResidualHPInstall, txtCAResidualTransfer, txtCAResidualAdj) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj, Me.Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' After a successful save it clears the form under blnFormLoad. It reinitialises the summary
    ''' grid and period only after blnFormLoad is lowered.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARCAEntry
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtCAExpenditureDisp, txtCAExpenditureHistAdj, txtCAExpdentireBalBf, txtCAExpenditureAddition, txtCAExpenditureHPInstall, txtCAExpenditureTransfer, txtCAExpenditureAdj, txtCAResidualDisp, txtCAResidualHistAdj, txtCAResidualBalBf, txtCAResidualAddition, txtCAResidualHPInstall, txtCAResidualTransfer, txtCAResidualAdj) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj, Me.Name) Then
                        blnFormLoad = True

                        With pclsTrxARCAEntry
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                        End With

                        blnFormLoad = False
                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
                        mblnDirty = Modified.Clean

                        If gTransactionYearType = "YEAR" Then
                            Me.cboAssetType.Focus()
                        Else
                            Me.cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' The security check is called with False here, while the save paths pass True. Deletion goes
    ''' ahead only when gf_DeleteInfo, given iDeleteDirty, returns Yes. On success the form is
    ''' cleared and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARCAEntry
            If .gf_ValidateUserSecurities(False) = False Then Return


            If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                If .gf_DeleteRecord(sFinCode, True, Me.Name) Then
                    blnFormLoad = True
                    With pclsTrxARCAEntry
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                    End With

                    blnFormLoad = False
                    .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
                    mblnDirty = Modified.Clean
                    tabInfomation.SelectTab("tabpSummary")

                    If gTransactionYearType = "YEAR" Then
                        Me.cboAssetType.Focus()
                    Else
                        Me.cboPeriod.Focus()
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Yes goes through the save-and-close path. Any other answer except Cancel marks the form
    ''' Clean, so the prompt in FormClosing receives a clean state. iClickTime is held at 1
    ''' throughout so the details-tab Leave prompt stays quiet.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim intRtn As DialogResult

        iClickTime = 1
        intRtn = gf_CloseForm(Me, mblnDirty)
        If intRtn = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf intRtn <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = Modified.Clean
        End If
        iClickTime = 0
    End Sub
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        ' Yes saves first and moves only when the save succeeds. Any other answer moves without
        ' saving. gs_ClearForm does not touch iCurRow, so NavigateDown still steps from the old
        ' position.
        If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
            With pclsTrxARCAEntry
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtCAExpenditureDisp, txtCAExpenditureHistAdj, txtCAExpdentireBalBf, txtCAExpenditureAddition, txtCAExpenditureHPInstall, txtCAExpenditureTransfer, txtCAExpenditureAdj, txtCAResidualDisp, txtCAResidualHistAdj, txtCAResidualBalBf, txtCAResidualAddition, txtCAResidualHPInstall, txtCAResidualTransfer, txtCAResidualAdj) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj, Me.Name) Then
                            'Navigate the record
                            blnFormLoad = True
                            With pclsTrxARCAEntry
                                .gf_ClearFormVer2(Me)
                                Call gs_ClearForm()
                            End With
                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
                            Call NavigateDown()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                Me.cboAssetType.Focus()
                            Else
                                Me.cboPeriod.Focus()
                            End If
                        End If

                    End If

                End If
            End With
        Else
            blnFormLoad = True
            Call NavigateDown()
            blnFormLoad = False

            If gTransactionYearType = "YEAR" Then
                Me.cboAssetType.Focus()
            Else
                Me.cboPeriod.Focus()
            End If
        End If

    End Sub
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        ' Mirrors the Down button, stepping to the previous grid row instead.
        If gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
            With pclsTrxARCAEntry
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtCAExpenditureDisp, txtCAExpenditureHistAdj, txtCAExpdentireBalBf, txtCAExpenditureAddition, txtCAExpenditureHPInstall, txtCAExpenditureTransfer, txtCAExpenditureAdj, txtCAResidualDisp, txtCAResidualHistAdj, txtCAResidualBalBf, txtCAResidualAddition, txtCAResidualHPInstall, txtCAResidualTransfer, txtCAResidualAdj) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj, Me.Name) Then
                            'Navigate the record
                            blnFormLoad = True
                            With pclsTrxARCAEntry
                                .gf_ClearFormVer2(Me)
                                Call gs_ClearForm()
                            End With
                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboAssetType)
                            Call NavigateUp()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                Me.cboAssetType.Focus()
                            Else
                                Me.cboPeriod.Focus()
                            End If

                        End If
                    End If

                End If
            End With
        Else
            blnFormLoad = True
            Call NavigateUp()
            blnFormLoad = False

            If gTransactionYearType = "YEAR" Then
                Me.cboAssetType.Focus()
            Else
                Me.cboPeriod.Focus()
            End If
        End If

    End Sub
    Private Sub NavigateUp()
        Dim sPrevFinCode As String = sFinCode
        Try
            ' Rows are read in the grid's display order. Any error is reported, and iCurRow
            ' changes only after RetrieveFormData returns, so a failed load leaves the position
            ' unchanged.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_CAEntry_Code").Value
                Call RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' RetrieveFormData may have thrown before resetting blnDoubleClick. Leaving it True
            ' would make every later gs_RefreshForm skip retrieval, so it is cleared here.
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub NavigateDown()
        Dim sPrevFinCode As String = sFinCode
        Try
            ' The last valid index is Rows.Count - 1. With 5 rows and iCurRow = 4, nothing
            ' happens, and iCurRow advances only after the load succeeds.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_CAEntry_Code").Value
                Call RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record named by sFinCode. blnDoubleClick is raised first so any detail refresh
    ''' triggered while the combos are filled does not retrieve a second time. If gf_RetrieveRecord
    ''' returns False, no balances or linkage are fetched and iDeleteDirty is left as it was.
    ''' </summary>
    Private Sub RetrieveFormData()
        Dim sFiscalMonth As String

        blnDoubleClick = True


        'Filling Text Box With Saved Values
        With pclsTrxARCAEntry
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, cboCAItem, txtCAExpenditureHistAdj, txtCAResidualHistAdj, txtCAExpenditureAddition, txtCAResidualAddition, txtCAExpenditureAdj, txtCAResidualAdj) Then
                ' The period is read only after the record has been retrieved, because the balance
                ' and linkage lookups need the loaded period and not the one shown before.
                sFiscalMonth = cboPeriod.Text
                'Retreive Amount from Balance B/F
                .gs_RetrieveBalBF(cboCAItem.Text("Fin_AR_CAItem_Code"), sFiscalMonth, txtCAExpdentireBalBf, txtCAResidualBalBf, numPrePeriodAA, numPrePeriodIA)

                'Retrieve Amount from Current Period
                .gs_RetrieveCurrentPeriodLinkage(cboCAItem.Text("Fin_AR_CAItem_Code"), sFiscalMonth, txtCAExpenditureHPInstall, txtCAResidualHPInstall, txtCAExpenditureTransfer, txtCAResidualTransfer, txtCAExpenditureDisp, txtCAResidualDisp)

                ps_ComputeTotal()

                iDeleteDirty = 1

            End If
        End With

        blnDoubleClick = False
    End Sub
    ''' <summary>
    ''' Edits to the historical adjustment boxes mark the form dirty and recompute the totals, but
    ''' only when they come from the user rather than a programmatic fill.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCAExpenditureHistAdj.TextChanged, txtCAResidualHistAdj.TextChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub
    ''' <summary>
    ''' The residual addition follows the expenditure addition. The value is rewritten through
    ''' FormatNumber with zero decimals, so an entry of 1234.6 appears as 1,235 under common
    ''' regional settings.
    ''' </summary>
    Private Sub txtCAExpenditureAddition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCAExpenditureAddition.TextChanged
        Dim dblTmp As Double
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()

            dblTmp = IsDBNumberNull(txtCAExpenditureAddition.Text)
            txtCAResidualAddition.Text = FormatNumber(dblTmp, False)
            ps_ComputeTotal()


        End If
    End Sub
    ''' <summary>
    ''' The residual adjustment follows the expenditure adjustment in the same way before the totals
    ''' are recomputed.
    ''' </summary>
    Private Sub txtCAExpenditureAdj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCAExpenditureAdj.TextChanged
        Dim dblTmp As Double

        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()

            dblTmp = IsDBNumberNull(txtCAExpenditureAdj.Text)
            txtCAResidualAdj.Text = FormatNumber(dblTmp, False)
            ps_ComputeTotal()

        End If
    End Sub
    ''' <summary>
    ''' Derives the IA and AA amounts from the boxes already filled. The disposal total up to the
    ''' previous period is fetched on every call, so each keystroke in an amount box causes these
    ''' lookups. The result goes to txtCAIA and txtCAAA.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblAgreedValueTotal As Double
        Dim dblCAResidualOutBal As Double
        Dim dblCAExpenditureOutBal As Double
        Dim dblCAIAAdd As Double
        Dim dblCAAA As Double
        Dim bRtn As Boolean

        Dim dblDispCurYearTotal As Double = 0.0

        bRtn = pclsTrxARCAEntry.gf_RetrieveClaimIADispose()
        pclsTrxARCAEntry.gs_RetrieveDispCurrentYearToDateUntilPrevPeriod(cboCAItem.Text("Fin_AR_CAItem_Code"), cboPeriod.Text, dblDispCurYearTotal)


        'RESET dblCAExpenditureOutBal
        dblCAExpenditureOutBal = 0.0

        ' The IA base is addition plus HP install. It drops to zero only when there is a disposal
        ' this period or earlier in the year and gf_RetrieveClaimIADispose returned False. For
        ' example, with no disposals, addition 10000, HP 0 and IA 20, the IA is 2000.
        If IsDBNumberNull(txtCAExpenditureDisp.Text) + dblDispCurYearTotal = 0.0 Then
            dblCAExpenditureOutBal = IsDBNumberNull(txtCAExpenditureAddition.Text) + IsDBNumberNull(txtCAExpenditureHPInstall.Text)
        ElseIf IsDBNumberNull(txtCAExpenditureDisp.Text) + dblDispCurYearTotal <> 0.0 And bRtn = True Then
            dblCAExpenditureOutBal = IsDBNumberNull(txtCAExpenditureAddition.Text) + IsDBNumberNull(txtCAExpenditureHPInstall.Text)
        End If

        dblCAIAAdd = IsDBNumberNull(txtIA.Text) / 100 * dblCAExpenditureOutBal
        dblCAIAAdd = Math.Round(dblCAIAAdd, 0)
        txtCAIA.Text = FormatNumber(dblCAIAAdd, False)

        ' In periodic mode, a disposal without the claim flag replaces the shown IA with its
        ' current value minus numPrePeriodIA. With a zero base and numPrePeriodIA of 1500, the box
        ' shows -1,500. dblCAIAAdd keeps the rounded value from before this step.
        If gTransactionYearType <> "YEAR" Then
            'Check if got Eligible Capital Allowance Claimed and Disposal
            If bRtn = False Then
                'Check If Got Claim In Disposal
                If IsDBNumberNull(txtCAExpenditureDisp.Text) + dblDispCurYearTotal <> 0.0 Then
                    dblCAExpenditureOutBal = 0.0
                    dblCAExpenditureOutBal = CDbl(IsDBStrNull(txtCAIA.Text)) + (numPrePeriodIA * -1)
                    txtCAIA.Text = FormatNumber(dblCAExpenditureOutBal, False)
                End If
            End If 'bRtn = False
        End If


        ' AA is AA% of the sum of all seven expenditure boxes. With AA 10 and a total of 50000, it
        ' is 5000 before gs_ComputeAAPartB. The box shows whatever value dblCAAA holds after that
        ' call.
        dblAgreedValueTotal = IsDBNumberNull(txtCAExpenditureHistAdj.Text) + IsDBNumberNull(txtCAExpdentireBalBf.Text) + IsDBNumberNull(txtCAExpenditureAddition.Text) + IsDBNumberNull(txtCAExpenditureHPInstall.Text) + IsDBNumberNull(txtCAExpenditureTransfer.Text) + IsDBNumberNull(txtCAExpenditureDisp.Text) + IsDBNumberNull(txtCAExpenditureAdj.Text)
        dblCAAA = IsDBNumberNull(txtAA.Text) / 100 * dblAgreedValueTotal

        dblCAResidualOutBal = IsDBNumberNull(txtCAResidualHistAdj.Text) + IsDBNumberNull(txtCAResidualBalBf.Text) + IsDBNumberNull(txtCAResidualAddition.Text) + IsDBNumberNull(txtCAResidualHPInstall.Text) + IsDBNumberNull(txtCAResidualTransfer.Text) + IsDBNumberNull(txtCAResidualDisp.Text) + IsDBNumberNull(txtCAResidualAdj.Text)
        pclsTrxARCAEntry.gs_ComputeAAPartB(chkAARateFactor, dblCAAA, cboPeriod.Text, dblCAResidualOutBal, dblCAIAAdd, numPrePeriodAA)
        txtCAAA.Text = FormatNumber(dblCAAA, False)
    End Sub
End Class
