''' <summary>
''' Income tax rates of the company by financial year (menu code M_TaxRate). Tab 0 lists the current
''' and previous years; tab 1 enters the rates of the year chosen in its list.
''' </summary>
Public Class M_TaxRate
#Region "Variable Declaration"
    'Create an instance for the business logic
    Private pclsTaxRate As New clsTaxRate

    'Year of the record shown on the entry tab; empty after New until a year is chosen
    Private sYear As String = ""

    'Variable to keep track of changes in the form
    Dim mblnDirty As clsData.Modified
    Dim mblnInitialize As clsData.FormInitialize
#End Region

#Region "Control Event"
    Private Sub M_TaxRate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' The WHERE 1=2 query returns no rows, only column metadata, which is used to set the
        ' field lengths.
        pclsTaxRate.gf_SetMaxlength(Me, " ", "SELECT * FROM M_TaxRate WHERE 1=2")
        pclsTaxRate.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_TaxRate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        If clsData.gf_ValidateAllowViewForm("TaxRateSetup", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    ''' <summary>
    ''' Choosing a year shows its saved rates (zeros for a year with none); any other change marks
    ''' the record as changed. Both are skipped while the form itself fills the fields.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFinancialYear.SelectedIndexChanged, txtFromChargeIncome.TextChanged, txtToChargeIncome.TextChanged, txtFromTaxRate.TextChanged, txtAboveChargeIncome.TextChanged, txtAboveTaxRate.TextChanged, txtAverageTaxRate.TextChanged, txtRA.TextChanged, txtITA.TextChanged, txtIAA.TextChanged
        If mblnInitialize = clsData.FormInitialize.InitializeStart Then Return
        If sender.Equals(cmbFinancialYear) Then
            If cmbFinancialYear.SelectedValue Is Nothing Then Return
            sYear = cmbFinancialYear.SelectedValue
            pf_RetrieveRecord()
        Else
            mblnDirty = clsData.Modified.Dirty
        End If
    End Sub

    Private Sub dgTaxRate_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaxRate.CellDoubleClick
        If dgTaxRate.RowCount <= 0 Or e.RowIndex < 0 Then Return
        sYear = dgTaxRate.Rows(e.RowIndex).Cells("FiscalYear").Value
        tabTaxRate.SelectTab("tabpTaxRate")
        pf_RetrieveRecord()
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, SaveToolStripButton.Click, NewToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            'Save current row
            Case "SaveToolStripButton"
                ' Saving is ignored on the Summary tab (index 0).
                If tabTaxRate.SelectedIndex = 0 Then Return
                If SaveToolStripButton.Enabled = False Then Return
                ' The year is the key of the record: without one nothing is saved.
                If cmbFinancialYear.SelectedValue Is Nothing Then
                    mdiMain.ErrorProvider.SetError(cmbFinancialYear, clsError.resourcesError.GetString("SelFinYear"))
                    Return
                End If
                With pclsTaxRate
                    If .gf_ValidateUserSecurities(True) = True Then
                        If .gf_Validate(Me) = True Then
                            .gf_SaveRecord(Me, sYear)
                            pf_ShowSummary()
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                mblnInitialize = clsData.FormInitialize.InitializeStart
                sYear = ""
                pclsTaxRate.gf_ClearForm(Me)
                cmbFinancialYear.SelectedIndex = -1
                mblnInitialize = clsData.FormInitialize.InitializeEnd
                tabTaxRate.SelectTab("tabpTaxRate")
                mblnDirty = clsData.Modified.Clean

            Case "DeleteToolStripButton"
                If tabTaxRate.SelectedIndex = 0 Then Return
                With pclsTaxRate
                    If .gf_ValidateUserSecurities(False) Then
                        If sYear = "" Then
                            clsData.gf_CheckInfo(clsData.Modified.Dirty)
                        ElseIf clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                            .gf_DeleteRecord(Me, sYear)
                            pf_ShowSummary()
                        End If
                    End If
                End With

            Case "CloseToolStripButton"
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ' The close runs again only when the save left mblnDirty Clean, so the second pass
                    ' sees no pending changes.
                    ToolBar_Click(SaveToolStripButton, e)
                    If mblnDirty = clsData.Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Back on the Summary tab the entry tab is emptied; opening the entry tab by hand shows the year
    ''' its list holds.
    ''' </summary>
    Private Sub tabTaxRate_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabTaxRate.Selected
        Select Case tabTaxRate.SelectedIndex
            Case 0
                mblnInitialize = clsData.FormInitialize.InitializeStart
                pclsTaxRate.gf_ClearForm(Me)
                mblnInitialize = clsData.FormInitialize.InitializeEnd
                sYear = ""
                mblnDirty = clsData.Modified.Clean
            Case 1
                If sYear = "" And cmbFinancialYear.SelectedValue IsNot Nothing Then
                    sYear = cmbFinancialYear.SelectedValue
                    pf_RetrieveRecord()
                End If
        End Select
    End Sub
#End Region

#Region "procedure"
    Private Sub pf_RetrieveRecord()
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsTaxRate.gf_RetrieveRecord(Me, sYear)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' After a save or delete: the year list and the summary are read again and the Summary tab
    ''' shows.
    ''' </summary>
    Private Sub pf_ShowSummary()
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsTaxRate.gf_IntializeForm(Me)
        pclsTaxRate.gf_ClearForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        sYear = ""
        mblnDirty = clsData.Modified.Clean
        tabTaxRate.SelectTab("tabpSummary")
    End Sub
#End Region

End Class
