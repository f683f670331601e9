' Shows a report screen with two lookup filters, a user and a form description, whose grids are
' trimmed once their data binds. On load, both lookups are handed to the shared helper field for
' setup, and the window closes again when showing it fails the view check for "AuditTrialDetail".
' The Process button starts a progress-indicator thread, then has the same helper build the report
' from both lookups. It restores the cursor and stops the loading circle whether the report
' succeeds or fails.
Imports VB = Microsoft.VisualBasic
Imports DrateTix.FMerge_LookUp

Public Class Rpt_Reports_AuditTrial

#Region "Global Variable"

    ''' <summary>
    ''' A single instance lives as long as the form, so the setup at Load and the report run at
    ''' Process use the same object.
    ''' </summary>
    Private pclsRptAuditTrial As New clsRptAuditTrial

#End Region

#Region "Form Event"

    Private Sub Rpt_Reports_AuditTrial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_Reports_AuditTrial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptAuditTrial.gf_IntializeForm(cboUser, cboFormDesc)
    End Sub

    Private Sub Rpt_Reports_AuditTrial_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Because this runs in Shown, the window has already appeared once before Close removes it
        ' on a False result.
        If gf_ValidateAllowViewForm("AuditTrialDetail", UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "cboUser"

    Private Sub cboUser_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboUser.DataCompleteBinding
        With cboUser.frmLookUpDGV.dgvLookUp
            ' Columns are found by name, so these names must match the columns in the lookup's
            ' bound data.
            .Columns("LoginId").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("UserLogin").Visible = False

            .Columns("UserName").HeaderText = "User Name"
            .Columns("UserName").Width = 105

        End With
    End Sub

#End Region

#Region "cboFormDesc"

    Private Sub cboFormDesc_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFormDesc.DataCompleteBinding
        With cboFormDesc.frmLookUpDGV.dgvLookUp
            .Columns("FormName").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("FormCritical1").Visible = False
            .Columns("FormDescription").HeaderText = "Form Name"
            .Columns("FormDescription").Width = 105

        End With
    End Sub

#End Region


#Region "Form event"

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            mdiMain.Cursor = Cursors.WaitCursor
            Dim tdProgress As System.Threading.Thread = Nothing
            tdProgress = New System.Threading.Thread(AddressOf BackgroundProcessBar)
            tdProgress.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it won't keep the application running if it is still alive at
            ' exit.
            tdProgress.IsBackground = True
            tdProgress.Start()
            WaitForProcessBar(tdProgress)

            pclsRptAuditTrial.gf_ProcessReport(mdiMain.ErrorProvider, mdiMain, cboUser, cboFormDesc)

            mdiMain.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' The catch repeats the cleanup so the wait cursor and loading circle don't stay on
            ' after a failed report.
            mdiMain.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region


End Class
