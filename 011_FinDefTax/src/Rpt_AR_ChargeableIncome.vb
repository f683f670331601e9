' Drives the AR chargeable income report form. On load it passes the period label, the period
' lookup and the business-source lookup to a helper instance. On Process it starts a background
' thread and hands that thread to WaitForProcessBar. It then checks that year end is not in
' progress, has the same helper validate the inputs and, if they pass, build the report. The
' lookup grids are adjusted after binding, and the radio pair toggles the business-source lookup.
Imports LanleTor.clsData
Public Class Rpt_AR_ChargeableIncome

    ''' <summary>
    ''' The Load and Process handlers both use this one helper instance.
    ''' </summary>
    Private pclsRptARChargeableIncome As New clsRptARChargeableIncome

    Private Sub Rpt_AR_ChargeableIncome_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, Modified.Clean)
    End Sub
    Private Sub Rpt_AR_ChargeableIncome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptARChargeableIncome.gf_IntializeForm(lblPeriod, cboPeriod, cboBizSource)
    End Sub
    Private Sub Rpt_AR_ChargeableIncome_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' If the user group may not view MultiReport forms, the form closes as soon as it is
        ' shown.
        If Not gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Handles CheckedChanged for both buttons and sets the lookup's Enabled from whichever button
    ''' raised the event, without reading its Checked value.
    ''' </summary>
    Private Sub rdnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdnAll.CheckedChanged, rdnspecific.CheckedChanged

        If sender.Equals(rdnAll) Then
            cboBizSource.Enabled = False
        ElseIf sender.Equals(rdnspecific) Then
            cboBizSource.Enabled = True
        End If

    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Cursor = Cursors.WaitCursor
            Dim thread As System.Threading.Thread = Nothing
            thread = New System.Threading.Thread(AddressOf BackgroundProcessBar)
            thread.Priority = System.Threading.ThreadPriority.Highest
            thread.IsBackground = True
            thread.Start()
            WaitForProcessBar(thread)
            If gf_CheckYearEndNotInProgress() Then
                With pclsRptARChargeableIncome
                    ' rdnspecific is passed along with the lookup, so validation can depend on
                    ' which option is selected.
                    If .gf_Validate(mdiMain.ErrorProvider, cboPeriod, rdnspecific, cboBizSource) Then
                        .gf_ProcessReport(Me)
                    End If
                End With
            End If

            ' The same reset is repeated in the Catch block, so the cursor and loading circle are
            ' restored whether or not the report throws.
            Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()

        Catch ex As Exception
            Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

End Class
