' A report form where the user picks a fiscal period and then produces a report for it. On Load,
' the schedule helper sets up the period label and lookup. On Shown, the user's group is checked
' against the "MultiReport" view permission, and the form closes if viewing is refused. The
' Process button starts a progress animation on a background thread. Only when the year-end check
' passes and the period validates does it hand this form to the report helper.
Imports DrateTix

Public Class Rpt_AR_CurrentTaxationLiabilities

    'selection Period  
    Dim pclsRptARSchedule0 As New clsRptARSchedule0
    ''' <summary>
    ''' Receives the whole form rather than only the period value when the report is processed.
    ''' </summary>
    Dim pclsRptARCurrentTaxationLiabilities As New clsRptARCurrentTaxationLiabilities

    Private Sub Rpt_AR_CurrentTaxationLiabilities_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean) 'Ko kiem tra tinh trang sua doi cua form
    End Sub
    Private Sub Rpt_AR_CurrentTaxationLiabilities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsRptARSchedule0.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub
    Private Sub Rpt_AR_CurrentTaxationLiabilities_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim pstrFormname As String
        Dim pstrUserGroupID As String
        Dim pblnAddAllow As Boolean
        Dim pblnAllow As Boolean

        pstrFormname = "MultiReport"
        pstrUserGroupID = clsData.UserGroupId
        pblnAddAllow = True
        pblnAllow = clsData.gf_ValidateAllowViewForm(pstrFormname, pstrUserGroupID, pblnAddAllow)
        ' The group id is copied back into the shared clsData setting after the check, so whatever
        ' value the check leaves in the local variable becomes current.
        clsData.UserGroupId = pstrUserGroupID

        ' Closing from Shown still raises FormClosing, so gf_CloseForm2 runs here as on a normal
        ' close.
        If Not pblnAllow Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            ' The lookup grid must contain a FiscalMonth column; the name indexer yields Nothing
            ' otherwise, and this line throws.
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

            ' If either check fails, nothing is produced, but the code still falls through to
            ' reset the cursor and stop the loading circle.
            If clsExtended.gf_CheckYearEndNotInProgress = True Then
                If pclsRptARSchedule0.gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                    pclsRptARCurrentTaxationLiabilities.gf_ProcessReport(Me)
                End If
            End If

            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' The same UI reset as the normal path is done before the error handler is called.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
