' A report form where the user picks a period and an asset item scope (all, a range, or a single
' item), then validates the inputs and produces the report through a helper object. Load has the
' helper fill the lookups. Shown closes the form if the user's group may not view it. The radio
' buttons switch the From/To lookups on and off. Process shows a progress indicator on a separate
' thread while the check, validation and report steps run on the form's thread.
Imports Microsoft.Office.Interop
Public Class Rpt_AR_FinanceLeaseCreditor

#Region "Variables"
    ''' <summary>
    ''' The same helper instance fills the controls at load and later validates and produces the
    ''' report, so both steps go through one object.
    ''' </summary>
    Private pclsRptARFinanceLeaseCreditor As New clsRptARFinanceLeaseCreditor
#End Region

#Region "Form Events"
    Private Sub Rpt_AR_FinanceLeaseCreditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_FinanceLeaseCreditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsRptARFinanceLeaseCreditor.gf_IntializeForm(lblPeriod, cboPeriod, cboFromAssetItem, cboToAssetItem)
    End Sub

    Private Sub Rpt_AR_FinanceLeaseCreditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnValidateAllowView As Boolean
        ' The check uses the "MultiReport" key and the current user group; a False result closes
        ' the form straight after it appears.
        blnValidateAllowView = clsData.gf_ValidateAllowViewForm("MultiReport", clsData.UserGroupId, True)
        If blnValidateAllowView = False Then
            Close()
        End If
    End Sub

#Region "Lookup Data Bindings"

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboToAssetItem.DataCompleteBinding, cboFromAssetItem.DataCompleteBinding
        ' One handler serves both asset lookups, so the sender is cast to reach whichever grid
        ' finished binding; both grids get the same column layout.
        Dim cboAssetItem As DrateTix.FMerge_LookUpDGV = CType(sender, DrateTix.FMerge_LookUpDGV)
        With cboAssetItem.dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub

#End Region

#End Region

#Region "Toolbar Function"

    ''' <summary>
    ''' All three radio buttons share this handler: All disables both bounds, Range enables From and
    ''' To, and Specific enables only From, so a single item is chosen there.
    ''' </summary>
    Private Sub rdnAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdnAll.CheckedChanged, rdnspecific.CheckedChanged, rdnrange.CheckedChanged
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

    ''' <summary>
    ''' close the form/unload
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This function validates the input and generates the report
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try

            Cursor = Cursors.WaitCursor
            'run process bar

            Dim Process As New Threading.Thread(AddressOf globalModule.BackgroundProcessBar)
            Process.Priority = Threading.ThreadPriority.Highest
            Process.IsBackground = True
            Process.Start()
            'run process - end

            If clsExtended.gf_CheckYearEndNotInProgress = True Then
                If pclsRptARFinanceLeaseCreditor.gf_Validate(mdiMain.ErrorProvider, cboPeriod, rdnrange, rdnspecific, cboFromAssetItem, cboToAssetItem) = True Then
                    pclsRptARFinanceLeaseCreditor.gf_ProcessReport(Me)
                End If
            End If

            Cursor = Cursors.Default
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False 'for multi reports or modal form "Processing... (with circle)" progress bar
            Application.DoEvents()

        Catch ex As Exception
            ' The catch repeats the reset so the cursor and loading circle are restored even when
            ' a step throws.
            Cursor = Cursors.Default
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region

End Class
