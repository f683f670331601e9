' Lets the user choose a period and produce a report. Load fills the period label and lookup
' through the capital-allowance helper. Shown closes the form if the "MultiReport" view permission
' is refused. Process runs a progress display, a year-end check, period validation and report
' generation, in that order. Period setup and validation use the capital-allowance helper, while
' only generation uses the second helper.
Imports DrateTix
Imports System
Imports System.Threading
Public Class Rpt_AR_QualiNetCarryingET
    Private pclsRptARCapitalAllowance As clsRptARCapitalAllowance = New clsRptARCapitalAllowance
    Private pclsRptARQualiNetCarryingET As clsRptARQualiNetCarryingET = New clsRptARQualiNetCarryingET

#Region "Form Load and Closing"
    Private Sub Rpt_AR_QualiNetCarryingET_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call gf_CloseForm2(Me, Modified.Clean)
    End Sub

    Private Sub Rpt_AR_QualiNetCarryingET_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsRptARCapitalAllowance.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub

    Private Sub Rpt_AR_QualiNetCarryingET_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) = False Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs each time the lookup grid finishes binding, retitling and resizing its FiscalMonth
    ''' column for display.
    ''' </summary>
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
            ' The progress display gets its own background thread so it can keep animating while
            ' the report work below runs on the UI thread.
            oWorkerThread = New Thread(AddressOf BackgroundProcessBar)
            oWorkerThread.Priority = ThreadPriority.Highest
            oWorkerThread.IsBackground = True
            oWorkerThread.Start()
            WaitForProcessBar(oWorkerThread)

            ' Nothing is generated during a year-end run or when the period fails validation, but
            ' the UI reset below still runs.
            If gf_CheckYearEndNotInProgress() = True Then
                If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, cboPeriod) Then
                    Call pclsRptARQualiNetCarryingET.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Windows.Forms.Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


#End Region
End Class
