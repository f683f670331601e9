''' <summary>
''' Windows form that produces a non-business-income report for a selected fiscal period, following
''' the same steps as the statutory-income report form. Period setup and validation come from a
''' capital-allowance report helper, a separate report object builds the output, and read permission
''' for "MultiReport" decides whether the form stays open.
''' </summary>
Public Class Rpt_AR_NonBizIncET

#Region " Private Data Members "

    ''' <summary>
    ''' Supplies the period lookup setup in Load and the period validation before processing.
    ''' </summary>
    Private pclsRptARCapitalAllowance As New clsRptARCapitalAllowance
    Private pclsRptARNonBizIncET As New clsRptARNonBizIncET

#End Region

#Region " Private Routines "

    Private Sub Rpt_AR_NonBizIncET_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_NonBizIncET_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pclsRptARCapitalAllowance.gf_IntializeForm(Me.lblPeriod, Me.cboPeriod)
    End Sub

    Private Sub Rpt_AR_NonBizIncET_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim pblnResult As Boolean
        'Check 'READ' Permission
        pblnResult = clsData.gf_ValidateAllowViewForm("MultiReport", _
                                                      clsData.UserGroupId, True)

        If pblnResult = False Then
            Me.Close()
        End If
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        ' The header and width are reapplied after every binding of the period lookup grid.
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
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
            Dim pthrThreadBar As System.Threading.Thread = Nothing

            pthrThreadBar = New System.Threading.Thread(AddressOf BackgroundProcessBar)
            pthrThreadBar.Priority = System.Threading.ThreadPriority.Highest
            pthrThreadBar.IsBackground = True
            pthrThreadBar.Start()
            ' WaitForProcessBar receives the started thread, and the year-end and validation
            ' checks follow only after it returns.
            WaitForProcessBar(pthrThreadBar)
            If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                ' Validation reports problems through the main window's ErrorProvider, and a False
                ' result skips the report without raising an exception.
                If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, Me.cboPeriod) = True Then
                    'Process Report
                    Me.pclsRptARNonBizIncET.gf_ProcessReport(Me)
                End If
            End If

            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' Same cleanup as the success path, done before the error handler so the user is not
            ' left with a wait cursor or a spinning animation while the error is shown.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region
End Class
