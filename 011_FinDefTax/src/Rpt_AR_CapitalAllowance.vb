''' <summary>
''' A report form that collects a period and four filter selections (business source, asset type,
''' main category, sub category) and runs the report through one helper object. On load the helper
''' fills the lookup combos. Changing the asset type or main category makes the helper reload the
''' dependent category combos. The process button shows a busy indicator and checks that year end is
''' not in progress. It then validates the period first, then the filters, and only then asks the
''' helper to produce the report.
''' </summary>
Public Class Rpt_AR_CapitalAllowance

    '************************************************************************
    ' Purpose: Form variable Declaration.
    '************************************************************************

#Region "Form Variable Declaration"

    ''' <summary>
    ''' One helper instance shared by every handler, so the lookups filled on Load and the
    ''' validation and processing in ProcessClick all use the same object.
    ''' </summary>
    Dim pclsRptARCapitalAllowance As New clsRptARCapitalAllowance
#End Region

#Region "Form - Load & Close"
    Private Sub Rpt_AR_CapitalAllowance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
   Handles MyBase.FormClosing
        gf_CloseForm2(Me, Modified.Clean)
    End Sub

    Private Sub Rpt_AR_CapitalAllowance_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles MyBase.Load
        ' The period label and combo are filled first, then the four filter combos through the
        ' helper's other overload.
        pclsRptARCapitalAllowance.gf_IntializeForm(Me.lblPeriod, Me.cboPeriod)
        pclsRptARCapitalAllowance.gf_IntializeForm(Me.cboBizSource, Me.cboAssetType, Me.cboMainCategory, Me.cboSubCategory)
    End Sub

    Private Sub Rpt_AR_CapitalAllowance_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Shown
        ' The permission check runs once the form is shown; if it fails, the form closes straight
        ' away.
        If Not gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Control Events"

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
            ' Reapplied after every rebind of the lookup grid, because each binding rebuilds its
            ' columns.
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With Me.cboBizSource.frmLookUpDGV.dgvLookUp
            ' Hides the code column so only the other bound columns show in the drop-down; the
            ' same pattern is used for each filter lookup below.
            .Columns("Fin_AR_BizSource_Code").Visible = False
        End With
    End Sub

    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With Me.cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
        End With
    End Sub
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        ' Main category is reloaded before sub category because the sub category reload reads both
        ' the asset type and the main category combos.
        pclsRptARCapitalAllowance.gf_IntializeMainCategory(Me.cboAssetType, Me.cboMainCategory)
        pclsRptARCapitalAllowance.gf_IntializeSubCategory(Me.cboAssetType, Me.cboMainCategory, Me.cboSubCategory)
    End Sub
    Private Sub cboMainCategory_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCategory.DataCompleteBinding
        With Me.cboMainCategory.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
        End With
    End Sub
    Private Sub cboMainCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCategory.TextChanged
        ' Only the sub category depends on the main category, so asset type and main category are
        ' left alone here.
        pclsRptARCapitalAllowance.gf_IntializeSubCategory(Me.cboAssetType, Me.cboMainCategory, Me.cboSubCategory)
    End Sub
    Private Sub cboSubCategory_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCategory.DataCompleteBinding
        With Me.cboSubCategory.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
        End With
    End Sub

#End Region

#Region "Tool Bar Opration"

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click

        Try
            Me.Cursor = Cursors.WaitCursor

            'Display Processing Message on the Screen
            Dim ThrInfoBox As System.Threading.Thread = Nothing

            ' The busy indicator runs on its own background thread so it can keep animating while
            ' this thread does the work.
            ThrInfoBox = New System.Threading.Thread(AddressOf BackgroundProcessBar)

            ThrInfoBox.Priority = System.Threading.ThreadPriority.Highest
            ThrInfoBox.IsBackground = True
            ThrInfoBox.Start()
            WaitForProcessBar(ThrInfoBox)
            '''End Message.

            '''first Check Year End is performing
            If gf_CheckYearEndNotInProgress() Then
                With pclsRptARCapitalAllowance
                    ' The period is validated on its own first; the filter combos are only checked
                    ' if it passes, and the report runs only if both checks succeed.
                    If .gf_Validate(mdiMain.ErrorProvider, Me.cboPeriod) Then
                        If .gf_Validate(mdiMain.ErrorProvider, Me.cboBizSource, Me.cboAssetType, Me.cboMainCategory, Me.cboSubCategory) Then
                            .gf_ProcessReport(Me)
                        End If
                    End If
                End With
            End If
            ' Stops the loading circle and restores the cursor; DoEvents lets the UI repaint
            ' before the handler returns.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' The same reset is repeated on failure so the busy indicator does not stay active
            ' before the error handler reports the exception.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region
End Class
