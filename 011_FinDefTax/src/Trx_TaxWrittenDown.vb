''' <summary>
''' Capital allowance data entry (summary): tab 0 lists the year's periods, tab 1 enters one period's
''' qualifying (EXPENDITURE) and residual (RESIDUAL) movements beside what earlier periods and years bring
''' forward. clsTaxWrittenDown reads, totals and writes the controls.
''' </summary>
Public Class Trx_TaxWrittenDown
#Region "Variable Declaration"
    'Create an instance for the business logic
    Private pclsTaxWrittenDown As New clsTaxWrittenDown

    'Variable to keep track of changes in the form
    Dim mblnDirty As clsData.Modified
    Dim mblnInitialize As clsData.FormInitialize
#End Region

#Region "Control Event"
    Private Sub Trx_TaxWrittenDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' WHERE 1=2 returns no rows; the call hides the help button and takes the caption from M_Menu.
        pclsTaxWrittenDown.gf_SetMaxlength(Me, " ", "SELECT * FROM Trx_TaxWrittenDown WHERE 1=2")
        pclsTaxWrittenDown.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_TaxWrittenDown_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        If clsData.gf_ValidateAllowViewForm("SingleSetupTranx", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    ''' <summary>
    ''' A period chosen on the entry tab shows that period's record (or zeros); an amount typed marks the
    ''' form changed. Nothing runs while the controller fills the form.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged, txtQualiHistoricalAdj.TextChanged, txtQualiAdditions.TextChanged, txtQualiDisposal.TextChanged, txtResidualHistoricalAdj.TextChanged, txtResidualAdditions.TextChanged, txtResidualDisposal.TextChanged, txtResidualIA.TextChanged, txtResidualAA.TextChanged
        If mblnInitialize = clsData.FormInitialize.InitializeStart Then Return
        If sender.Equals(cmbPeriod) Then
            If cmbPeriod.SelectedValue Is Nothing Then Return
            mblnInitialize = clsData.FormInitialize.InitializeStart
            pclsTaxWrittenDown.gf_RetrieveRecord(Me, CStr(cmbPeriod.SelectedValue), "")
            mblnInitialize = clsData.FormInitialize.InitializeEnd
            mblnDirty = clsData.Modified.Clean
        Else
            mblnDirty = clsData.Modified.Dirty
        End If
    End Sub

    ''' <summary>
    ''' An amount left is added into the totals again ("Period" reads only what is brought forward).
    ''' </summary>
    Private Sub Amount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualiHistoricalAdj.Validated, txtQualiAdditions.Validated, txtQualiDisposal.Validated, txtResidualHistoricalAdj.Validated, txtResidualAdditions.Validated, txtResidualDisposal.Validated, txtResidualIA.Validated, txtResidualAA.Validated
        If cmbPeriod.SelectedValue Is Nothing Then Return
        pclsTaxWrittenDown.gf_RetrieveRecord(Me, CStr(cmbPeriod.SelectedValue), "Period")
    End Sub

    Private Sub dgTaxWrittenDown_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaxWrittenDown.CellDoubleClick
        If dgTaxWrittenDown.CurrentRow Is Nothing Then Return
        Dim sFPeriod As String = dgTaxWrittenDown.CurrentRow.Cells("FiscalMonth").Value.ToString
        tabTaxWrittenDown.SelectTab("tabpTaxWrittenDown")
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsTaxWrittenDown.gf_RetrieveRecord(Me, sFPeriod, "")
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, SaveToolStripButton.Click, NewToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "SaveToolStripButton"
                ' Without a period there is no record to save.
                If cmbPeriod.SelectedValue Is Nothing Then Return
                ' Saving is ignored on the Summary tab (index 0).
                If tabTaxWrittenDown.SelectedIndex = 0 Then Return
                If SaveToolStripButton.Enabled = False Then Return
                With pclsTaxWrittenDown
                    If .gf_ValidateUserSecurities(True) = True Then
                        If .gf_Validate(Me) = True Then
                            .gf_SaveRecord(Me)
                            mblnDirty = clsData.Modified.Clean
                            tabTaxWrittenDown.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                If tabTaxWrittenDown.SelectedIndex = 1 Then
                    OpenNextPeriod()
                Else
                    tabTaxWrittenDown.SelectTab("tabpTaxWrittenDown")
                End If

            Case "DeleteToolStripButton"
                If cmbPeriod.SelectedValue Is Nothing Then Return
                If tabTaxWrittenDown.SelectedIndex = 0 Then Return
                With pclsTaxWrittenDown
                    If .gf_ValidateUserSecurities(False) Then
                        ' 0 means no stored row for this period, so there is nothing to delete.
                        If .gf_CheckRow(Me, CStr(cmbPeriod.SelectedValue)) = 0 Then
                            clsData.gf_CheckInfo(clsData.Modified.Dirty)
                        ElseIf clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                            .gf_DeleteRecord(CStr(cmbPeriod.SelectedValue), Name)
                            mblnDirty = clsData.Modified.Clean
                            tabTaxWrittenDown.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "CloseToolStripButton"
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ToolBar_Click(SaveToolStripButton, e)
                    mblnDirty = clsData.Modified.Clean
                    ToolBar_Click(CloseToolStripButton, e)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The summary is read again when shown; the entry tab opens on the period after the last one saved.
    ''' </summary>
    Private Sub tabTaxWrittenDown_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabTaxWrittenDown.Selected
        Select Case tabTaxWrittenDown.SelectedIndex
            Case 0
                mblnInitialize = clsData.FormInitialize.InitializeStart
                pclsTaxWrittenDown.gf_IntializeForm(Me)
                pclsTaxWrittenDown.gf_ClearForm(Me)
                mblnInitialize = clsData.FormInitialize.InitializeEnd
                mblnDirty = clsData.Modified.Clean
            Case 1
                OpenNextPeriod()
        End Select
    End Sub

    Private Sub OpenNextPeriod()
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsTaxWrittenDown.gf_RetrieveRecord(Me, "", "NextPeriod")
        If cmbPeriod.SelectedValue IsNot Nothing Then pclsTaxWrittenDown.gf_RetrieveRecord(Me, CStr(cmbPeriod.SelectedValue), "")
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub
#End Region

End Class
