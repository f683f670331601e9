' A report form: its three toolbar buttons share one handler that starts a background thread on
' BackgroundProcessBar, waits on it through WaitForProcessBar, then acts by the clicked button's
' name. Process and View both load the report through pclsReport, but only while no year-end is in
' progress. Load sets the form up first, and Shown then checks view permission and closes the form
' if it is refused.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading


Public Class Rpt_JStatutoryIncET

#Region " Private variable used by form"

    Private pclsRptJStatutoryIncET As New clsRptJStatutoryIncET
    Private pclsReport As New clsReport

#End Region

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        ' The thread is started, and waited on, before any button's work runs.
        Dim lThread As New Thread(AddressOf BackgroundProcessBar)
        Try
            Dim lCount As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            lThread.Priority = ThreadPriority.Highest
            lThread.IsBackground = True
            lThread.Start()
            WaitForProcessBar(lThread)

            With Me
                ' Late binding on sender works because Option Strict is not turned on; a control
                ' whose name matches no case does nothing, though the cursor is still reset.
                Select Case sender.name
                    Case "ProcessStripButton"
                        If clsExtended.gf_CheckYearEndNotInProgress() Then pclsReport.gf_LoadReport(Me)

                    Case "ViewStripButton"
                        If clsExtended.gf_CheckYearEndNotInProgress() Then pclsReport.gf_LoadReport(Me)

                    Case "CloseStripButton"
                        clsData.gf_CloseForm(Me, clsData.Modified.Clean)

                End Select
            End With
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' The reset is repeated here so a failure leaves neither the wait cursor nor the
            ' loading circle active.
            mdiMain.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    Private Sub Rpt_JStatutoryIncET_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            'load the form.
            pclsRptJStatutoryIncET.gf_IntializeForm(Me)

            'sets te max length of all relevent text box control.
            pclsReport.gf_SetMaxlength(Me, "", Nothing)

        End With

    End Sub

    ''' <summary> 
    ''' Validate AllowView Form 
    ''' </summary> 
    ''' <remarks> 
    ''' </remarks> 
    ''' <purpose> Validate AllowView Form</purpose> 
    Private Sub Rpt_JStatutoryIncET_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) Then clsData.gf_CloseForm(Me, clsData.Modified.Clean)

    End Sub

End Class
