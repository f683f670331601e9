''' <summary>
''' A report form that checks the user's view rights once shown, then loads the report through the
''' shared report helper when Process or View is clicked, unless year-end processing is in progress.
''' A progress animation runs on a background thread during each toolbar action.
''' </summary>
Public Class Rpt_NonDeductibleExpensesTD
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_NonDeductibleExpensesTD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)             'To Intialize the Form
        pclsReport.gf_SetMaxlength(Me, "", Nothing) 'To Set the Max Length for Text Fields
    End Sub

    Private Sub Rpt_NonDeductibleExpensesTD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The check runs on Shown rather than Load, so a user without "SingleReport" view rights
        ' sees the form close right after it appears.
        If (Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)) Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewStripButton.Click, CloseStripButton.Click, ProcessStripButton.Click
        Dim thr As System.Threading.Thread = Nothing
        ' IsBackground means this thread will not keep the application alive.
        thr = New System.Threading.Thread(AddressOf globalModule.BackgroundProcessBar)
        Try
            Dim CheckMark As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            thr.Priority = Threading.ThreadPriority.Highest
            thr.IsBackground = True
            thr.Start()
            ' The button is matched by its control Name through late binding on sender, and
            ' Process and View take identical paths.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch BarExpt As System.Exception
            ' These resets mirror the normal path, so the cursor and loading circle are restored
            ' even when loading the report throws.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(BarExpt, True)
        End Try
    End Sub
End Class
