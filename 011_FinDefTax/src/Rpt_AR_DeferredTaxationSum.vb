' A report form for a fiscal period with the same flow as its sibling forms. Load has the schedule
' helper prepare the period label and lookup, and Shown closes the form unless the user's group
' may view "MultiReport". Process first starts the progress thread and waits on it. It then
' produces the report through the second helper only if the year-end check passes and the selected
' period validates.
Imports DrateTix

Public Class Rpt_AR_DeferredTaxationSum

    'selection Period  
    Dim pclsRptARSchedule0 As New clsRptARSchedule0
    Dim pclsRptARDeferredTaxationSum As New clsRptARDeferredTaxationSum

    Private Sub Rpt_AR_DeferredTaxationSum_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean) 'Ko kiem tra tinh trang sua doi cua form
    End Sub
    Private Sub Rpt_AR_DeferredTaxationSum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsRptARSchedule0.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub
    Private Sub Rpt_AR_DeferredTaxationSum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim pstrFormname As String
        Dim pstrUserGroupID As String
        Dim pblnAddAllow As Boolean
        Dim pblnAllow As Boolean

        pstrFormname = "MultiReport"
        pstrUserGroupID = clsData.UserGroupId
        pblnAddAllow = True
        ' pstrUserGroupID is passed in and then written back to clsData.UserGroupId, so the shared
        ' setting follows any value the call leaves in it.
        pblnAllow = clsData.gf_ValidateAllowViewForm(pstrFormname, pstrUserGroupID, pblnAddAllow)
        clsData.UserGroupId = pstrUserGroupID

        If Not pblnAllow Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        ' This runs after the lookup grid binds; renaming FiscalMonth before binding would fail
        ' because the column would not yet exist.
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim Thread As Threading.Thread = Nothing
            Thread = New Threading.Thread(AddressOf BackgroundProcessBar)
            Thread.Priority = Threading.ThreadPriority.Highest
            Thread.IsBackground = True
            Thread.Start()
            WaitForProcessBar(Thread)
            ' Both conditions gate only the report call; the cursor and loading-circle reset below
            ' runs either way.
            If clsExtended.gf_CheckYearEndNotInProgress = True Then
                If pclsRptARSchedule0.gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                    pclsRptARDeferredTaxationSum.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' The error path repeats the UI reset first, so the wait cursor is cleared before the
            ' error is handled.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

End Class
