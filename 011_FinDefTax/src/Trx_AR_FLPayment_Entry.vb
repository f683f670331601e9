' Runs a data-entry form for one payment record that holds qualifying and non-qualifying principle
' and interest amounts, keyed by period, asset item and payment type. The summary tab's grid picks
' a record, and the details tab edits it through cascading lookups: asset type, then main
' category, then sub category, then asset item. Every save, delete and retrieval goes through
' pclsTrxARFLPaymentEntry. The form-level fields sFinCode, iCurRow, mblnDirty, blnFormLoad and
' blnDoubleClick carry state between the event handlers. Code that fills controls sets blnFormLoad
' or blnDoubleClick first, so the TextChanged events it causes are not taken as user edits and do
' not start a second lookup.
Option Strict Off
Option Explicit On

Public Class Trx_AR_FLPayment_Entry
    Private pclsTrxARFLPaymentEntry As New clsTrxARFLPaymentEntry
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private pclsTrxARFLEntry As New clsTrxARFLEntry
    ''' <summary>
    ''' Clean or Dirty. The close, tab-leave and navigate prompts all read it, so any handler that
    ''' loads or resets data must set it back to Clean afterwards.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record shown on the details tab. It is handed to every validate, save, delete and
    ''' retrieve call, and it is cleared to an empty string by gs_ClearForm.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index of the summary grid row last loaded. A double-click sets it, and the Up and Down
    ''' buttons move it. gs_ClearForm does not reset it, so navigation continues from the last row
    ''' shown.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is running, so tabpDetails_Leave skips its own save prompt. It is set
    ''' back to 0 whenever the close is cancelled.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' 1 once a stored record has been loaded into the form and 0 otherwise. The value is passed to
    ''' gf_DeleteInfo when Delete is pressed.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores changes to the amount boxes, so values written by code
    ''' are neither marked dirty nor totalled again.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True while RetrieveFormData fills the controls, so gs_RefreshForm does no record lookup of
    ''' its own. It also starts True, so events raised during Load skip the lookup until Load clears
    ''' it.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Private dsData As New DataGridView
    ''' <summary>
    ''' Filter text copied from the summary grid's label. It is applied again when the user returns
    ''' to the summary tab.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    ''' <summary>
    ''' iClickTime is set first so the details tab's Leave event, raised while the form closes, does
    ''' not prompt a second time. Yes validates and saves and cancels the close if any step fails;
    ''' Cancel keeps the form open.
    ''' </summary>
    Private Sub Trx_AR_FLPayment_Entry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                With pclsTrxARFLPaymentEntry
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, cboTypeOfPayment, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying, Me.Name) Then
                                mblnDirty = Modified.Clean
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
            ' No lets the close go ahead and discards unsaved changes.
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Sets the text limits and fills the grid and lookups. Focus then goes to the asset type when
    ''' the transaction year type is "YEAR", and to the period otherwise.
    ''' </summary>
    Private Sub Trx_AR_FLPayment_Entry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARFLPaymentEntry
            .gf_SetMaxlengthVer2(Me, "Trx_AR_FLPayment_Entry_Main", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
        End With

        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The flags are cleared and the state set to Clean only after initialization, because the
        ' combo TextChanged handlers run during setup and mark the form Dirty.
        blnFormLoad = False
        blnDoubleClick = False
        mblnDirty = Modified.Clean
        pnlData.Visible = False
    End Sub

    Private Sub Trx_AR_FLPayment_Entry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' A user without view rights has the form closed right after it appears.
        If Not gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Hides the key column of the lookup grid and sets the width and header text of the visible
    ''' Description column.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Drives the category cascade. When the filter option is unchecked, a new asset type blanks
    ''' the three lower combos, reloads the main categories and enables only the main category.
    ''' Blanking those combos raises their own TextChanged handlers as well.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()

        If Not chkFilterOption.Checked Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""

            ' The main category list is reloaded even when the asset type has just been blanked.
            ' The combo is then disabled below.
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)

            If cboAssetType.Text.Trim = "" Then
                cboMainCat.Enabled = False
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            Else
                cboMainCat.Enabled = True
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            End If
        End If

        ' Any change of asset type marks the form Dirty, whether or not the cascade ran.
        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' Hides the key and RowNo columns and labels the code and description columns for the main
    ''' category lookup.
    ''' </summary>
    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With cboMainCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Same cascade, one level down. A new main category blanks the sub category and asset item,
    ''' reloads the sub categories, and enables only the sub category.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()

        If Not chkFilterOption.Checked Then
            cboSubCat.Text = ""
            cboAssetItem.Text = ""

            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)

            If cboMainCat.Text.Trim = "" Then
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            Else
                cboSubCat.Enabled = True
                cboAssetItem.Enabled = False
            End If
        End If

        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' Hides the key and RowNo columns and labels the code and description columns for the sub
    ''' category lookup.
    ''' </summary>
    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding
        With cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Last step of the cascade. The asset item list is reloaded for the chosen sub category, and
    ''' the item combo is enabled only when a sub category is set.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()

        If Not chkFilterOption.Checked Then
            cboAssetItem.Text = ""

            pclsTrxARFLEntry.gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)

            If cboSubCat.Text.Trim = "" Then
                cboAssetItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
            End If
        End If

        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' Hides the key and RowNo columns and labels the code and description columns for the asset
    ''' item lookup.
    ''' </summary>
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
        With cboAssetItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Passes the chosen item and its upper-level combos to the FL entry helper. gs_RefreshForm
    ''' then decides whether a stored payment exists for the item, period and payment type.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        pclsTrxARFLEntry.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Hides the ParameterID and RowNo columns of the payment type lookup.
    ''' </summary>
    Private Sub cboTypeOfPayment_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboTypeOfPayment.DataCompleteBinding
        With cboTypeOfPayment.frmLookUpDGV.dgvLookUp
            .Columns("ParameterID").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub
    ''' <summary>
    ''' A change of payment type alters the record key, so the detail panel is worked out again.
    ''' </summary>
    Private Sub cboTypeOfPayment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeOfPayment.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Labels the FiscalMonth column of the period lookup as "Period".
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' A change of period alters the record key, so the detail panel is worked out again.
    ''' </summary>
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Loads the detail panel for the item, payment type and period now selected. If any of the
    ''' three is blank, the amounts are zeroed and the panel is hidden. Outside RetrieveFormData it
    ''' also looks up a stored record for the combination, and it holds blnFormLoad True so the
    ''' amounts it writes are not counted as edits.
    ''' </summary>
    Private Sub gs_RefreshForm()
        If Not blnDoubleClick Then blnFormLoad = True

        mdiMain.ErrorProvider.Clear()

        If cboAssetItem.Text.Trim <> "" And cboTypeOfPayment.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            ' gs_ClearFormDetail hides the panel, so the panel is shown again only after the
            ' clear.
            gs_ClearFormDetail()

            pnlData.Visible = True

            If Not blnDoubleClick Then
                ' The first lookup takes the period as plain text. sFinCode is checked right after
                ' it, so this call decides whether a full record is loaded.
                Dim sPeriod As String = cboPeriod.Text
                With pclsTrxARFLPaymentEntry
                    .gf_RetrieveRecord(sFinCode, sPeriod, cboAssetItem, cboTypeOfPayment)

                    ' Reset before the lookup, so a combination with no stored record is not
                    ' treated as loaded.
                    iDeleteDirty = 0
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment,
                                           chkFilterOption, txtPrincipleQualifying, txtInterestQualifying,
                                           txtPrincipleNonQualifying, txtInterestNonQualifying) Then
                            iDeleteDirty = 1
                        End If
                    End If
                End With

                ' Totals are recalculated even when nothing was found, which gives zeros from the
                ' cleared boxes.
                ps_ComputeTotal()
            End If
        Else
            gs_ClearFormDetail()
        End If

        If Not blnDoubleClick Then blnFormLoad = False

        ' Any run of this refresh leaves the form Dirty, including one caused by RetrieveFormData.
        ' Callers that load records set Clean again afterwards.
        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' When checked, only the asset item combo stays enabled and its list is loaded straight away.
    ''' When unchecked, each level from asset type down is enabled, and its list reloaded, only if
    ''' the level above holds text.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()

        If chkFilterOption.Checked Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True

            pclsTrxARFLEntry.gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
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
                pclsTrxARFLEntry.gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
                cboAssetItem.Enabled = True
            Else
                cboAssetItem.Enabled = False
            End If
        End If

        ' The flag is held True around the clear, so the zeros written to the amount boxes do not
        ' reach DataTextChanged.
        blnFormLoad = True
        If cboPeriod.Text.Trim = "" Or cboAssetItem.Text.Trim = "" Then gs_ClearFormDetail()
        blnFormLoad = False
        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' Puts the form back to a blank new entry. The filter option is checked last, so its
    ''' CheckedChanged handler, when the value actually changes, has the final say on which combos
    ''' are enabled.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboAssetType.Text = "" : cboAssetType.Enabled = True
        cboMainCat.Text = "" : cboMainCat.Enabled = False
        cboSubCat.Text = "" : cboSubCat.Enabled = False
        cboAssetItem.Text = "" : cboAssetItem.Enabled = False
        chkFilterOption.Checked = True
        cboTypeOfPayment.Text = ""

        gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Writes "0" to all nine amount boxes and hides the panel. Most callers set blnFormLoad first,
    ''' so these writes are not marked as edits.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtPrincipleQualifying.Text = "0"
        txtInterestQualifying.Text = "0"
        txtTotalQualifying.Text = "0"
        txtPrincipleNonQualifying.Text = "0"
        txtInterestNonQualifying.Text = "0"
        txtTotalNonQualifying.Text = "0"
        txtTotalPrinciple.Text = "0"
        txtTotalInterest.Text = "0"
        txtTotal.Text = "0"
    End Sub
    ''' <summary>
    ''' Runs when the grid's add label is clicked. It clears and reinitializes the form and opens
    ''' the details tab with a Clean state.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxARFLPaymentEntry
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
        End With

        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row into the details tab and records its index for Up and Down. It
    ''' also keeps the grid's filter text, unless the label is empty or holds only the dotted text.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_FLPaymentEntry_Code").Value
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

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        End If
        ' Both values are set after the retrieval, because the combo events raised during loading
        ' mark the form Dirty.
        iDeleteDirty = 1
        mblnDirty = Modified.Clean
    End Sub

    ''' <summary>
    ''' Prompts only when the tab control itself has focus and no close is running. Yes saves and
    ''' starts a new entry, Cancel does nothing, and any other answer discards the edits and resets
    ''' the form.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
            Exit Sub
        End If
        If tabInfomation.Focused Then
            Select Case gf_CloseForm(mblnDirty)
                Case Windows.Forms.DialogResult.Yes
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                Case Windows.Forms.DialogResult.Cancel
                Case Else
                    blnFormLoad = True
                    With pclsTrxARFLPaymentEntry
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
                    End With
                    blnFormLoad = False
                    mblnDirty = Modified.Clean
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the summary tab. With unsaved edits, the details tab is selected again. Otherwise
    ''' the form is reset and any remembered filter is applied to the grid once more.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARFLPaymentEntry
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else
                dtTable = dgvSummary.dgvData.DataSource
                ' Skips the first and last columns. Each string column replaces the previous
                ' RowFilter, and the loop stops at the first column with a positive MaxLength
                ' whose filter leaves any rows. If none does, the filter from the last string
                ' column tried stays in place.
                For i As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                        ' Quotes are doubled for the filter syntax. For example, the text a'b
                        ' becomes Like '%a''b%'.
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If
                    If dtTable.Columns(i).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
            ' Moving to the details tab sets the focus in the same way as Load and remembers the
            ' grid's current filter text.
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the security check, validation and save in that order, and each step needs the one
    ''' before it to succeed. The state is set to Clean before Close, so the closing handler
    ''' receives a Clean state.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARFLPaymentEntry
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, cboTypeOfPayment, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying, Me.Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save, the form is cleared and reinitialized for a new entry. A failed
    ''' step leaves the edits on screen.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARFLPaymentEntry
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, cboTypeOfPayment, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
                        mblnDirty = Modified.Clean

                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs a security check, a confirmation through gf_DeleteInfo with iDeleteDirty, and the
    ''' delete. After a successful delete the form is reset and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARFLPaymentEntry
            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, True, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        blnFormLoad = False
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
                        mblnDirty = Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboAssetType.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' iClickTime blocks the details tab's Leave prompt for the length of this close.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        ' Only Yes runs the validate, save and close path. Cancel, or a failed save, leaves the form
        ' open with its changes still pending.
        Select Case gf_CloseForm(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            ' No only marks the form Clean here.
            Case Windows.Forms.DialogResult.No
                mblnDirty = Modified.Clean
        End Select

        ' Cleared after the prompt, so later tab changes prompt again.
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Moves to the next grid row. If gf_NavigateRecord returns Yes, the current record must be
    ''' saved first; if the save fails, the form does not move. Any other answer moves without
    ''' saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARFLPaymentEntry
            Select Case gf_NavigateRecord(mblnDirty)
                Case Windows.Forms.DialogResult.Yes
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, cboTypeOfPayment, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying, Me.Name) Then
                                blnFormLoad = True
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
                                ' NavigateDown runs after gs_ClearForm, which leaves iCurRow as it
                                ' was, so the move is counted from the row last loaded.
                                NavigateDown()
                                blnFormLoad = False

                                If gTransactionYearType = "YEAR" Then
                                    cboAssetType.Focus()
                                Else
                                    cboPeriod.Focus()
                                End If
                            End If
                        End If
                    End If
                Case Else
                    blnFormLoad = True
                    NavigateDown()
                    blnFormLoad = False

                    If gTransactionYearType = "YEAR" Then
                        cboAssetType.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Mirror of the Down button, moving to the previous grid row with the same save rules.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARFLPaymentEntry
            Select Case gf_NavigateRecord(mblnDirty)
                Case Windows.Forms.DialogResult.Yes
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, cboTypeOfPayment, txtPrincipleQualifying, txtInterestQualifying, txtPrincipleNonQualifying, txtInterestNonQualifying, Me.Name) Then
                                blnFormLoad = True
                                .gf_ClearFormVer2(Me)
                                gs_ClearForm()
                                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboTypeOfPayment)
                                NavigateUp()
                                blnFormLoad = False

                                If gTransactionYearType = "YEAR" Then
                                    cboAssetType.Focus()
                                Else
                                    cboPeriod.Focus()
                                End If
                            End If
                        End If
                    End If
                Case Else
                    blnFormLoad = True
                    NavigateUp()
                    blnFormLoad = False

                    If gTransactionYearType = "YEAR" Then
                        cboAssetType.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Loads the row above iCurRow. If iCurRow is 0 nothing happens. iCurRow changes only after the
    ''' retrieval returns without an exception.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_FLPaymentEntry_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' On failure the previous key is put back and blnDoubleClick is cleared, because the
            ' retrieval may have stopped while the flag was still True.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row below iCurRow. With 5 rows the last index is 4, so the test 4 &lt; 4 fails and
    ''' nothing happens. On failure the old key is restored, as in NavigateUp.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < (dgvSummary.dgvData.Rows.Count - 1) Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_FLPaymentEntry_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' blnDoubleClick is held True while the combos are filled, so gs_RefreshForm makes no second
    ''' lookup. Totals and iDeleteDirty are set only when the retrieval reports success.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        With pclsTrxARFLPaymentEntry
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboTypeOfPayment,
                chkFilterOption, txtPrincipleQualifying, txtInterestQualifying,
                txtPrincipleNonQualifying, txtInterestNonQualifying) Then

                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Handles only the four input boxes, so the total boxes written by ps_ComputeTotal do not call
    ''' it again. Edits mark the form Dirty and recalculate the totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterestNonQualifying.TextChanged, txtPrincipleNonQualifying.TextChanged, txtInterestQualifying.TextChanged, txtPrincipleQualifying.TextChanged
        If blnFormLoad Then Exit Sub

        mblnDirty = Modified.Dirty
        mdiMain.ErrorProvider.Clear()
        ps_ComputeTotal()
    End Sub

    ''' <summary>
    ''' Row totals, column totals and a grand total. For example, qualifying 100 and 20 with
    ''' non-qualifying 50 and 5 give 120, 55, principle 150, interest 25 and total 175. FormatNumber
    ''' takes False as zero decimal places.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim sTemp As Double

        sTemp = IsDBNumberNull(txtPrincipleQualifying.Text) + IsDBNumberNull(txtInterestQualifying.Text)
        txtTotalQualifying.Text = FormatNumber(sTemp, False)

        sTemp = IsDBNumberNull(txtPrincipleNonQualifying.Text) + IsDBNumberNull(txtInterestNonQualifying.Text)
        txtTotalNonQualifying.Text = FormatNumber(sTemp, False)

        sTemp = IsDBNumberNull(txtPrincipleQualifying.Text) + IsDBNumberNull(txtPrincipleNonQualifying.Text)
        txtTotalPrinciple.Text = FormatNumber(sTemp, False)

        sTemp = IsDBNumberNull(txtInterestQualifying.Text) + IsDBNumberNull(txtInterestNonQualifying.Text)
        txtTotalInterest.Text = FormatNumber(sTemp, False)

        ' The grand total adds the two row totals as displayed, so it is built from their rounded
        ' values.
        sTemp = IsDBNumberNull(txtTotalQualifying.Text) + IsDBNumberNull(txtTotalNonQualifying.Text)
        txtTotal.Text = FormatNumber(sTemp, False)
    End Sub
End Class
