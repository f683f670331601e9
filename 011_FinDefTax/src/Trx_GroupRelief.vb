''' <summary>
''' Lists and edits group relief records, with a summary tab (index 0) holding a grid and an entry
''' tab (index 1) for a single record. Loading, validating, saving, deleting and clearing are all
''' handed to one clsGroupRelief instance, which receives the form and the current record key in
''' Code. Edits to the entry controls set mblnDirty to Dirty, and load, save, delete, New and tab
''' switches set it back to Clean. Closing the form or leaving the entry tab asks about unsaved
''' changes and can run the Save path first.
''' </summary>
Public Class Trx_GroupRelief

    Dim sFYear As String
    Dim sFPeriod As String
    ''' <summary>
    ''' Key of the record shown on the entry tab, passed to retrieve, save and delete; New and a
    ''' return to the summary tab reset it to zero.
    ''' </summary>
    Dim Code As Integer
    Dim pclsGroupRelief As New clsGroupRelief()
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' 1 after a grid row is opened and 0 after returning to the summary tab; it is handed to the
    ''' delete confirmation.
    ''' </summary>
    Dim DeleteDirty As Integer
    Dim mblnInitialize As clsData.FormInitialize

    Private Sub Trx_GroupRelief_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mblnInitialize = clsData.FormInitialize.InitializeStart
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsGroupRelief.gf_SetMaxlength(Me, "Trx_GroupRelief", Nothing)

        pclsGroupRelief.gf_IntializeForm(Me)

        mblnInitialize = clsData.FormInitialize.InitializeEnd

        ' A freshly loaded form starts with no unsaved changes.
        mblnDirty = "0"
    End Sub

    Private Sub Trx_GroupRelief_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        ' If the user's group lacks view rights on "SingleBizLoss", the form closes itself through
        ' the Close toolbar path.
        If clsData.gf_ValidateAllowViewForm("SingleBizLoss", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If

    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged, _
                                                                                             txtCompany.TextChanged, _
                                                                                             txtAmount.TextChanged, _
                                                                                             cmbYear.SelectedIndexChanged

        ' Any edit marks the form Dirty, so Close and leaving the entry tab will prompt.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub dgGroupRelief_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgGroupRelief.CellDoubleClick

        With dgGroupRelief
            If .RowCount <= 0 Then
                Exit Sub
            End If

            ' Column 0 holds the record key and column 2 the year.
            Code = .CurrentRow.Cells(0).Value
            sFYear = .CurrentRow.Cells(2).Value

            ' Switching tabs also fires tabGroupRelief_Selected, which retrieves the record for
            ' Code, so the record is loaded twice.
            tabGroupRelief.SelectTab("tabpNewGroupRelief")
            pclsGroupRelief.gf_RetrieveRecord(Me, Code)

            DeleteDirty = 1
            mblnDirty = clsData.Modified.Clean
        End With
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                            SaveToolStripButton.Click, _
                                            NewToolStripButton.Click, _
                                            DeleteToolStripButton.Click, _
                                            CloseToolStripButton.Click

        ' Dispatch by control name lets other handlers call this directly with a button as sender.
        Select Case sender.name
            Case "SaveToolStripButton"
                ' Saving runs only from the entry tab, and only while the Save button is enabled.
                If tabGroupRelief.SelectedIndex = 0 Then
                    Exit Sub
                ElseIf SaveToolStripButton.Enabled = False Then
                    Exit Sub
                End If

                With pclsGroupRelief
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(Me) Then
                            .gf_SaveRecord(Me, Code)
                            ' After a save the form is reset and returned to the summary tab,
                            ' whose Selected handler clears it again and zeroes Code.
                            .gf_IntializeForm(Me)
                            .gf_ClearForm(Me)
                            mblnDirty = clsData.Modified.Clean
                            tabGroupRelief.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "NewToolStripButton"

                ' Clearing the key keeps later save and delete calls from receiving the previously
                ' opened record.
                Code = "0"
                sFYear = ""
                sFPeriod = ""

                pclsGroupRelief.gf_ClearForm(Me)

                pclsGroupRelief.gf_IntializeForm(Me)

                tabGroupRelief.SelectTab("tabpNewGroupRelief")
                mblnDirty = clsData.Modified.Clean

            Case "DeleteToolStripButton"
                If tabGroupRelief.SelectedIndex = 0 Then
                    Exit Sub
                End If

                With pclsGroupRelief
                    If .gf_ValidateUserSecurities(False) Then
                        ' Deletion goes ahead only when the confirmation returns Yes; the year
                        ' comes from cmbYear's selected value.
                        If clsData.gf_DeleteInfo(DeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                            .gf_DeleteRecord(Me, cmbYear.SelectedValue, Code)
                            .gf_IntializeForm(Me)
                            .gf_ClearForm(Me)
                            mblnDirty = clsData.Modified.Clean
                            tabGroupRelief.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "CloseToolStripButton"
                ' A successful save sets the flag to Clean, and only then is the Close case
                ' re-entered, so the repeated gf_CloseForm call receives Clean.
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ' If the tab or validation checks stop the save, mblnDirty stays Dirty and the
                    ' form remains open.
                    ToolBar_Click(SaveToolStripButton, e)
                    If mblnDirty = clsData.Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e)
                    End If
                End If
        End Select
    End Sub

    Private Sub tabGroupRelief_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabGroupRelief.Selected

        mblnInitialize = clsData.FormInitialize.InitializeStart
        With tabGroupRelief
            ' Tab 0 resets all record state; tab 1 reloads the record for Code, which is zero
            ' after New or a return to the summary.
            Select Case .SelectedIndex
                Case 0
                    pclsGroupRelief.gf_IntializeForm(Me)
                    pclsGroupRelief.gf_ClearForm(Me)
                    DeleteDirty = 0
                    mblnDirty = clsData.Modified.Clean
                    Code = "0"
                    sFYear = ""
                    sFPeriod = ""
                Case 1
                    pclsGroupRelief.gf_RetrieveRecord(Me, Code)
                    mblnDirty = clsData.Modified.Clean
            End Select
        End With
        mblnInitialize = clsData.FormInitialize.InitializeEnd
    End Sub

    Private Sub txtAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Validated
        ' Validates the whole form on leaving the amount box; the result is not used.
        pclsGroupRelief.gf_Validate(Me)
    End Sub

    Private Sub tabpNewGroupRelief_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpNewGroupRelief.Leave
        ' Skipped while Close is pressed, since the Close case asks its own question.
        If Not Me.CloseToolStripButton.Pressed Then
            If clsData.gf_CloseForm(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                ToolBar_Click(SaveToolStripButton, e)
            End If
            ' Set to Clean whatever the answer, so declining the save drops the dirty state.
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
End Class
