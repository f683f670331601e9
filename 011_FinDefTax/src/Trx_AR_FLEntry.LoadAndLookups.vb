' Handles loading, the lookup chain and closing of a form that enters interest and principle
' historical adjustments and additions for one asset item and period. The asset type, main
' category, sub category and asset item lookups form a chain. Each TextChanged handler clears the
' levels below, reloads the next lookup and enables only that level, unless chkFilterOption is
' checked; then the asset item lookup is loaded directly. A change of asset item or period goes to
' gs_RefreshForm, which clears the detail and, once both are filled, loads the saved entry, the
' brought-forward balances and the current-period linkage, then recomputes totals. blnFormLoad and
' blnDoubleClick are shared flags around that refresh, and mblnDirty is handed to gf_CloseForm2
' when the form closes.
Imports System.Windows.Forms.DataGridViewCell
Imports System.Security.Permissions
Imports Microsoft.VisualBasic

Partial Public Class Trx_AR_FLEntry
    Inherits FinDefTax.bsForm

#Region "Form Event Box"

    ''' <summary>
    ''' iClickTime is set to 1 while the close prompt and save run, and every path that cancels the
    ''' close sets it back to 0. Yes from gf_CloseForm2 leads to a security check, validation and
    ''' save; Cancel keeps the form open; any other result lets the close go ahead without saving.
    ''' </summary>
    Private Sub Trx_AR_FLEntry_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ds_Code As System.Windows.Forms.DialogResult

        iClickTime = 1
        ds_Code = clsData.gf_CloseForm2(Me, mblnDirty)
        Select Case ds_Code
            Case System.Windows.Forms.DialogResult.Yes
                With pclsTrxARFLEntry
                    ' If the security check, validation or save fails, the close is cancelled and
                    ' the entered values stay on screen. Only a successful save marks the form
                    ' Clean.
                    If .gf_ValidateUserSecurities(True) = True Then
                        'Check all special key validation
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem) = True Then
                            'Save record
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, _
                                             txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, _
                                             txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition, Me.Name) = True Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                                Exit Select
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                            Exit Select
                        End If

                    Else
                        iClickTime = 0
                        e.Cancel = True
                        Exit Select
                    End If
                End With

            ' Cancel from the prompt stops the close and attempts no save.
            Case System.Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select

    End Sub

    ''' <summary>
    ''' Max lengths and form initialisation run before the flags are reset, so mblnDirty ends as
    ''' Clean whatever those calls left in it. The detail tab stays hidden until gs_RefreshForm
    ''' finds both an asset item and a period.
    ''' </summary>
    Private Sub Trx_AR_FLEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With pclsTrxARFLEntry
            .gf_SetMaxlengthVer2(Me, "Trx_AR_FLEntry_Main", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
        End With

        '-- New Requirement 5 12 2014
        ' If AT Financial Year set default focus on Asset Type
        ' If CY Financial Year set default focus on Period
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        mblnDirty = clsData.Modified.Clean

        TabControlDetail.Visible = False 'initialize tab control visible to false 
    End Sub

    ''' <summary>
    ''' The MultiTranx view permission for the user's group is checked only after the form is
    ''' displayed. Me.Close then runs the FormClosing handler above like any other close.
    ''' </summary>
    Private Sub Trx_AR_FLEntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnIsAllowEntry As Boolean

        blnIsAllowEntry = clsData.gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False)
        If blnIsAllowEntry = False Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Lookup Event Handler"

    ''' <summary>
    ''' These column names must match the columns of the data bound to the lookup grid. The code
    ''' column is hidden, so only the description shows.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' This is the first level of the lookup chain. Clearing the three lower levels stops a stale
    ''' main category, sub category or item from surviving a change of asset type.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        'for multiselection lookups,  redefine data binding for datagridview, do clear if criteria change 

        If chkFilterOption.Checked = False Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            ' The main category list is rebuilt from the new asset type. A blank type leaves every
            ' lower level disabled; a filled one enables only cboMainCat.
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
            If cboAssetType.Text.Trim() = "" Then
                cboMainCat.Enabled = False
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            Else
                cboMainCat.Enabled = True
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            End If

        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' This uses the same layout as the asset type lookup, but RowNo is also hidden and the visible
    ''' Code column gets its own header.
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
    ''' This is the second level of the chain. Once a main category is chosen, only cboSubCat is
    ''' enabled, and the asset item waits for a sub category.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()

        If chkFilterOption.Checked = False Then
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
            If cboMainCat.Text.Trim() = "" Then
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            Else
                cboSubCat.Enabled = True
                cboAssetItem.Enabled = False
            End If
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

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
    ''' This is the third level. The asset item lookup is loaded through gf_AssetItemFLOnly, the
    ''' same call the filter checkbox uses; here it gets the unchecked box and the chosen sub
    ''' category.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()

        If chkFilterOption.Checked = False Then
            ' Blanking cboAssetItem can raise its TextChanged handler, which runs gs_RefreshForm
            ' and clears the detail.
            cboAssetItem.Text = ""
            pclsTrxARFLEntry.gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
            If cboSubCat.Text.Trim() = "" Then
                cboAssetItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
            End If
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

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
    ''' Both the asset item and the period feed gs_RefreshForm, so a change to either one reloads or
    ''' clears the entry fields.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        gs_RefreshForm()
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

