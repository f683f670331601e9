' Edits one accounts-receivable profile record: three lookup selections (business source,
' location, department), a claim checkbox and two percentage number boxes, with all loading,
' validation and saving delegated to the shared clsMARProfile instance. Load fills the controls
' and resets the modified flag, and Shown closes the form again if the user's group may not view
' it. Any edit marks the form dirty. Both the toolbar and the window close run the same chain:
' security check, then validation, then save. Only a successful save clears the flag.
Imports FinDefTax.clsData

Public Class M_AR_Profile
    Private pclsMARProfile As clsMARProfile = New clsMARProfile
    ''' <summary>
    ''' Set to Dirty by DataTextChanged and to Clean after a successful save, and passed to both
    ''' close prompts.
    ''' </summary>
    Private mblnDirty As Modified
    Private iDeleteDirty As Integer

    ''' <summary>
    ''' Answering Yes runs the save chain, and any failing step sets e.Cancel so the form stays open
    ''' with its edits. No closes without saving, and Cancel keeps the form open.
    ''' </summary>
    Private Sub M_AR_Profile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                With pclsMARProfile
                    If .gf_ValidateUserSecurities Then
                        If .gf_Validate(mdiMain.ErrorProvider, TabDetails, cboBizSource, cboLocation, cboDepartment, txtNonDeductExpPercentageOffset, txtPioneerStatusPercentage) Then
                            If .gf_SaveRecord(cboBizSource, cboLocation, cboDepartment, chkClaimIADispose, txtNonDeductExpPercentageOffset, txtPioneerStatusPercentage, Me.Name) Then
                                mblnDirty = Modified.Clean
                            Else
                                e.Cancel = True
                            End If
                        Else
                            e.Cancel = True
                        End If
                    Else
                        e.Cancel = True
                    End If
                End With
            Case MsgBoxResult.No
                'do nothing
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    Private Sub M_AR_Profile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsMARProfile
            .gf_SetMaxlengthVer2(Me, "M_AR_Profile", Nothing)
            .gf_IntializeForm(txtGroupName, cboBizSource, cboLocation, cboDepartment, chkClaimIADispose, txtNonDeductExpPercentageOffset, txtPioneerStatusPercentage)
        End With

        Me.txtGroupName.Enabled = False
        Me.txtGroupName.Focus()
        ' Reset after initialisation, so change events raised while the controls were being filled
        ' do not leave the form marked as modified.
        mblnDirty = "0"

    End Sub

    Private Sub M_AR_Profile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs once the form is displayed, and closes it immediately for a user group without view
        ' rights on "MultiProfile".
        If Not clsData.gf_ValidateAllowViewForm("MultiProfile", clsData.UserGroupId, False) Then
            Me.Close()
        End If

    End Sub

#Region "Lookup Column"

    ''' <summary>
    ''' After the lookup grid binds, its code and RowNo columns are hidden. The location and
    ''' department handlers below do the same for their grids.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With Me.cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With Me.cboLocation.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Location_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With Me.cboDepartment.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Department_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

#End Region

#Region "NewToolBar"

    ''' <summary>
    ''' Yes hands off to Save and Close, which closes only when saving succeeds. In the other
    ''' branch, Close raises FormClosing before the flag is set to Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        If gf_CloseForm(Me, mblnDirty) = MsgBoxResult.Yes Then
            Call Me.tlbBsForm_ToolBarbtnSaveNClose_Click()
        Else
            Me.Close()
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub

    ''' <summary>
    ''' Each step must pass before the next one runs. The flag is cleared before Close, so
    ''' FormClosing receives the Clean state.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARProfile
            If .gf_ValidateUserSecurities Then
                If .gf_Validate(mdiMain.ErrorProvider, TabDetails, cboBizSource, cboLocation, cboDepartment, txtNonDeductExpPercentageOffset, txtPioneerStatusPercentage) Then
                    If .gf_SaveRecord(cboBizSource, cboLocation, cboDepartment, chkClaimIADispose, txtNonDeductExpPercentageOffset, txtPioneerStatusPercentage, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Shared by every editable control. Clearing the ErrorProvider removes validation marks as
    ''' soon as the user edits again.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.TextChanged, cboLocation.TextChanged, cboBizSource.TextChanged, chkClaimIADispose.CheckedChanged, txtNonDeductExpPercentageOffset.TextChanged, txtPioneerStatusPercentage.TextChanged, txtGroupName.TextChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    Private Sub objNumberBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNonDeductExpPercentageOffset.Validated, txtPioneerStatusPercentage.Validated
        ' Both wired controls are FMerge_NumberBox, so the cast holds. If the reformatted text
        ' differs from what was typed, DataTextChanged fires and marks the form dirty.
        Dim objNumberBox As DrateTix.FMerge_NumberBox = sender
        objNumberBox.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(objNumberBox.Text))
    End Sub

End Class
