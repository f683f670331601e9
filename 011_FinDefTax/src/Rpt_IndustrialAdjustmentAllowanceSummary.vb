Option Strict Off
Option Explicit On

Public Class Rpt_IndustrialAdjustmentAllowanceSummary

    '************************************************************************************************
    '
    ' Description:  Industrial Adjustment Allowances Summary report
    ' Dependencies: None
    '
    ' Modification history:
    '
    ' Date          Change
    ' 01 Nov 2013   Code created
    '
    '************************************************************************************************

#Region "Module Variables"
    'declare variables for this form
    '*************************************
    Dim pclsReport As New clsReport
    Dim pclsData As clsData
    Dim mblnDirty As clsData.Modified
    '*************************************

#End Region

#Region "Form Event Procedures"
    '************************************************************************************************
    ' Description:  Form Load event
    '
    ' Parameters:   sender - reference to object that fired the event
    '               e      - .Net passes an object specific to the Event that fired it
    '
    ' Modification history:
    '
    ' Date          Change
    ' 1 Nov 2013     Code created
    '
    '************************************************************************************************
    Private Sub Rpt_IndustrialAdjustmentAllowanceSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'initialise form: set options, security and titles
        pclsReport.gf_IntializeForm(Me)
        'set max lengths for text input fields 
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    '************************************************************************************************
    ' Description:  Check whether user has permission to view this form
    '************************************************************************************************
    Private Sub Rpt_IndustrialAdjustmentAllowanceSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnOK As Boolean
        blnOK = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        ' A refused user sees the form close at once, marked unmodified.
        If Not blnOK Then clsData.gf_CloseForm(Me, clsData.Modified.Clean)
    End Sub

#End Region

#Region "Toolbar Event"

    '************************************************************************************************
    ' Description:  Handles all processing of the toolbar buttons including load report.
    ' Parameters:   eventSender from the toolbar
    ' Returns:      Nil
    '
    ' Modification history:
    ' Date          Reason
    ' 1 Nov 2013    Code created
    '************************************************************************************************
    Private Sub ToolBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CloseStripButton.Click, ProcessStripButton.Click, ViewStripButton.Click
        Dim threadProcessBar As Threading.Thread = Nothing
        threadProcessBar = New Threading.Thread(AddressOf globalModule.BackgroundProcessBar)
        Try
            Dim iCount As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            threadProcessBar.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the application running after the main window
            ' closes.
            threadProcessBar.IsBackground = True
            ' The indicator thread starts before the report load because the load runs on the UI
            ' thread and blocks it until the report returns.
            threadProcessBar.Start()

            ' Dispatch relies on late binding on eventSender, which needs Option Strict Off, and
            ' on the designer names of the buttons; renaming a button makes its click do nothing.
            Select Case eventSender.name
                Case "ProcessStripButton"
                    ' Process and Print both load the same report, and both refuse while year-end
                    ' processing runs; Close is never blocked by that check.
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            ' These reset steps run only when no exception is thrown; the handler below restores
            ' the cursor and the indicator and reports the error.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

End Class
