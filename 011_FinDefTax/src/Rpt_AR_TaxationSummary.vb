' Form that runs the AR taxation summary report for a chosen fiscal period. The schedule-0 helper
' sets up and validates the period picker, and the taxation summary class builds the report from
' this form. Pressing Process starts a background thread running
' globalModule.BackgroundProcessBar, then runs the report only if no year-end is in progress and
' the period passes validation.
Imports FMerge_Generic_Report
Imports System.Windows.Forms.DataGridView
Public Class Rpt_AR_TaxationSummary
    ''' <summary>
    ''' The schedule-0 helper is used only for period setup and validation; the report itself comes
    ''' from the taxation summary class.
    ''' </summary>
    Private pclsRptARSchedule0 As New clsRptARSchedule0
    Private pclsRptARTaxationSummary As New clsRptARTaxationSummary

    Private Sub Rpt_AR_TaxationSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, Modified.Clean)
    End Sub

    Private Sub Rpt_AR_TaxationSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsRptARSchedule0.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub


    Private Sub Rpt_AR_TaxationSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The check runs after the form is shown, so a user without the "MultiReport" right sees
        ' the form close straight away.
        If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) = False Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' The lookup data must include a FiscalMonth column, or looking it up by name here fails.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim tPdL As System.Threading.Thread = Nothing
            tPdL = New System.Threading.Thread(AddressOf globalModule.BackgroundProcessBar)

            ' Set the Thread to a background state.
            tPdL.Priority = System.Threading.ThreadPriority.Highest
            ' As a background thread, it does not keep the application running once the form's
            ' work ends.
            tPdL.IsBackground = True
            tPdL.Start()

            If gf_CheckYearEndNotInProgress() = True Then
                ' Validation is given the main window's ErrorProvider to flag a bad period; when
                ' either check fails, nothing else happens but the reset below.
                If pclsRptARSchedule0.gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                    pclsRptARTaxationSummary.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The catch repeats the reset so the wait cursor and loading circle never stay active
            ' after an error.
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
