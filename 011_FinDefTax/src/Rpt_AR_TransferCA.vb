''' <summary>
''' Lets the user choose a from and to period and a business source, then runs a report through a
''' shared helper object. Load has the helper set up the lookup controls, and Shown closes the form
''' if the user's group may not view it. After each lookup grid binds, its columns are relabelled or
''' hidden. The Process button starts a background thread for a progress display and waits on it. It
''' then runs the report only if year end is not in progress, and restores the cursor and loading
''' animation whether it succeeds or fails.
''' </summary>
Public Class Rpt_AR_TransferCA
    Inherits bsFormSingle

#Region "Private Members"
    ''' <summary>
    ''' One helper instance serves both Load, which sets up the controls, and ProcessClick, which
    ''' produces the report.
    ''' </summary>
    Private pclsRptARTransferCA As New clsRptARTransferCA
#End Region

    Private Sub Rpt_AR_TransferCA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub


    Private Sub Rpt_AR_TransferCA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsRptARTransferCA.gf_IntializeForm(lblFromPeriod, cboFromPeriod, lblToPeriod, cboToPeriod, cboBizSource)
    End Sub
    Private Sub Rpt_AR_TransferCA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' This check runs on Shown rather than Load, so a denied user sees the form appear briefly
        ' and then close.
        If Not clsData.gf_ValidateAllowViewForm("MultiReport", clsData.UserGroupId, True) Then
            Me.Close()
        End If
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromPeriod.DataCompleteBinding, cboToPeriod.DataCompleteBinding
        ' One handler serves both period lookups, so sender decides which grid is relabelled.
        Dim ccbo As DrateTix.FMerge_LookUpDGV = CType(sender, DrateTix.FMerge_LookUpDGV)
        With ccbo.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Dim cThreadWaiting As System.Threading.Thread
        Dim ex As Exception

        Try
            Me.Cursor = Cursors.WaitCursor
            cThreadWaiting = Nothing
            cThreadWaiting = New Threading.Thread(AddressOf BackgroundProcessBar)
            cThreadWaiting.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the process alive if the form exits while it
            ' runs.
            cThreadWaiting.IsBackground = True
            cThreadWaiting.Start()
            WaitForProcessBar(cThreadWaiting)

            With pclsRptARTransferCA
                ' If year end is in progress, the report call is skipped, but the cleanup below
                ' still runs.
                If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                    .gf_ProcessReport(cboFromPeriod.Text.Trim, cboToPeriod.Text.Trim, cboBizSource)
                End If
            End With

            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()

        Catch ex
            ' This repeats the success-path cleanup so a failure never leaves the wait cursor or
            ' the animation running before the error is reported.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
