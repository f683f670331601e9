''' <summary>
''' Runs a report form. Loading prepares the form's controls through the shared report helper, and
''' showing it closes it again when the user's group may not view single reports. Each toolbar click
''' first starts a background progress-bar thread and waits on it. It then either loads the report,
''' provided no year-end process is running, or closes the form. The busy cursor and loading circle
''' are reset whether the click succeeds or throws.
''' </summary>
Public Class Rpt_ExpendituresUnrealisedGain
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_ExpendituresUnrealisedGain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is set up here, before the view-access check in the Shown handler can close it.
        pclsReport.gf_IntializeForm(Me)
        'Call for set form maxlength.
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_ExpendituresUnrealisedGain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnChkAllowedViews As Boolean
        'Check For No view Access
        blnChkAllowedViews = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        ' Refused access is handled after the form is displayed; it closes with a Clean modified
        ' state.
        If Not blnChkAllowedViews Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim thrGetInstance As System.Threading.Thread = Nothing
        thrGetInstance = New System.Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim lintReturn As Integer = 0
            MDIMain.Cursor = Cursors.WaitCursor
            thrGetInstance.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it will not keep the application running if the form or
            ' program exits first.
            thrGetInstance.IsBackground = True
            thrGetInstance.Start()
            WaitForProcessBar(thrGetInstance)
            'Check currently running year end process before proceeding further
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                ' View takes exactly the same path as Process.
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            ' This reset is repeated in the Catch block, so any new exit path needs it too.
            MDIMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            MDIMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
