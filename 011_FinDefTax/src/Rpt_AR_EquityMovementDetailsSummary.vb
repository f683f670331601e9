''' <summary>
''' A report form where the user picks a fiscal period and runs the equity movement details summary.
''' Load passes the period label and lookup to the shared schedule helper, and Shown closes the form
''' if the "MultiReport" view check for the user's group fails. Process starts a background progress
''' thread and waits on it. It then runs the report only when no year end is in progress and the
''' period validates. Both the normal and the error path reset the cursor and stop the loading
''' circle.
''' </summary>
Public Class Rpt_AR_EquityMovementDetailsSummary

#Region "Global Variables"
    Private pclsRptARSchedule0 As New clsRptARSchedule0
    Private pclsRptAREquityMovementDetailsSummary As New clsRptAREquityMovementDetailsSummary
#End Region

#Region "Form Load"
    Private Sub Rpt_AR_EquityMovementDetailsSummary_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call gf_CloseForm2(Me, Modified.Clean)
    End Sub
    Private Sub Rpt_AR_EquityMovementDetailsSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call pclsRptARSchedule0.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub

    Private Sub Rpt_AR_EquityMovementDetailsSummary_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim lblnValidated As Boolean
        ' The check runs in Shown, so Load has already filled the period lookup before a denied
        ' user's form closes.
        lblnValidated = gf_ValidateAllowViewForm("MultiReport", UserGroupId, True)
        If Not lblnValidated Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fires after the lookup grid binds, so the column already exists when it is relabelled and
    ''' resized.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
#End Region

#Region "Toolbar"
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
       Try
            Me.Cursor = Cursors.WaitCursor
            Dim thread As Threading.Thread = Nothing

            ' The progress indicator runs on its own background thread, so it can animate while
            ' the UI thread does the report work.
            thread = New Threading.Thread(AddressOf BackgroundProcessBar)
            thread.Priority = Threading.ThreadPriority.Highest
            thread.IsBackground = True
            thread.Start()
            WaitForProcessBar(thread)

            ' If either check fails, no report runs, and the code falls through to reset the
            ' cursor and loading circle.
            If gf_CheckYearEndNotInProgress() Then
                If pclsRptARSchedule0.gf_Validate(mdiMain.ErrorProvider, cboPeriod) Then
                    pclsRptAREquityMovementDetailsSummary.gf_ProcessReport(Me)
                End If
            End If

            Me.Cursor = Cursors.Default

            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()

        Catch ex As Exception
            ' Resets the busy cursor and spinner before reporting the error, so a failure does not
            ' leave the form looking busy.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
     End Sub
#End Region


End Class
