' Drives a form for transferring a record from one asset item and its CA item to another. Each
' side has two ways to pick the asset item: directly when its filter check box is ticked, or
' through an asset type, main category and sub category chain when it is not. The
' pclsTrxARTransfer helper resets, validates and saves the form, while this code keeps the combo
' boxes' enabled states and the detail panel in step with what is picked. The shared fields
' sFinCode, iDeleteDirty, lFilter and mblnDirty carry the loaded record's code, the row filter and
' the unsaved-edits flag between the grid tab and the details tab.
Imports System.Convert
Imports System.Data.SqlClient
Imports System.Environment

Partial Public Class Trx_AR_Transfer
    Inherits FinDefTax.bsForm

#Region " DECLARATION "

#End Region

#Region " METHOD "

    ''' <summary>
    ''' Shows or hides the expenditure and residual labels and boxes together. The argument is only
    ''' read, so passing it ByRef has no effect on the caller.
    ''' </summary>
    Private Sub gs_RefreshFormShowCAControl(ByRef blnShow As Boolean)

        Me.lblExpenditure.Visible = blnShow
        Me.txtExpenditure.Visible = blnShow
        Me.lblResidual.Visible = blnShow
        Me.txtResidual.Visible = blnShow

    End Sub

    ''' <summary>
    ''' When ticked, the three category combos are disabled and the asset item combo is loaded
    ''' straight from the check box. When unticked, each level of the chain is loaded and enabled
    ''' only if the level above it has text. The CA item combo is handled last in both branches
    ''' because it depends on the asset item chosen.
    ''' </summary>
    Private Sub chkFromFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFromFilterOption.CheckedChanged

        mdiMain.ErrorProvider.Clear()

        If chkFromFilterOption.Checked = True Then
            Me.cboFromAssetType.Enabled = False
            Me.cboFromMainCat.Enabled = False
            Me.cboFromSubCat.Enabled = False
            Me.cboFromAssetItem.Enabled = True

            'populate data
            pclsTrxAREntry.gf_AssetItem(Me.cboFromAssetItem, Me.chkFromFilterOption, Me.cboFromSubCat)
            If Me.cboFromAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(Me.cboFromCAItem, Me.cboFromAssetItem)
                Me.cboFromCAItem.Enabled = True
            Else
                Me.cboFromCAItem.Enabled = False
            End If
        Else
            Me.cboFromAssetType.Enabled = True

            If Me.cboFromAssetType.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_MainCat(Me.cboFromAssetType, Me.cboFromMainCat)
                Me.cboFromMainCat.Enabled = True
            Else
                Me.cboFromMainCat.Enabled = False
            End If
            If Me.cboFromMainCat.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_SubCat(Me.cboFromMainCat, Me.cboFromSubCat)
                Me.cboFromSubCat.Enabled = True
            Else
                Me.cboFromSubCat.Enabled = False
            End If
            If Me.cboFromSubCat.Text.Trim <> "" Then
                pclsTrxAREntry.gf_AssetItem(Me.cboFromAssetItem, Me.chkFromFilterOption, Me.cboFromSubCat)
                Me.cboFromAssetItem.Enabled = True
            Else
                Me.cboFromAssetItem.Enabled = False
            End If

            If Me.cboFromAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(Me.cboFromCAItem, Me.cboFromAssetItem)
                Me.cboFromCAItem.Enabled = True
            Else
                Me.cboFromCAItem.Enabled = False
            End If
        End If

        ' The empty branches keep the current detail. Both sides FINTYPE3 needs only a period.
        ' Both sides FINTYPE2 also needs both CA items. Any other mix clears the detail, including
        ' FINTYPE3 on both sides with an empty period, which falls through to the final Else.
        If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" And Me.cboPeriod.Text.Trim <> "" Then

        ElseIf sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
            If Me.cboFromCAItem.Text.Trim <> "" And Me.cboToCAItem.Text.Trim <> "" And Me.cboPeriod.Text.Trim <> "" Then

            Else
                gs_ClearFormDetail()
            End If
        Else
            gs_ClearFormDetail()
        End If
        ' Any change to the check box counts as an edit, even one that only reloads the lists.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Mirrors chkFromFilterOption_CheckedChanged for the destination side, using the To controls.
    ''' The detail test that follows still looks at both sides.
    ''' </summary>
    Private Sub chkToFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkToFilterOption.CheckedChanged

        mdiMain.ErrorProvider.Clear()

        If chkToFilterOption.Checked = True Then
            Me.cboToAssetType.Enabled = False
            Me.cboToMainCat.Enabled = False
            Me.cboToSubCat.Enabled = False
            Me.cboToAssetItem.Enabled = True

            'populate data
            pclsTrxAREntry.gf_AssetItem(Me.cboToAssetItem, Me.chkToFilterOption, Me.cboToSubCat)
            If Me.cboToAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(Me.cboToCAItem, Me.cboToAssetItem)
                Me.cboToCAItem.Enabled = True
            Else
                Me.cboToCAItem.Enabled = False
            End If
        Else
            Me.cboToAssetType.Enabled = True

            If Me.cboToAssetType.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_MainCat(Me.cboToAssetType, Me.cboToMainCat)
                Me.cboToMainCat.Enabled = True
            Else
                Me.cboToMainCat.Enabled = False
            End If
            If Me.cboToMainCat.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_SubCat(Me.cboToMainCat, Me.cboToSubCat)
                Me.cboToSubCat.Enabled = True
            Else
                Me.cboToSubCat.Enabled = False
            End If
            If Me.cboToSubCat.Text.Trim <> "" Then
                pclsTrxAREntry.gf_AssetItem(Me.cboToAssetItem, Me.chkToFilterOption, Me.cboToSubCat)
                Me.cboToAssetItem.Enabled = True
            Else
                Me.cboToAssetItem.Enabled = False
            End If

            If Me.cboToAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(Me.cboToCAItem, Me.cboToAssetItem)
                Me.cboToCAItem.Enabled = True
            Else
                Me.cboToCAItem.Enabled = False
            End If
        End If

        If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" And Me.cboPeriod.Text.Trim <> "" Then

        ElseIf sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
            If Me.cboFromCAItem.Text.Trim <> "" And Me.cboToCAItem.Text.Trim <> "" And Me.cboPeriod.Text.Trim <> "" Then

            Else
                gs_ClearFormDetail()
            End If
        Else
            gs_ClearFormDetail()
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Resets both sides to the state of a new entry: the asset type combo is enabled, every lower
    ''' combo is empty and disabled, and both finance types are cleared.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0

        Me.cboFromAssetType.Text = ""
        Me.cboFromAssetType.Enabled = True
        Me.cboFromMainCat.Text = ""
        Me.cboFromMainCat.Enabled = False
        Me.cboFromSubCat.Text = ""
        Me.cboFromSubCat.Enabled = False
        Me.cboFromAssetItem.Text = ""
        Me.cboFromAssetItem.Enabled = False
        ' Setting Checked raises CheckedChanged only when the value actually changes, and that
        ' handler marks the form dirty. For this reason, callers set mblnDirty back to Clean after
        ' calling this method.
        Me.chkFromFilterOption.Checked = True
        Me.cboFromCAItem.Text = ""
        Me.cboFromCAItem.Enabled = False

        Me.cboToAssetType.Text = ""
        Me.cboToAssetType.Enabled = True
        Me.cboToMainCat.Text = ""
        Me.cboToMainCat.Enabled = False
        Me.cboToSubCat.Text = ""
        Me.cboToSubCat.Enabled = False
        Me.cboToAssetItem.Text = ""
        Me.cboToAssetItem.Enabled = False
        Me.chkToFilterOption.Checked = True
        Me.cboToCAItem.Text = ""
        Me.cboToCAItem.Enabled = False

        Me.txtFromTypeFinance.Text = ""
        sFromTypeOFFinance = ""
        Me.txtToTypeFinance.Text = ""
        sToTypeOFFinance = ""

        ' Runs last so the detail reset sees empty asset items and also clears the CA items and
        ' finance types.
        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Keeps the CA item and finance type for any side whose asset item is still chosen, and clears
    ''' them otherwise. The data panel is always hidden and every amount is reset to "0".
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        If Me.cboFromAssetItem.Text.Trim = "" Then
            Me.cboFromCAItem.Text = ""
            Me.cboFromCAItem.Enabled = False
        End If
        If Me.cboToAssetItem.Text.Trim = "" Then
            Me.cboToCAItem.Text = ""
            Me.cboToCAItem.Enabled = False
        End If


        Me.pnlData.Visible = False
        Me.txtCVQualifying.Text = "0"
        Me.txtCVNonQualifying.Text = "0"
        Me.txtADQualifying.Text = "0"
        Me.txtADNonQualifying.Text = "0"
        Me.txtExpenditure.Text = "0"
        Me.txtResidual.Text = "0"

        If Me.cboFromAssetItem.Text.Trim = "" Then
            Me.txtFromTypeFinance.Text = ""
            sFromTypeOFFinance = ""
        End If
        If Me.cboToAssetItem.Text.Trim = "" Then
            Me.txtToTypeFinance.Text = ""
            sToTypeOFFinance = ""
        End If

        Me.txtRemarks.Text = ""

    End Sub

    ''' <summary>
    ''' Starts a new entry from the grid's add link. The form is reset, the year, period and asset
    ''' type lists are re-initialised, and the details tab is opened.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        With pclsTrxARTransfer
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, _
                              Me.cboFromAssetType, Me.cboToAssetType)
        End With

        ' In YEAR mode focus starts at the source asset type. In any other mode it starts at the
        ' period.
        If gTransactionYearType = "YEAR" Then
            Me.cboFromAssetType.Focus()
        Else
            Me.cboPeriod.Focus()
        End If

        ' Set after gs_ClearForm because resetting the check boxes can mark the form dirty.
        mblnDirty = clsData.Modified.Clean
        Me.tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Opens the record on the grid's current row. An empty grid does nothing.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        If Me.dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        ' The record code and row index are stored before RetrieveFormData runs.
        sFinCode = CType(Me.dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_Trsf_Code").Value, String)
        iCurRow = Me.dgvSummary.dgvData.CurrentRow.Index

        Me.RetrieveFormData()
        Me.tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            Me.cboFromAssetType.Focus()
        Else
            Me.cboPeriod.Focus()
        End If

        ' Remembers the grid's filter text so it can be applied again on return to the grid tab.
        ' An empty label and the ".........." placeholder are both ignored.
        If Not Me.dgvSummary.lblFilter.Text = "" Then
            If Me.dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = Me.dgvSummary.lblFilter.Text
            End If
        End If
        ' Set to 1 for a loaded record. gs_ClearForm and the grid tab reset it to 0.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' Does nothing while iClickTime is 1.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
            Exit Sub
        End If

        ' Asks about unsaved edits only when focus has moved to the tab control itself.
        If tabInfomation.Focused = True Then
            ' Yes saves through Save & New. Cancel keeps the edits. Any other answer throws them
            ' away by resetting the form.
            Dim dlgCloseResult As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
                With pclsTrxARTransfer
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, _
                                      Me.cboFromAssetType, Me.cboToAssetType)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the grid tab. Any other index is treated as the details tab.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        If tabInfomation.SelectedIndex = 0 Then
            ' Unsaved edits keep the user on the details tab.
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            With pclsTrxARTransfer
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, _
                                  Me.cboFromAssetType, Me.cboToAssetType)
            End With

            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' With no saved filter, or only the placeholder, the grid is left unfiltered.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            'for udpate form filter result
            dtTable = CType(Me.dgvSummary.dgvData.DataSource, DataTable)
            ' Skips the first and last columns. Each string column in turn replaces the view's
            ' RowFilter with a Like match on lFilter. The loop stops at the first column whose
            ' MaxLength is above 0 and whose filtered view still has rows, and that column's
            ' filter stays on the view. For example, with lFilter "ABC", if column 1 has no match
            ' and column 2 does, the filter on column 2 is kept and the grid is rebound. If no
            ' column stops the loop, the filter from the last string column tried stays on the
            ' view.
            For i As Integer = 1 To Me.dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    Me.dtTable.DefaultView.RowFilter = ("" & Me.dtTable.Columns(i).ColumnName & " Like '%" & lFilter & "%'")
                End If

                If Me.dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        Me.dgvSummary.dgvData.DataSource = Me.dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Reaching the details tab by clicking counts as a clean start, and the current grid
            ' filter is stored unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                Me.cboFromAssetType.Focus()
            Else
                Me.cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean

            If Me.dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = Me.dgvSummary.lblFilter.Text
        End If
    End Sub

    ''' <summary>
    ''' Saves and closes only if security, validation and the save itself all return True. If any
    ''' step fails, the form stays open with its edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARTransfer
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, Me.cboPeriod, Me.chkFromFilterOption, _
                                Me.cboFromAssetType, Me.cboFromMainCat, Me.cboFromSubCat, _
                                Me.cboFromAssetItem, cboFromCAItem, Me.chkToFilterOption, _
                                Me.cboToAssetType, Me.cboToMainCat, Me.cboToSubCat, _
                                Me.cboToAssetItem, Me.cboToCAItem, _
                                Me.txtFromTypeFinance, Me.txtToTypeFinance, _
                                Me.txtCVQualifying, sFromTypeOFFinance, sToTypeOFFinance, _
                                Me.txtExpenditure, Me.txtResidual) = True Then

                    If .gf_SaveRecord(sFinCode, Me.cboPeriod, Me.cboFromAssetItem, Me.cboToAssetItem, _
                                      Me.cboFromCAItem, Me.cboToCAItem, Me.txtRemarks, Me.txtCVQualifying, _
                                      Me.txtCVNonQualifying, Me.txtADQualifying, Me.txtADNonQualifying, _
                                      sFromTypeOFFinance, sToTypeOFFinance, Me.txtResidual, _
                                      Me.txtFromTypeFinance, Me.txtToTypeFinance, Me.Name) = True Then
                        ' Cleared before Close so the form no longer reports pending edits.
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

#End Region


End Class
