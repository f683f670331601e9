''' <summary>
''' A report form that prepares its controls on load and closes itself when the user group lacks
''' view rights for "SingleReport". Each toolbar click starts a background thread on
''' BackgroundProcessBar and waits on it. It then runs the report load for Process or View, only
''' when year-end is not in progress, or closes the form. Both the success path and the error path
''' restore the cursor and stop the loading circle.
''' </summary>
Public Class Rpt_NonBusinessIncome
#Region "Class Level Variables"
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified
#End Region
#Region "Form Events"
    Private Sub Rpt_NonBusinessIncome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub
#End Region
  
#Region "Form Shown Event"
  
    Private Sub Rpt_NonBusinessIncome_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Check if the user has rights to View the form
        If clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) = False Then
            'If No View rights then close the form
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
#End Region
#Region "ToolStrip Event"
    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseStripButton.Click, _
                ProcessStripButton.Click, ViewStripButton.Click
        Dim ptd As System.Threading.Thread = Nothing
        ptd = New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim intCounter As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            ptd.Priority = Threading.ThreadPriority.Highest
            ptd.IsBackground = True
            ptd.Start()
            WaitForProcessBar(ptd)
            ' Dispatch uses the late-bound control Name, so renaming a button makes its click do
            ' nothing, since there is no Case Else.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then pclsReport.gf_LoadReport(Me)
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then pclsReport.gf_LoadReport(Me)
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            ' This reset is repeated in the Catch so that a failure never leaves the wait cursor
            ' or the loading circle running.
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
