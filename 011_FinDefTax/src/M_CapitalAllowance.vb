''' <summary>
''' Rates of capital allowance by class for the company's current year (menu code
''' M_CapitalAllowance). Tab 0 lists the classes; tab 1 enters one class.
''' </summary>
Public Class M_CapitalAllowance
#Region "Variable Declaration"
    'Create an instance for the business logic
    Private pclsCapitalAllowance As New clsCapitalAllowance

    'Class of the record shown on the entry tab; empty for a new class
    Private sClassID As String = ""

    'Variable to keep track of changes in the form
    Dim mblnDirty As clsData.Modified
    Dim mblnInitialize As clsData.FormInitialize
#End Region

#Region "Control Event"
    Private Sub M_CapitalAllowance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' The WHERE 1=2 query returns no rows, only column metadata, which is used to set the
        ' field lengths.
        pclsCapitalAllowance.gf_SetMaxlength(Me, " ", "SELECT * FROM M_RateOfCapitalAllowance WHERE 1=2")
        pclsCapitalAllowance.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_CapitalAllowance_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        If clsData.gf_ValidateAllowViewForm("RatesCA", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNameOfClass.TextChanged, txtIARate.TextChanged, txtAARate.TextChanged
        ' Skipped while the form itself fills the fields.
        If mblnInitialize <> clsData.FormInitialize.InitializeStart Then
            mblnDirty = clsData.Modified.Dirty
        End If
    End Sub

    Private Sub dgCapitalAllowance_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCapitalAllowance.CellDoubleClick
        If dgCapitalAllowance.RowCount <= 0 Or e.RowIndex < 0 Then Return
        sClassID = dgCapitalAllowance.Rows(e.RowIndex).Cells("ClassID").Value.ToString
        tabCapitalAllowance.SelectTab("tabpCapitalAllowance")
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsCapitalAllowance.gf_RetrieveRecord(Me, sClassID)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, SaveToolStripButton.Click, NewToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            'Save current row
            Case "SaveToolStripButton"
                ' Saving is ignored on the Summary tab (index 0).
                If tabCapitalAllowance.SelectedIndex = 0 Then Return
                If SaveToolStripButton.Enabled = False Then Return
                With pclsCapitalAllowance
                    If .gf_ValidateUserSecurities(True) = True Then
                        If .gf_Validate(Me, False, sClassID) = True Then
                            .gf_SaveRecord(Me, sClassID)
                            pf_ShowSummary()
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                sClassID = ""
                mblnInitialize = clsData.FormInitialize.InitializeStart
                pclsCapitalAllowance.gf_ClearForm(Me)
                mblnInitialize = clsData.FormInitialize.InitializeEnd
                tabCapitalAllowance.SelectTab("tabpCapitalAllowance")
                mblnDirty = clsData.Modified.Clean

            Case "DeleteToolStripButton"
                If tabCapitalAllowance.SelectedIndex = 0 Then Return
                With pclsCapitalAllowance
                    If .gf_ValidateUserSecurities(False) Then
                        ' A class not saved yet has nothing to delete.
                        If sClassID = "" Then
                            clsData.gf_CheckInfo(clsData.Modified.Dirty)
                        ElseIf .gf_Validate(Me, True, sClassID) Then
                            If clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                                .gf_DeleteRecord(sClassID, Name)
                                pf_ShowSummary()
                            End If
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

    Private Sub tabCapitalAllowance_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabCapitalAllowance.Selected
        ' Back on the Summary tab the entry tab is emptied, so the entry tab opened by hand starts a
        ' new class.
        If tabCapitalAllowance.SelectedIndex = 0 Then
            mblnInitialize = clsData.FormInitialize.InitializeStart
            pclsCapitalAllowance.gf_ClearForm(Me)
            mblnInitialize = clsData.FormInitialize.InitializeEnd
            sClassID = ""
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
#End Region

#Region "procedure"
    ''' <summary>
    ''' After a save or delete: the classes are read again and the Summary tab shows.
    ''' </summary>
    Private Sub pf_ShowSummary()
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsCapitalAllowance.gf_IntializeForm(Me)
        pclsCapitalAllowance.gf_ClearForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        sClassID = ""
        mblnDirty = clsData.Modified.Clean
        tabCapitalAllowance.SelectTab("tabpSummary")
    End Sub
#End Region

End Class
