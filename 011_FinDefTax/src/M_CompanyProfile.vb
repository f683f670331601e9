Imports FinDefTax.clsData

''' <summary>
''' The current company's profile (M_CompanyProfile): name, registration and audit file numbers,
''' the people in charge, address and phone numbers. Opened when a company is selected.
''' </summary>
Public Class M_CompanyProfile
    Private pclsCompanyProfile As clsCompanyProfile = New clsCompanyProfile
    ''' <summary>
    ''' Set Clean after loading and after a successful save, and set Dirty by DataTextChanged;
    ''' FormClosing passes it to gf_CloseForm2 to decide how to ask about unsaved changes.
    ''' </summary>
    Private mblnDirty As Modified

    Private Sub M_CompanyProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsCompanyProfile.gf_IntializeForm(Me)
        ' Values put in while loading are no edits.
        mblnDirty = Modified.Clean
    End Sub

    Private Sub M_CompanyProfile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves first and keeps the form open if the save fails, Cancel keeps it open, and any
        ' other answer lets it close unsaved.
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                If Not SaveProfile() Then e.Cancel = True
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the security check, validation and save all pass; clearing the flag
    ''' then lets the Close that follows pass FormClosing unasked.
    ''' </summary>
    Private Function SaveProfile() As Boolean
        With pclsCompanyProfile
            If .gf_ValidateUserSecurities Then
                If .gf_Validate(mdiMain.ErrorProvider, Me) Then
                    If .gf_SaveRecord(Me) Then
                        mblnDirty = Modified.Clean
                        Return True
                    End If
                End If
            End If
        End With
        Return False
    End Function

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        If SaveProfile() Then Me.Close()
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyName.TextChanged, txtCompanyNo.TextChanged, txtAuditFile.TextChanged, txtFinancialController.TextChanged, txtAccountantInCharge.TextChanged, txtAccountsExecutive.TextChanged, txtAddress1.TextChanged, txtAddress2.TextChanged, txtAddress3.TextChanged, txtTelephoneNo.TextChanged, txtFaxNo.TextChanged
        mblnDirty = Modified.Dirty
        ' Once the user edits again, error marks from a failed validation are cleared.
        mdiMain.ErrorProvider.Clear()
    End Sub

End Class
