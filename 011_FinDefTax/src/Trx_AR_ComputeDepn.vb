' Drives a form that picks a period and an asset filter, lists the matching assets in
' dgvComputationOfDep and runs the depreciation computation on them. The filter is a chain of
' asset type, then main category, then sub category, each with an "all" checkbox. Each change
' clears and reloads the lookups below it in the chain, then calls gs_RefreshForm. gs_RefreshForm
' validates the filter, reloads the grid and ticks every row. Lookups, validation, retrieval and
' processing go through the pclsTrxARComputeDepn helper, while mblnDirty records whether the
' filter changed since load or the last successful run.
Imports FMergeUtilities
Imports DrateTix

Public Class Trx_AR_ComputeDepn
    Inherits bsFormSingle
    ''' <summary>
    ''' One helper instance is shared by every handler, so lookup loading, validation and processing
    ''' all go through the same object for the life of the form.
    ''' </summary>
    Dim pclsTrxARComputeDepn As New clsTrxARComputeDepn
    ''' <summary>
    ''' Set to Dirty by every filter change and back to Clean after Load and after a successful
    ''' process run.
    ''' </summary>
    Dim mblnDirty As clsData.Modified

    Private Sub Trx_AR_ComputeDepn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Trx_AR_ComputeDepn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The year, period and asset type lookups are initialised before gs_ClearForm, so the
        ' cascade it triggers has lookups to work with.
        pclsTrxARComputeDepn.gf_IntializeForm(txtYear, cboPeriod, lblPeriod, cboAssetType)

        gs_ClearForm()
        ' gs_ClearForm ticks the three "all" checkboxes, and any CheckedChanged handler that fires
        ' marks the form Dirty, so Load resets the flag afterwards to start Clean.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_ComputeDepn_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Closes the form as soon as it appears when the "MultiTranx" check fails for the user's
        ' group.
        If clsData.gf_ValidateAllowViewForm("MultiTranx", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With Me.cboAssetType.frmLookUpDGV.dgvLookUp
            ' Columns are looked up by name, so these names must match the columns the lookup data
            ' returns.
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()

        ' When all asset types are ticked, this handler only marks the form dirty, so clearing
        ' cboAssetType from chkAllAssetType_CheckedChanged does not start a second reload.
        If Not Me.chkAllAssetType.Checked Then
            If Not Me.chkallMainCat.Checked Then
                Me.cboMainCat.Text = ""
            End If
            If Not Me.chkallSubCat.Checked Then
                Me.cboSubCat.Text = ""
            End If
            ' Reloads the main category lookup for the new asset type after the lower selections
            ' were blanked, so no category from the previous type stays selected.
            pclsTrxARComputeDepn.gf_MainCat(chkAllAssetType, cboAssetType, cboMainCat)

            If (Me.cboAssetType.Text.Trim = "") Then
                If Not Me.chkallMainCat.Checked Then
                    Me.cboMainCat.Enabled = False
                End If
                ' Both branches keep the sub category disabled: it opens only once
                ' cboMainCat_TextChanged sees a main category. For example, picking an asset type
                ' enables the main category while the sub category stays locked.
                If Not Me.chkallSubCat.Checked Then
                    Me.cboSubCat.Enabled = False
                End If
            Else
                If Not Me.chkallMainCat.Checked Then
                    Me.cboMainCat.Enabled = True
                End If
                If Not Me.chkallSubCat.Checked Then
                    Me.cboSubCat.Enabled = False
                End If

            End If
            gs_RefreshForm()
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With Me.cboMainCat.frmLookUpDGV.dgvLookUp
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

        If Not Me.chkallMainCat.Checked Then
            If Not Me.chkallSubCat.Checked Then
                Me.cboSubCat.Text = ""
            End If
            ' Reloads the sub category lookup from the current asset type and main category
            ' values, including their "all" flags.
            pclsTrxARComputeDepn.gf_SubCat(chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, cboSubCat)

            ' A blank main category, for example after it was cleared, locks the sub category
            ' again unless all sub categories are ticked.
            If (Me.cboMainCat.Text.Trim = "") Then
                If Not Me.chkallSubCat.Checked Then
                    Me.cboSubCat.Enabled = False
                End If
            Else
                If Not Me.chkallSubCat.Checked Then
                    Me.cboSubCat.Enabled = True
                End If
            End If
            gs_RefreshForm()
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

    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If Not Me.chkallSubCat.Checked Then
            gs_RefreshForm()
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp

            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150

        End With
    End Sub

    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        ' A period change does not touch the category lookups. It only revalidates and reloads the
        ' grid.
        gs_RefreshForm()

    End Sub

    Private Sub gs_RefreshForm()
        With pclsTrxARComputeDepn
            ' The False passed here differs from the True passed by ProcessClick. When the check
            ' fails, the grid is left as it was.
            If .gf_Validate(mdiMain.ErrorProvider, False, cboPeriod, chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, chkallSubCat, cboSubCat) Then

                .gf_RetrieveQualiyingAndNon(chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, chkallSubCat, cboSubCat, dgvComputationOfDep)
                ' Setting Checked alone raises CheckedChanged only when the value changes. If the
                ' box was already ticked, the newly loaded rows would stay unticked, so the
                ' handler is also called directly. Running it twice does no harm.
                Me.chkSelectAll.Checked = True
                Call Me.chkSelectAll_CheckedChanged(Nothing, Nothing)
            End If
        End With
    End Sub


    Private Sub chkAllAssetType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllAssetType.CheckedChanged
        mdiMain.ErrorProvider.Clear()

        If Me.chkAllAssetType.Checked = True Then
            Me.cboAssetType.Enabled = False
            ' Clearing the text fires cboAssetType_TextChanged, which with the box ticked does
            ' nothing but mark the form dirty.
            Me.cboAssetType.Text = ""
        Else
            Me.cboAssetType.Enabled = True
        End If

        With pclsTrxARComputeDepn
            ' Both lookups below are rebuilt because the asset type scope changed. Main categories
            ' come first, so the sub category load sees the current main category state.
            .gf_MainCat(chkAllAssetType, cboAssetType, cboMainCat)
            .gf_SubCat(chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, cboSubCat)
        End With

        gs_RefreshForm()

        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub chkallMainCat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkallMainCat.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If Me.chkallMainCat.Checked = True Then
            Me.cboMainCat.Enabled = False
            Me.cboMainCat.Text = ""
        Else
            Me.cboMainCat.Enabled = True
        End If

        With pclsTrxARComputeDepn
            ' Only the sub category lookup depends on the main category, so the asset type and
            ' main category lookups are left alone.
            .gf_SubCat(chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, cboSubCat)
        End With

        gs_RefreshForm()
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub chkallSubCat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkallSubCat.CheckedChanged
        mdiMain.ErrorProvider.Clear()

        If Me.chkallSubCat.Checked = True Then
            Me.cboSubCat.Enabled = False
            Me.cboSubCat.Text = ""
        Else
            Me.cboSubCat.Enabled = True
        End If

        gs_RefreshForm()
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub chkSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        ' Writes the same Boolean into every row's "Select" cell, and the button caption switches
        ' to the opposite action. An empty grid is skipped.
        If Me.chkSelectAll.Checked = True Then
            Me.chkSelectAll.Text = "Clear All"
            With dgvComputationOfDep
                If .Rows.Count > 0 Then
                    For idx As Integer = 0 To .Rows.Count - 1
                        .Rows(idx).Cells("Select").Value = True
                    Next
                End If
            End With
        Else
            Me.chkSelectAll.Text = "Select All"
            With dgvComputationOfDep
                If .Rows.Count > 0 Then
                    For idx As Integer = 0 To .Rows.Count - 1
                        .Rows(idx).Cells("Select").Value = False
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Leaves every filter at "all" with its lookup box blank and disabled, which is the starting
    ''' state after Load.
    ''' </summary>
    Private Sub gs_ClearForm()
        cboAssetType.Text = ""
        cboAssetType.Enabled = False
        cboMainCat.Text = ""
        cboMainCat.Enabled = False
        cboSubCat.Text = ""
        cboSubCat.Enabled = False
        chkAllAssetType.Checked = True
        chkallMainCat.Checked = True
        chkallSubCat.Checked = True

    End Sub
    Private Sub gs_ClearFormDetail()
        chkSelectAll.Checked = True
    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor
            '\\ Splash Screen
            Dim thdBackgrdLoading As Threading.Thread = Nothing ' thread object 
            ' The loading splash runs on a high-priority background thread, so it cannot keep the
            ' process alive, and WaitForProcessBar is called before any checks begin.
            thdBackgrdLoading = New Threading.Thread(AddressOf BackgroundProcessBar)
            thdBackgrdLoading.Priority = Threading.ThreadPriority.Highest
            thdBackgrdLoading.IsBackground = True
            thdBackgrdLoading.Start()
            WaitForProcessBar(thdBackgrdLoading)

            ' Checks run in order: year end not in progress, then the process permission, then the
            ' save permission, then the full validation. Any check that fails ends the click
            ' without a message from this method.
            If clsExtended.gf_CheckYearEndNotInProgress() Then
                With pclsTrxARComputeDepn
                    If clsData.gf_ValidateAllowProcessForm("MultiTranx", clsData.UserGroupId) Then
                        If clsData.gf_ValidateAllowSaveForm("MultiTranx", clsData.UserGroupId) Then
                            If .gf_Validate(mdiMain.ErrorProvider, True, cboPeriod, chkAllAssetType, cboAssetType, chkallMainCat, cboMainCat, chkallSubCat, cboSubCat) Then

                                ' The period, the grid with its "Select" ticks and the progress
                                ' bar go to gf_ProcessDepn. Only a True result clears the dirty
                                ' flag.
                                If .gf_ProcessDepn(cboPeriod, dgvComputationOfDep, ProgressBar, Me.Name) Then
                                    gclsError.gf_ErrorHandler("ComputeDepreciationSuccess", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, True)
                                    mblnDirty = clsData.Modified.Clean

                                Else
                                    gclsError.gf_ErrorHandler("ComputeDepreciationFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)

                                End If
                                ' The progress bar is reset after both success and failure so the
                                ' next run starts from zero.
                                ProgressBar.Value = 0
                            End If
                        End If
                    End If
                End With
            End If
            Me.Cursor = Cursors.Default
            ' The splash animation is stopped and DoEvents lets the UI repaint once the work on
            ' the UI thread is done.
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()

        Catch ex As Exception
            ' Any exception gets the same UI reset as the normal path, then the failure message,
            ' so the cursor and splash are never left in the busy state.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            ProgressBar.Value = 0
            Application.DoEvents()
            gclsError.gf_ErrorHandler("ComputeDepreciationFailed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
        End Try
    End Sub


End Class
