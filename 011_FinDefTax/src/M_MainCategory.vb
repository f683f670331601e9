''' <summary>
''' Main categories of the old (sub-category) generation: tab 0 lists the company's categories, tab 1
''' enters or edits one description. clsMainCategory reads and writes the controls.
''' </summary>
Public Class M_MainCategory
#Region "Variable Declaration"
    'Create an instance for the business logic
    Private pclsMainCategory As New clsMainCategory

    ''' <summary>
    ''' The category opened from the summary; "" while a new one is entered.
    ''' </summary>
    Private sCategoryID As String = ""

    'Variable to keep track of changes in the form
    Dim mblnDirty As clsData.Modified
    Dim mblnInitialize As clsData.FormInitialize
#End Region

#Region "Control Event"
    Private Sub M_MainCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' WHERE 1=2 returns no rows; the call hides the help button and takes the caption from M_Menu.
        pclsMainCategory.gf_SetMaxlength(Me, " ", "SELECT * FROM M_MainCategory WHERE 1=2")
        pclsMainCategory.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_MainCategory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True

        If clsData.gf_ValidateAllowViewForm("SingleSetupTranx", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemDescription.TextChanged
        If mblnInitialize <> clsData.FormInitialize.InitializeStart Then mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub dgMainCategory_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMainCategory.CellDoubleClick
        If dgMainCategory.CurrentRow Is Nothing Then Return
        sCategoryID = dgMainCategory.CurrentRow.Cells("CategoryID").Value.ToString
        mblnInitialize = clsData.FormInitialize.InitializeStart
        tabMainCategory.SelectTab("tabpMainCategory")
        pclsMainCategory.gf_RetrieveRecord(Me, sCategoryID)
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, SaveToolStripButton.Click, NewToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "SaveToolStripButton"
                ' Saving is ignored on the Summary tab (index 0).
                If tabMainCategory.SelectedIndex = 0 Then Return
                If SaveToolStripButton.Enabled = False Then Return
                With pclsMainCategory
                    If .gf_ValidateUserSecurities(True) = True Then
                        If .gf_Validate(Me, sCategoryID) = True Then
                            .gf_SaveRecord(Me, sCategoryID)
                            mblnDirty = clsData.Modified.Clean
                            tabMainCategory.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                sCategoryID = ""
                pclsMainCategory.gf_ClearForm(Me)
                mdiMain.ErrorProvider.Clear()
                tabMainCategory.SelectTab("tabpMainCategory")
                mblnDirty = clsData.Modified.Clean

            Case "DeleteToolStripButton"
                If tabMainCategory.SelectedIndex = 0 Then Return
                With pclsMainCategory
                    If .gf_ValidateUserSecurities(False) Then
                        ' A category not yet saved has nothing to delete.
                        If sCategoryID = "" Then
                            clsData.gf_CheckInfo(clsData.Modified.Dirty)
                        ElseIf clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                            .gf_DeleteRecord(sCategoryID, Name)
                            mblnDirty = clsData.Modified.Clean
                            tabMainCategory.SelectTab("tabpSummary")
                        End If
                    End If
                End With

            Case "CloseToolStripButton"
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ToolBar_Click(SaveToolStripButton, e)
                    If mblnDirty = clsData.Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Back on the summary the list is read again and the entry cleared for the next category.
    ''' </summary>
    Private Sub tabMainCategory_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMainCategory.Selected
        If tabMainCategory.SelectedIndex <> 0 Then Return
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsMainCategory.gf_IntializeForm(Me)
        pclsMainCategory.gf_ClearForm(Me)
        sCategoryID = ""
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = clsData.Modified.Clean
    End Sub
#End Region

End Class
