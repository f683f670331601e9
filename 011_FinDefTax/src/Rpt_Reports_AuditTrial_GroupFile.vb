' Shows a report form where the user picks a user from the cboUser lookup and presses Process to
' run the audit trail group file report. Load sets up the lookup through the shared report object,
' and Shown closes the form if view rights are refused. Process starts BackgroundProcessBar on a
' background thread, waits through WaitForProcessBar, then runs the report.
#Region " Imports "

Imports DataAccess_Utilities_Ver2.clsDAO
Imports FMergeUtilities_Ver2.FMerge_Exception
Imports DrateTix
Imports FMergeUtilities_Ver2.clsUtilities
#End Region

Public Class Rpt_Reports_AuditTrial_GroupFile

#Region " Class Object Variable Declaration "

    ''' <summary>
    ''' The one report object shared by Load, which initializes it with the lookup, and Process,
    ''' which runs the report.
    ''' </summary>
    Private pclsRptAuditTrialGroupFile As New clsRptAuditTrialGroupFile

#End Region


#Region " Form Event Handle"
    Private Sub Rpt_Reports_AuditTrial_GroupFile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_Reports_AuditTrial_GroupFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Call to InitializeForm to initialize all the local 
        ' variables and create an instance of object

        pclsRptAuditTrialGroupFile.gf_IntializeForm(cboUser)
    End Sub


    Private Sub Rpt_Reports_AuditTrial_GroupFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'View Rights Settings

        If gf_ValidateAllowViewForm("AuditTrialGroupFile", UserGroupId, False) = False Then
            ' Closing here raises FormClosing, so gf_CloseForm2 still runs when view rights are
            ' refused.
            Me.Close()
        End If

    End Sub
#End Region

#Region " FMerge_LookUp 1 "

    Private Sub cboUser_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboUser.DataCompleteBinding
        Dim shtl As DataGridView
        With cboUser

            ' The indexer returns Nothing for a column name that isn't in the bound data, so a
            ' renamed column makes the next property set throw.
            shtl = .frmLookUpDGV.dgvLookUp
            shtl.Columns("LoginId").Visible = False
            shtl.Columns("RowNo").Visible = False
            shtl.Columns("UserLogin").Visible = False

            shtl.Columns("UserName").HeaderText = "User Name"
            shtl.Columns("UserName").Width = 105

        End With
        shtl = Nothing
    End Sub

#End Region

#Region " Close / Refresh Form "

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

#End Region

#Region " Toolbar Functionality Programming"
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Dim newthread1 As Threading.Thread

            mdiMain.Cursor = Cursors.WaitCursor

            newthread1 = Nothing
            newthread1 = New Threading.Thread(AddressOf BackgroundProcessBar)

            newthread1.Priority = System.Threading.ThreadPriority.Highest
            ' A background thread does not keep the application alive when it exits.
            newthread1.IsBackground = True
            newthread1.Start()
            WaitForProcessBar(newthread1)

            ' This runs only after WaitForProcessBar returns, on the handler's own thread.
            pclsRptAuditTrialGroupFile.gf_ProcessReport(mdiMain.ErrorProvider, mdiMain, cboUser)

            mdiMain.Cursor = Cursors.Default

            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()


        Catch ex As Exception
            ' The error path resets the cursor and loading circle just as the normal path does, so
            ' a failed report leaves no wait cursor.
            mdiMain.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region

End Class
