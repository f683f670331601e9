' Runs the disposal screen's load, close and lookup behaviour. Loading initializes the summary
' grid and the period and asset type lookups, hides the data panels and marks the form clean. The
' Shown handler closes the form when view permission is refused. Asset type, main category, sub
' category, asset item and CA item form a chain: when the filter option is off, each choice clears
' the lookups below it, reloads the next one and enables only that one. Lookup text changes set
' mblnDirty, which the closing handler uses to decide whether to validate and save through
' pclsTrxARDisposal before the form may close.
Partial Public Class Trx_AR_Disposal : Inherits bsForm

#Region "Controls"
    Public WithEvents txtRemarks As DrateTix.FMerge_TextBox
#End Region

#Region "Declarations"
#End Region

#Region "Form Handling Events"
    ''' <summary>
    ''' Every close attempt passes through here, and the answer from gf_CloseForm2 for the current
    ''' dirty flag picks the path. Yes runs the security check, then field validation, then the
    ''' save, each only if the step before it succeeded. The first failure cancels the close so the
    ''' user can correct the data. Cancel keeps the form open, and any other answer lets it close
    ''' without saving.
    ''' </summary>
    Private Sub Trx_AR_Disposal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' iClickTime is raised while closing and set back to 0 on every path that keeps the form
        ' open.
        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                If pclsTrxARDisposal.gf_ValidateUserSecurities(True) = True Then
                    If pclsTrxARDisposal.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtADQualifying, txtCostQualifying, txtADNonQualifying, txtCostNonQualifying, sTypeOFFinance, txtTWDV, txtCapitalAllowanceClaimed, txtFLCreditor, txtCostTotal) = True Then
                        If pclsTrxARDisposal.gf_SaveRecord(sFinCode, cboPeriod, sTypeOFFinance, cboAssetItem, cboCAItem, txtRemarks, chkClawback, txtDisposalProceedQualifying, txtDisposalProceedNonQualifying, txtCostQualifying, txtCostNonQualifying, txtADQualifying, txtADNonQualifying, txtTWDV, txtNotionalAllowance, txtFLCreditor, chkClassDisposalItem, txtTypeFinance, Me.Name) = True Then
                            ' Only a successful save marks the form clean, and the close then
                            ' proceeds because e.Cancel stays unset.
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
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub


    ''' <summary>
    ''' Sets field lengths and initial lookups, places focus, then resets the load, double-click and
    ''' dirty flags and hides the data panels.
    ''' </summary>
    Private Sub Trx_AR_Disposal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pclsTrxARDisposal.gf_SetMaxlengthVer2(Me, "Trx_AR_Disposal_Main", Nothing)
        pclsTrxARDisposal.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)

        ' Transactions of type "YEAR" start at the asset type lookup, and all others start at the
        ' period.
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False

        blnDoubleClick = False

        ' Reset after initialization, so a TextChanged handler that ran while the lookups were
        ' filled does not leave the form marked as changed.
        mblnDirty = clsData.Modified.Clean

        pnlData.Visible = False
        pnlOwn.Visible = False
        pnlFinanceLease.Visible = False

    End Sub


    Private Sub Trx_AR_Disposal_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The permission check runs in Shown rather than Load, so a refused user sees the form
        ' close after it appears. That close still goes through the closing handler, with
        ' mblnDirty already Clean from Load.
        If clsData.gf_ValidateAllowViewForm("MultiTranx", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If

    End Sub

#End Region

#Region "Lookup Events"
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding

        ' Each column name must match a column the lookup returns, or the property set fails. The
        ' key column is hidden so only the description shows.
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With

    End Sub

    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged

        mdiMain.ErrorProvider.Clear()

        ' With the filter option off, the hierarchy is enforced: a new asset type empties every
        ' lookup below it, reloads main categories and enables main category only when a type is
        ' chosen. With it on, lower selections and their enabled state are kept, but the form is
        ' still marked dirty.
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

        mblnDirty = clsData.Modified.Dirty

    End Sub

    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding

        With cboMainCat.frmLookUpDGV.dgvLookUp
            ' The key and RowNo columns are hidden, leaving code and description visible.
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With

    End Sub

    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged

        mdiMain.ErrorProvider.Clear()

        ' This is the same rule one level down: sub categories reload from the chosen main
        ' category, and only sub category is enabled.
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

        mblnDirty = clsData.Modified.Dirty

    End Sub

    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding

        With cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With

    End Sub

    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged

        mdiMain.ErrorProvider.Clear()

        ' Asset items load through pclsTrxAREntry, which is also given the filter option.
        If chkFilterOption.Checked = False Then

            cboAssetItem.Text = ""
            cboCAItem.Text = ""

            pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)

            If cboSubCat.Text.Trim = "" Then
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
                cboCAItem.Enabled = False
            End If
        End If

        mblnDirty = clsData.Modified.Dirty

    End Sub

    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding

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
    ''' Unlike the levels above, this runs whatever the filter option is, and it neither clears the
    ''' error provider nor marks the form dirty. It reloads CA items for the chosen asset,
    ''' reinitializes the form from the asset item, then sets CA item visibility.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged

        cboCAItem.Text = ""

        pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)

        pclsTrxARDisposal.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, sTypeOFFinance, txtTypeFinance)

        If cboAssetItem.Text.Trim = "" Then
            cboCAItem.Enabled = False
        Else
            cboCAItem.Enabled = True
        End If

        ' The CA item label and lookup show only when sTypeOFFinance equals "FINTYPE2". This test
        ' reads the variable after gf_IntializeForm has received it, so the call must stay first.
        If sTypeOFFinance = "FINTYPE2" Then
            lblCAItem.Visible = True
            cboCAItem.Visible = True
        Else
            lblCAItem.Visible = False
            cboCAItem.Visible = False
        End If

        gs_RefreshForm()

    End Sub

    Private Sub cboCAItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboCAItem.DataCompleteBinding

        With cboCAItem.frmLookUpDGV.dgvLookUp
            ' The key and RowNo columns are hidden, and the remaining columns get CA item
            ' headings.
            .Columns("Fin_AR_CAItem_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "CA Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "CA Item"
            .Columns("Description").Width = 150
        End With

    End Sub

    ''' <summary>
    ''' Handles cboCAItem.TextChanged despite its name, and only refreshes the form.
    ''' </summary>
    Private Sub cboFromCAItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCAItem.TextChanged

        gs_RefreshForm()

    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding

        With cboPeriod.frmLookUpDGV.dgvLookUp
            ' The period lookup shows just the fiscal month, headed as "Period".
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With

    End Sub

    ''' <summary>
    ''' A period change refreshes the form but does not touch the lookup chain or the dirty flag.
    ''' </summary>
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged

        gs_RefreshForm()

    End Sub

#End Region

End Class
