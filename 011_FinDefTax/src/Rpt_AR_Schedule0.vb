' Lets the user choose a period and produce a report through one helper object that does period
' setup, validation and generation. Shown closes the form when the "MultiReport" view permission
' is refused. Process starts a progress display, checks that no year-end run is in progress and
' validates the period before generating.
Imports DrateTix
Imports System
Imports System.Threading
Public Class Rpt_AR_Schedule0
    Private pclsRptARSchedule0 As clsRptARSchedule0 = New clsRptARSchedule0

#Region "Form Load and Closing"
    ''' <summary>
    ''' Passes Modified.Clean, so the shared close routine treats the form as unchanged.
    ''' </summary>
    Private Sub Rpt_AR_Schedule0_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call gf_CloseForm2(Me, Modified.Clean)
    End Sub

    Private Sub Rpt_AR_Schedule0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsRptARSchedule0.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub

    Private Sub Rpt_AR_Schedule0_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) = False Then
            Me.Close()
        End If
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
#End Region
#Region " Toobar and menu "
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Dim oWorkerThread As Thread = Nothing
            ' Highest priority and IsBackground give the progress thread precedence during the
            ' work and let the application exit without waiting for it.
            oWorkerThread = New Thread(AddressOf BackgroundProcessBar)
            oWorkerThread.Priority = ThreadPriority.Highest
            oWorkerThread.IsBackground = True
            oWorkerThread.Start()
            WaitForProcessBar(oWorkerThread)

            ' Skipped entirely during a year-end run or when the period is invalid, and the reset
            ' after it still runs.
            If gf_CheckYearEndNotInProgress() = True Then
                If pclsRptARSchedule0.gf_Validate(mdiMain.ErrorProvider, cboPeriod) Then
                    Call pclsRptARSchedule0.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Windows.Forms.Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' Mirrors the normal-path reset so a failure does not leave the wait cursor or loading
            ' circle active.
            Me.Cursor = Windows.Forms.Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


#End Region
End Class
