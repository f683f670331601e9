Imports System.Threading

Public Class Rpt_DeferredIncome
    '************************************************************************************************
    'Description:Control Deferred Income report 
    'Parameters	: none
    'Return Value: none
    '************************************************************************************************
#Region "Global Variables Declaration"

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

#End Region

#Region "Events"

    '************************************************************************************************
    'Description: This function is called when the form is loaded
    'Parameters	: sender,e
    'Return Value: none
    '************************************************************************************************
    Private Sub Rpt_DeferredIncome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    '************************************************************************************************
    'Description: This function is called when the form is shown
    'Parameters	: sender, e
    'Return Value: none
    '************************************************************************************************
    Private Sub Rpt_DeferredIncome_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnAllowFormView As Boolean
        'Check whether the user is authorised to View the form
        blnAllowFormView = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        ' Users whose group may not view "SingleReport" have the form closed right after it
        ' appears.
        If blnAllowFormView = False Then
            ' Passing Clean closes the form as having no unsaved changes.
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
        Exit Sub
    End Sub

    '************************************************************************************************
    'Description: In this function, Toolbars Process,Print,Close are handled
    'Parameters	: sender,e
    'Return Value: none
    '************************************************************************************************
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim thrd As System.Threading.Thread = Nothing
        thrd = New Thread(AddressOf BackgroundProcessBar)
        Dim retVal As Integer
        Try
            retVal = 0
            mdiMain.Cursor = Cursors.WaitCursor

            thrd.Priority = Threading.ThreadPriority.Highest
            ' A background thread does not keep the application running after the main form
            ' closes.
            thrd.IsBackground = True
            thrd.Start()
            WaitForProcessBar(thrd)
            ' Branches on the button's Name string through late binding, so renaming a toolbar
            ' button in the designer leaves its click doing nothing.
            Select Case sender.name
                Case "ProcessStripButton"    'call procedure to Process 
                    ' While year-end closing is in progress no report is loaded and the click only
                    ' resets the cursor.
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                ' Print runs the same year-end check and report load as Process.
                Case "ViewStripButton"   'call procedure to view 
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"      'call procedure to close the form 
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            ' Lets pending window messages run before the loading animation is switched off.
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch exp As Exception
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(exp, True)
        End Try
    End Sub
#End Region

End Class
