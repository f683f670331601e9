Imports System.Windows.Forms
Imports FMergeControl
Imports FMergerReport
Imports FMergeUtilities

Public Class Rpt_TaxationSummary
#Region "Variable declaration"
    Private pclsReport As New clsReport
    Private mblnDirty As clsData.Modified
#End Region
#Region "Form Toolbar - Print,Close"
    ''' <summary>Toolbar - Process,Print,Close </summary>
    ''' <param name="sender">Which sender is Clicked</param>
    ''' <param name="e">EventArgs e</param>
    ''' <remarks> Click to process or print the report, or to close the form.
    ''' </remarks>
    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewStripButton.Click, CloseStripButton.Click, ProcessStripButton.Click
        ' The busy indicator runs on its own thread so it keeps animating while the report loads
        ' on this one.
        Dim ThrdVariance As New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim callingToolButton As Int32
            callingToolButton = 0
            'To delegate the main form to block the controls activities.
            mdiMain.Cursor = Cursors.WaitCursor
            ThrdVariance.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the application alive after the main window
            ' closes.
            ThrdVariance.IsBackground = True
            ThrdVariance.Start()
            WaitForProcessBar(ThrdVariance)
            ' The case labels must match the button Name values set in the designer; a renamed
            ' button falls through every case and does nothing.
            Select Case sender.name
                Case "ProcessStripButton"
                    ' Process and Print both load the report only when no year-end closing is
                    ' running; otherwise nothing loads and the cursor is just restored.
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton" 'print form
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton" 'close form
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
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
#Region "Form events"
    ''' <summary>Form Load </summary>
    ''' <param name="sender">Which sender is Clicked</param>
    ''' <param name="e">EventArgs e</param>
    ''' <remarks>Initializes the form and sets the maximum length of its controls
    '''    Revision history:
    '''         Created           15-Mar-2009	   1.5.0.0.	Initialized Form and its controls    
    ''' </remarks>
    Private Sub Rpt_TaxationSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub
    ''' <summary>Form Show </summary>
    ''' <param name="sender">Which sender is Clicked</param>
    ''' <param name="e">EventArgs e</param>
    ''' <remarks>Validate Form Access Permission when the form is shown
    '''    Revision history:
    '''         Created          28-Dec-07	Issue ID:2.1
    ''' </remarks>
    Private Sub Rpt_TaxationSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The view permission is checked once the form is shown, and the form is closed as Clean
        ' when it is refused.
        If Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
#End Region
End Class
