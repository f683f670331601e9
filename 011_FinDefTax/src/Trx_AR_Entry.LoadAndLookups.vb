' Runs the close, load and show events of the asset register transaction entry form and the
' chained lookups from asset type down to asset item. On close, clsData.gf_CloseForm2 asks about
' pending changes, and a Yes answer runs the security check, validation and save through
' pclsTrxAREntry, cancelling the close when any of them fails. Load sets field lengths and the
' first lookups, and Shown closes the form when the user group may not view it. While
' chkFilterOption is unchecked, changing asset type, main category or sub category clears the
' lower lookups, reloads the next one and enables only that one.
#Region "Imports"

Imports FinDefTax.clsGeneral
Imports DrateTix.FMerge_NumberBox
Imports DrateTix.FMERGE_TextBox
Imports DrateTix.FMerge_LookUp

Imports System.Data.SqlClient
#End Region

Partial Public Class Trx_AR_Entry
    Inherits FinDefTax.bsForm

    ''' <summary>
    ''' gf_CloseForm2 gets mblnDirty and returns a DialogResult. No leaves the close alone, Yes
    ''' tries to save first, and Cancel keeps the form open. iClickTime is set to 1 here and put
    ''' back to 0 on every path that cancels the close.
    ''' </summary>
    Private Sub Trx_AR_Entry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intResponse As Integer

        Dim booPass As Boolean
        iClickTime = 1
        intResponse = clsData.gf_CloseForm2(Me, mblnDirty)

        Select Case intResponse
            Case Windows.Forms.DialogResult.No
                ' Warning Message has prompted when User clicks 'Save'
            Case Windows.Forms.DialogResult.Yes
                With pclsTrxAREntry
                    booPass = True
                    ' Security is checked before validation, so a user without rights never
                    ' reaches validation or the save, and the form stays open.
                    If .gf_ValidateUserSecurities(booPass) Then
                        ' Validation errors are shown through mdiMain's ErrorProvider. A false
                        ' result keeps the form open so the user can correct the flagged field.
                        booPass = .gf_Validate(mdiMain.ErrorProvider, _
                                            sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, _
                                            cboSubCat, cboAssetItem, sTypeOFFinance, _
                                            TabControlDetail, _
                                            txtACVQualifyingHistAdj, _
                                            txtACVQualifyingAddition, _
                                            txtACVQualifyingAdjImpair, _
                                            txtACVQualifyingBalCF)

                        If Not booPass Then
                            iClickTime = 0
                            e.Cancel = True
                        Else
                            booPass = True
                            ' All twelve amount boxes are saved: qualifying and non-qualifying AD
                            ' and ACV, three each. The form name is passed with them.
                            booPass = .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, _
                                                            txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, _
                                                            txtADQualifyingAdjImpair, _
                                                            txtADNonQualifyingHisAdj, _
                                                            txtADNonQualifyingCharrgePeriod, _
                                                            txtADNonQualifyingAdjImpair, _
                                                            txtACVQualifyingHistAdj, _
                                                            txtACVQualifyingAddition, _
                                                            txtACVQualifyingAdjImpair, _
                                                            txtACVNonQualifyingHistAdj, _
                                                            txtACVNonQualifyingAddition, _
                                                            txtACVNonQualifyingAdjImpair, _
                                                            Me.Name)


                            If booPass Then
                                ' The flag is set to Clean only after a successful save. On
                                ' failure the close is cancelled and the changes stay on screen.
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With


            ' Cancel aborts the close without saving, and mblnDirty keeps its value.
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True

        End Select

    End Sub


    Private Sub Trx_AR_Entry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxAREntry
            ' Maximum field lengths are applied before initialization fills the grid, year, period
            ' and lookup controls.
            .gf_SetMaxlengthVer2(Me, "Trx_AR_Entry_Main", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, cboBizSource, _
                              cboLocation, cboDepartment)
        End With

        ' When the transaction year type is "YEAR", focus goes straight to asset type. Otherwise
        ' the user starts at the period.
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        ' Clean is set after initialization. This clears any Dirty mark that the TextChanged
        ' handlers below may have set while the controls were being filled.
        mblnDirty = clsData.Modified.Clean
        ' The detail tabs start hidden.
        TabControlDetail.Visible = False

    End Sub

    ''' <summary>
    ''' The view permission for "MultiTranx" is checked once the form is shown. If it fails, the
    ''' form closes at once.
    ''' </summary>
    Private Sub Trx_AR_Entry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim booPass As Boolean
        booPass = clsData.gf_ValidateAllowViewForm("MultiTranx", clsData.UserGroupId, False)
        If Not booPass Then
            Me.Close()
            Exit Sub
        End If
    End Sub

#Region "Asset Register"

    ''' <summary>
    ''' The key column is hidden, so the lookup grid shows only the description.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With Me.cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With

    End Sub
    ''' <summary>
    ''' This is the top of the cascade. A new asset type clears main category, sub category and
    ''' item, then reloads main categories. With a checked filter option the lower lookups are left
    ''' untouched.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)

            ' For example, blanking the asset type disables all three lower lookups. Picking a
            ' type enables only main category, and sub category and item stay disabled until their
            ' parents are chosen.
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
        ' The form is marked Dirty even when the filter option is checked and no cascade ran.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With Me.cboMainCat.frmLookUpDGV.dgvLookUp
            ' The key and RowNo columns are hidden, leaving code and main category description,
            ' 140 and 150 pixels wide.
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Same pattern one level down: a new main category clears sub category and item, reloads sub
    ''' categories, and enables sub category only when main category has text.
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
    ''' A new sub category clears the item and reloads items through pclsTrxAREntry rather than
    ''' pclsMARAssetRegister. Item is enabled only when sub category has text.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboAssetItem.Text = ""
            pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
            If cboSubCat.Text.Trim() = "" Then
                cboAssetItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' The item lookup hides its key and RowNo columns like the category lookups.
    ''' </summary>
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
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
    ''' Choosing an asset item does not cascade. It refreshes the form through gs_RefreshForm and
    ''' does not touch mblnDirty.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        gs_RefreshForm()
    End Sub

#End Region

End Class
