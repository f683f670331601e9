' A report form whose Load hands the period and From/To asset item lookups to a shared
' qualifying-and-non helper. Shown closes the form when the view-permission check fails. The radio
' buttons choose which asset item lookups can be edited. Process starts a background progress
' thread and waits on it, then checks that year-end is not in progress, validates through the same
' helper and hands the form to the balancing allowance helper to build the report.
Imports System.Windows.Forms
Imports DrateTix
Public Class Rpt_AR_BalancingAllowanceCharges

    ''' <summary>
    ''' Used only at load and validation, so both steps read the controls in the same way.
    ''' </summary>
    Private pclsRptARQualifyingAndNon As New clsRptARQualifyingAndNon
    ''' <summary>
    ''' Receives the whole form in gf_ProcessReport after validation passes.
    ''' </summary>
    Private pclsRptARBalancingAllowanceCharges As New clsRptARBalancingAllowanceCharges

    Private Sub Rpt_AR_BalancingAllowanceCharges_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_BalancingAllowanceCharges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptARQualifyingAndNon.gf_IntializeForm(Me.lblPeriod, Me.cboPeriod, Me.cboFromAssetItem, Me.cboToAssetItem)
    End Sub

    Private Sub Rpt_AR_BalancingAllowanceCharges_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim lblnResult As Boolean

        '// Validate Allow to view this form (added on 25 March 2011 - Change Request - 8949)
        lblnResult = clsData.gf_ValidateAllowViewForm("MultiReport", clsData.UserGroupId, True)

        ' The check runs in Shown, after Load has already filled the lookups, so a denied user
        ' sees the form open and then close at once.
        If lblnResult = False Then
            Me.Close()
        End If
    End Sub

#Region "Period"
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
#End Region

#Region "Asset Item"
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromAssetItem.DataCompleteBinding, cboToAssetItem.DataCompleteBinding
        ' Both the From and To lookups share this handler, so sender is cast instead of naming
        ' either control; the key columns stay bound but hidden.
        With CType(sender, FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False

            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub
#End Region

    ''' <summary>
    ''' All disables both lookups, range enables both, and specific enables only From, so a specific
    ''' selection reads the From lookup alone.
    ''' </summary>
    Private Sub rdnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdnrange.CheckedChanged, rdnspecific.CheckedChanged, rdnAll.CheckedChanged
        If sender.Equals(rdnAll) Then
            cboFromAssetItem.Enabled = False
            cboToAssetItem.Enabled = False
        ElseIf sender.Equals(rdnrange) Then
            cboFromAssetItem.Enabled = True
            cboToAssetItem.Enabled = True
        ElseIf sender.Equals(rdnspecific) Then
            cboFromAssetItem.Enabled = True
            cboToAssetItem.Enabled = False
        End If

    End Sub

#Region "Process"
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Dim lblnResult As Boolean
        Dim ThdProfessionalTaxBackup As Threading.Thread

        Try
            Me.Cursor = Cursors.WaitCursor

            ThdProfessionalTaxBackup = Nothing
            ThdProfessionalTaxBackup = New Threading.Thread(AddressOf BackgroundProcessBar)
            ThdProfessionalTaxBackup.Priority = System.Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the process alive once the form's thread ends.
            ThdProfessionalTaxBackup.IsBackground = True
            ThdProfessionalTaxBackup.Start()
            WaitForProcessBar(ThdProfessionalTaxBackup)

            '// Checks whether begin year-end process does not running
            If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                lblnResult = pclsRptARQualifyingAndNon.gf_Validate(mdiMain.ErrorProvider, Me.cboPeriod, Me.rdnrange, Me.rdnspecific, Me.cboFromAssetItem, Me.cboToAssetItem)

                If lblnResult Then
                    pclsRptARBalancingAllowanceCharges.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Cursors.Default
            ' The loading circle is reset on both the success and the catch paths so the indicator
            ' never stays active after an error.
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch lobjException As Exception
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            ' Any exception from the thread, validation or report ends here after the UI has been
            ' reset.
            gclsError.gf_ErrorHandler(lobjException, True)
        End Try
    End Sub
#End Region

End Class
