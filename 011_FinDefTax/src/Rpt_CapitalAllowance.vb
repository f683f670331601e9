' Drives a capital allowance report form through one shared clsReport instance. On load it
' initializes the form and field lengths. On first show it closes the form unless the user's group
' may view it. Toolbar clicks start a background progress-bar thread, then either load the report,
' only when no year end is in progress, or close the form.
Imports System.Windows.Forms
Imports FMergeUtilities.Utility_Main
Imports FMergeUtilities
Imports LanleTor.NTSecurity
Imports DrateTix
Imports FMergeExtension

Public Class Rpt_CapitalAllowance

    Dim pclsReport As New clsReport
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' One handler serves all three toolbar buttons and chooses the action by the sender's name.
    ''' WaitForProcessBar is called before any work, so the progress indicator runs during the
    ''' report load.
    ''' </summary>
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewStripButton.Click, ProcessStripButton.Click, CloseStripButton.Click
        Dim threadSplash As System.Threading.Thread = Nothing
        threadSplash = New System.Threading.Thread(AddressOf BackgroundProcessBar)
        Dim intTotalCount As Integer
        Try
            intTotalCount = 0
            mdiMain.Cursor = Cursors.WaitCursor
            threadSplash.Priority = Threading.ThreadPriority.Highest
            threadSplash.IsBackground = True
            threadSplash.Start()
            WaitForProcessBar(threadSplash)

            ' This is a late-bound lookup, so the button names must match these strings exactly; a
            ' button with any other name does nothing here.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then
                        pclsReport.gf_LoadReport(Me, True)
                    End If

                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then
                        pclsReport.gf_LoadReport(Me, True)
                    End If

                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)

            End Select
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False

        Catch ex As Exception
            ' This repeats the normal-path cleanup, so a failure still restores the cursor and
            ' stops the loading circle before the error is reported.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


    Private Sub Rpt_CapitalAllowance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_CapitalAllowance_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnAllowView As Boolean
        ' The check runs in Shown, after the form is first displayed, so a group without view
        ' rights sees the form open and then close.
        blnAllowView = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        If Not blnAllowView Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
End Class