#End Region

#Region "Function & Subroutine"

    ''' <summary>
    ''' The refresh picks one of four cases by whether the asset item and period are blank. Every
    ''' case clears the detail first, and only the case with both filled shows the tab and loads
    ''' data.
    ''' </summary>
    Private Sub gs_RefreshForm()

        ' blnFormLoad is held True for the refresh unless a double-click is in progress; in that
        ' case its value is left untouched at both ends.
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()

        If cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()

        ElseIf cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim <> "" Then
            'clear GDV only : due to refresh dgv requirement
            gs_ClearFormDetail()

            'clear look up
            pclsTrxARFLEntry.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)

        ElseIf cboAssetItem.Text.Trim <> "" And cboPeriod.Text.Trim = "" Then
            gs_ClearFormDetail()

            pclsTrxARFLEntry.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)

        Else
            gs_ClearFormDetail()
            TabControlDetail.Visible = True

            pclsTrxARFLEntry.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)

            'default load at first record
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            ' During a double-click the tab and lookups are still reset, but no record, balance or
            ' linkage is retrieved.
            If blnDoubleClick = False Then

                Dim sMonth As String

                sMonth = Me.cboPeriod.Text
                With pclsTrxARFLEntry
                    ' sFinCode is tested right after this call. An empty code skips loading the
                    ' entry fields and leaves iDeleteDirty at 0.
                    .gf_RetrieveRecord(sFinCode, sMonth, cboAssetItem)
                    ' iDeleteDirty becomes 1 only when the full retrieve returns True. So the
                    ' delete path sees 0 for a period that has no saved entry or an empty
                    ' sFinCode.
                    iDeleteDirty = 0
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, _
                                           txtInterestQualifyingHisAdj, txtInterestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, _
                                           txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition) = True Then
                            'delete is allowed only if record exist
                            iDeleteDirty = 1
                        End If
                    End If
                    ' Brought-forward balances and the current-period linkage are loaded even when
                    ' no saved entry exists. Both are keyed by the value read with
                    ' Text("Fin_AR_Item_Code") and the period text.
                    .gs_RetrieveBalBF(cboAssetItem.Text("Fin_AR_Item_Code"), _
                             sMonth, _
                             txtPrincipleQualifyingBalBF, _
                             txtPrincipleNonQualifyingBalBF, _
                             txtInterestQualifingBalBF, _
                             txtInterestNonQualifingBalBF)

                    .gs_RetrieveCurrentPeriodLinkage(cboAssetItem.Text("Fin_AR_Item_Code"), _
                             sMonth, _
                             txtPrincipleQualifyingRepayment, _
                             txtPrincipleNonQualifyingRepayment, _
                             txtPrincipleQualifyingSettlement, _
                             txtPrincipleNonQualifyingSettlement, _
                             txtInterestQualifyingRepayment, _
                             txtInterestNonQualifyingRepayment, _
                             txtInterestQualifyingSettlement, _
                             txtInterestNonQualifyingSettlement)
                End With
                ' Totals are computed only after the entry, balance and linkage fields are all
                ' filled, so they include the loaded values.
                ps_ComputeTotal()
            End If
        End If
        If blnDoubleClick = False Then blnFormLoad = False


        ' The form is marked Dirty after every refresh, even one that only loaded data. So a later
        ' close passes Dirty to gf_CloseForm2.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' This only turns the historical adjustment labels and boxes on; nothing in this handler turns
    ''' them off.
    ''' </summary>
    Private Sub gs_RefreshFormShowHistAdjControl()

        lblPrincipleHistAdj.Visible = True
        txtPrincipleQualifyingHistAdj.Visible = True
        txtPrincipleNonQualifyingHistAdj.Visible = True
        txtPrincipleTotalHistAdj.Visible = True
        lblInterestHisAdj.Visible = True
        txtInterestQualifyingHisAdj.Visible = True
        txtInterestNonQualifyingHisAdj.Visible = True
        txtInterestTotalHisAdj.Visible = True
    End Sub

#End Region

#Region "Checkbox Event Handler"

    ''' <summary>
    ''' Checking the box skips the chain and fills the asset item lookup directly. Unchecking it
    ''' rebuilds the chain from whatever text each level still holds.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()

        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True

            With pclsTrxARFLEntry
                .gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
            End With

        Else
            cboAssetType.Enabled = True
            ' Each level is rebuilt from its parent's remaining text and enabled only if that
            ' parent is filled. For example, with type and main category filled but sub category
            ' blank, cboAssetItem stays disabled.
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
                With pclsTrxARFLEntry
                    .gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
                End With

                cboAssetItem.Enabled = True
            Else
                cboAssetItem.Enabled = False
            End If

        End If

        ' blnFormLoad is held True only around the clear, in the same way gs_RefreshForm brackets
        ' its work. The detail is cleared whenever the period or the asset item is blank.
        blnFormLoad = True

        If cboPeriod.Text.Trim = "" Or cboAssetItem.Text.Trim = "" Then
            gs_ClearFormDetail()
        End If

        blnFormLoad = False

        mblnDirty = clsData.Modified.Dirty


    End Sub

#End Region

End Class
