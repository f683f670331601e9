''' <summary>
''' A report form that, on load, initializes itself and sets field length limits through the shared
''' report helper, then closes itself when shown if the user's group may not view the "SingleReport"
''' form. Toolbar clicks start a background progress thread first. Process and View then load the
''' report only when no year end is in progress, and Close closes the form as clean. The cursor and
''' loading animation are reset on both the success and error paths.
''' </summary>
Public Class Rpt_CurrentTaxationLiabilities
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

#Region "  Help "
    '##ModelId=404F6CF00087
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProcessStripButton.Click, _
        ViewStripButton.Click, CloseStripButton.Click

        Dim thrdOpening As Threading.Thread = Nothing
        thrdOpening = New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim intResult As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            thrdOpening.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the process alive after the form and
            ' application close.
            thrdOpening.IsBackground = True
            thrdOpening.Start()
            WaitForProcessBar(thrdOpening)
            With sender
                ' The control name is read late-bound from sender, so any other button name falls
                ' through and does nothing.
                Select Case .name
                    Case "ProcessStripButton"
                        If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                            pclsReport.gf_LoadReport(Me)
                        End If

                    Case "ViewStripButton"
                        ' View runs the same check and load as Process.
                        If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                            pclsReport.gf_LoadReport(Me)
                        End If

                    Case "CloseStripButton"
                        clsData.gf_CloseForm(Me, clsData.Modified.Clean)
                End Select
            End With
            'End of Animated Image
            mdiMain.Cursor = Cursors.Default
            ' Pending messages are processed so the restored cursor shows before the animation is
            ' turned off.
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ''End of Animated Image
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            ' The error is reported only after the cursor and animation are reset, so the UI is
            ' restored first.
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Sub

#End Region

    Private Sub Rpt_CurrentTaxationLiabilities_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        pclsReport.gf_IntializeForm(Me)

        pclsReport.gf_SetMaxlength(Me, "", Nothing)

    End Sub

    Private Sub Rpt_CurrentTaxationLiabilities_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim strFormId As String = "SingleReport"
        Dim strUserGroupId As String = CStr(clsData.UserGroupId)
        Dim blnResult As Boolean = clsData.gf_ValidateAllowViewForm(strFormId, strUserGroupId, True)
        ' The group id goes through a string for the call and back, and CInt throws if the string
        ' no longer holds an integer.
        clsData.UserGroupId = CInt(strUserGroupId)

        If blnResult = False Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If

    End Sub
End Class
