' Shows a report form that loads its report from the toolbar, after a permission check when the
' form is first shown. The Process and View buttons both start a loading animation on a background
' thread. They then call pclsReport.gf_LoadReport only when
' clsExtended.gf_CheckYearEndNotInProgress returns True, and stop the animation afterwards.
#Region "Imports Clauses"
Imports System.Threading
#End Region

Public Class Rpt_CapitalAllowanceSum
#Region "Global Variables"
    'reporting class variables
    Private pclsReport As New clsReport
    '/data class variables
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified  'flag to indicate change in form data
#End Region

#Region "Form Handling"
    Private Sub Rpt_CapitalAllowanceSum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '/Default the control properities
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_CapitalAllowanceSum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Validate that this Form is allow for this user
        Dim strFormName As String = "SingleReport"
        ' Permission is checked under the shared name "SingleReport", not this form's own name; on
        ' failure the form closes as Clean.
        If Not clsData.gf_ValidateAllowViewForm(strFormName, clsData.UserGroupId, True) Then
            Call clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        ' The animation thread is marked IsBackground, so it cannot keep the application alive on
        ' exit.
        Dim tmrTime As New Thread(AddressOf globalModule.BackgroundProcessBar)
        Dim intCount As Integer

        Try
            intCount = 0

            'showing processing
            mdiMain.Cursor = Cursors.WaitCursor
            tmrTime.Priority = Threading.ThreadPriority.Highest
            tmrTime.IsBackground = True
            tmrTime.Start()

            ' Dispatch is a late-bound match on the control's Name string, so renaming a button
            ' makes its click match no case.
            Select Case sender.name

                Case "ProcessStripButton"
                    ' When this returns False nothing loads and this method shows no message.
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select

            mdiMain.Cursor = Cursors.Default
            ' DoEvents lets queued UI messages run before the loading circle is deactivated.
            Application.DoEvents()
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False

        Catch ex As Exception
            ' Any error from the report restores the cursor, stops the animation and is shown to the user.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub
#End Region

End Class
