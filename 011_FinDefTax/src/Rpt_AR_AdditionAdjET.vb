' Report form where the user picks a fiscal period and runs the addition-adjustment report. Load
' fills the period lookup through the capital-allowance helper, and Shown closes the form when the
' user group may not view "MultiReport". Process starts a background progress thread and waits on
' it. It then runs the report only if year-end is not in progress and the period validates.
' Success and error paths both reset the cursor, stop the splash spinner and pump messages.
#Region "Imports"
Imports DrateTix.FMerge_LookUp
Imports System.Threading
#End Region

Public Class Rpt_AR_AdditionAdjET

#Region "Contructors"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Local Variable"
    ''' <summary>
    ''' Used only for the period lookup setup and validation; the report itself is produced by the
    ''' instance below.
    ''' </summary>
    Dim pclsRptARCapitalAllowance As New clsRptARCapitalAllowance
    Dim pclsRptARAdditionAdjET As New clsRptARAdditionAdjET
#End Region

#Region "Private Method"
    Private Sub Rpt_AR_AdditionAdjET_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Passes the Clean state so closing does not treat the form as having unsaved changes.
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_AdditionAdjET_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptARCapitalAllowance.gf_IntializeForm(Me.lblPeriod, Me.cboPeriod)
    End Sub

    Private Sub Rpt_AR_AdditionAdjET_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Not gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the lookup grid binds, when the FiscalMonth column exists and can be relabelled
    ''' and widened.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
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
            Dim TProcessBar As Thread = Nothing
            ' Highest-priority background thread, so it cannot keep the application alive after
            ' the main form exits.
            TProcessBar = New Thread(AddressOf BackgroundProcessBar)
            TProcessBar.Priority = ThreadPriority.Highest
            TProcessBar.IsBackground = True
            TProcessBar.Start()
            WaitForProcessBar(TProcessBar)
            ' If either check fails, no report runs and only the cleanup below happens.
            If clsExtended.gf_CheckYearEndNotInProgress() Then
                If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, Me.cboPeriod) Then
                    pclsRptARAdditionAdjET.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            ' Lets pending UI messages run so the cursor and spinner changes take effect before
            ' the handler returns.
            Application.DoEvents()
        Catch ex As Exception
            ' Repeats the success-path cleanup before reporting, so an error does not leave the
            ' wait cursor or spinner running.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region

End Class
