''' <summary>
''' Collects report filters and hands them to two helper objects: one sets up the period and details
''' lookups and runs the report, the other sets up the business source, asset type and category
''' lookups and validates them. Changing the asset type refreshes both category lookups, and
''' changing the main category refreshes the sub category, so each category box depends on the
''' selections above it. Processing starts a background progress thread, then runs the report only
''' if the year-end check and all four validation calls pass in turn.
''' </summary>
Public Class Rpt_AR_QualifyingAndNon

#Region "Member Variables"
    ''' <summary>
    ''' Created with the form and shared by Load and ProcessClick, so the lookups set up on load are
    ''' the ones validated and reported on.
    ''' </summary>
    Private pclsRptARQualifyingAndNon As New clsRptARQualifyingAndNon
    ''' <summary>
    ''' Also used by the TextChanged handlers to refresh the category lookups.
    ''' </summary>
    Private pclsRptARCapitalAllowance As New clsRptARCapitalAllowance
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Form closing event of form 
    ''' </summary>
    Private Sub Rpt_AR_QualifyingAndNon_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    ''' <summary>
    ''' Form Load event of the form 
    ''' </summary>
    Private Sub Rpt_AR_QualifyingAndNon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsRptARQualifyingAndNon
            ' The two Nothing arguments leave the last two lookup slots of this overload unset.
            Call .gf_IntializeForm(lblPeriod, cboPeriod, Nothing, Nothing)
            Call .gf_IntializeForm(cboDetails)
        End With

        With pclsRptARCapitalAllowance
            Call .gf_IntializeForm(cboBizSource, cboAssetType, cboMainCategory, cboSubCategory)
        End With
    End Sub

    ''' <summary>
    ''' Shown event of the form 
    ''' </summary>
    Private Sub Rpt_AR_QualifyingAndNon_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' This check runs on Shown rather than Load, so the form closes itself after it first
        ' appears whenever the user group is not allowed to view MultiReport.
        If clsData.gf_ValidateAllowViewForm("MultiReport", clsData.UserGroupId, True) = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
#End Region

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' The code column is hidden so that the other columns are what the user picks from.
            ' The other DataCompleteBinding handlers follow the same pattern.
            .Columns("Fin_AR_BizSource_Code").Visible = False
        End With
    End Sub

    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
        End With
    End Sub

    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        With pclsRptARCapitalAllowance
            ' The main category is refreshed before the sub category because the sub category call
            ' takes the main category box as an input.
            Call .gf_IntializeMainCategory(cboAssetType, cboMainCategory)
            Call .gf_IntializeSubCategory(cboAssetType, cboMainCategory, cboSubCategory)
        End With
    End Sub

    Private Sub cboMainCategory_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCategory.DataCompleteBinding
        With cboMainCategory.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
        End With
    End Sub

    Private Sub cboMainCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCategory.TextChanged
        ' Only the sub category depends on the main category, so the asset type and main category
        ' lookups are left as they are.
        pclsRptARCapitalAllowance.gf_IntializeSubCategory(cboAssetType, cboMainCategory, cboSubCategory)
    End Sub

    Private Sub cboSubCategory_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCategory.DataCompleteBinding
        With cboSubCategory.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
        End With
    End Sub

    Private Sub cboDetails_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDetails.DataCompleteBinding
        With cboDetails.frmLookUpDGV.dgvLookUp
            .Columns("ParameterID").Visible = False
        End With
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Close Click 
    ''' </summary>
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Process the selected report from the list
    ''' </summary>
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim thrd As Threading.Thread = Nothing
            '-----------------------------------------
            'Start background progress bar
            '-----------------------------------------
            thrd = New Threading.Thread(AddressOf globalModule.BackgroundProcessBar)
            thrd.Priority = Threading.ThreadPriority.Highest
            thrd.IsBackground = True
            thrd.Start()

            If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                With pclsRptARQualifyingAndNon
                    ' The checks run in this order: period, then details, then the four filter
                    ' lookups. The first failure ends the chain, so later boxes are not validated
                    ' and the report does not run.
                    If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                        If .gf_Validate(mdiMain.ErrorProvider, cboDetails) = True Then
                            If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, cboBizSource, cboAssetType, cboMainCategory, cboSubCategory) = True Then
                                .gf_ProcessReport(Me)
                            End If
                        End If
                    End If
                End With
            End If

            Me.Cursor = Cursors.Default
            ' The splash animation is stopped on both the normal and the exception path, so a
            ' failure does not leave it running.
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            'Allow form Mouse event
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            ' The cursor and the splash are reset before the error is shown.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region
End Class
