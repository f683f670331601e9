#Region "Class Information"
'*****************************************************************************
'*Class Name : M_UserUtility.vb
'*****************************************************************************
#End Region

#Region "Class Overview"
'   This class allow user enable or disable maintenance screen.
#End Region

#Region "Imports Declarations"
#End Region

Partial Public Class M_UserUtility : Inherits bsFormSingle

#Region "Class & Method Level Variable"
    ''' <summary>
    ''' Class Objects
    ''' </summary>
    ''' <remarks>Object variables to be used throughout this class</remarks>
    Private pclsUserUtility As New clsUserUtility
    ''' <summary>
    ''' Form modified variable, used to indicate whether a form has been modified
    ''' </summary>
    ''' <remarks>Using this variable to check user has modified data 
    '''         for check before saving data in case cancel pressed </remarks>
    Dim mblnDirty As clsData.Modified

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Initialises components
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Private Eventws"

#Region "Form Events"

#Region "M_UserUtility_FormClosing"
    ''' <summary>
    ''' Checking for dirty data the user wants to update, maintain, close the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Using this to prevent user in case leave screen without saving data
    ''' </remarks>
    Private Overloads Sub M_UserUtility_FormClosing( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        'Dirty state will be a type of message for user
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                e.Cancel = True
                Call tlbBsForm_ToolBarbtnProcess_Click()
            Case DialogResult.Cancel
                e.Cancel = True
        End Select

    End Sub
#End Region

#Region "M_UserUtility_Load"
    ''' <summary>
    ''' All the code you need to initialize form.
    ''' Set maxlength of all controls on form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Call common function gf_SetMaxlengthVer2 of clsUserUtility to set 
    ''' the maxlength of all textboxes on form.
    ''' </remarks>
    Private Sub M_UserUtility_Load( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Load

        'Max length for controls 
        pclsUserUtility.gf_SetMaxlengthVer2(Me, "", Nothing)


        'Set status for check
        mblnDirty = "0"

    End Sub
#End Region

#Region "M_UserUtility_Show"
    ''' <summary>
    ''' Initializes the form with the values contained in the database
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Get information, gf_IntializeForm function will initialize form.
    ''' </remarks>
    Private Sub M_UserUtility_Shown( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Shown

        Dim blnCheck As Boolean

        'Display data from database to dgUserUtility
        pclsUserUtility.gf_IntializeForm(dgUserUtility)

        ' Only user group 2 may tick or clear every entry at once.
        If clsData.UserGroupId <> 2 Then
            Me.chkCheckAll.Enabled = False
        End If

        ' This check runs after the grid is filled, so a user without view rights sees the form
        ' close right after it opens.
        blnCheck = clsData.gf_ValidateAllowViewForm("UserUltilities", clsData.UserGroupId, False)

        If Not blnCheck Then
            Me.Close()
        End If
    End Sub
#End Region

#End Region

#Region "Checkboxes on form changed"
    ''' <summary>
    ''' Description: When user click on this checkbox Select All, the datagrid 
    '''              will be selected all records in datagrid 
    '''              if click again, it will be deselect all
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        Dim intRowIndex As Integer
        If chkCheckAll.Checked Then
            ' The caption shows the action the next click will perform.
            chkCheckAll.Text = "Clear All"
            With dgUserUtility
                ' checking if grid has some data
                If .Rows.Count > 0 Then
                    'check all checkbox in datagrid
                    For intRowIndex = 0 To .Rows.Count - 1
                        ' Each row needs a column named Select; an unknown column name throws.
                        ' Setting the value in code works even though the grid is read-only.
                        .Rows(intRowIndex).Cells("Select").Value = True
                    Next
                End If
            End With
        Else
            chkCheckAll.Text = "Select All"
            With dgUserUtility
                ' checking if grid has some data
                If .Rows.Count > 0 Then
                    'uncheck all checkbox in datagrid
                    For intRowIndex = 0 To .Rows.Count - 1
                        .Rows(intRowIndex).Cells("Select").Value = False
                    Next
                End If
            End With
        End If
    End Sub

    Private Sub dgUserUtility_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgUserUtility.CurrentCellDirtyStateChanged
        If dgUserUtility.IsCurrentCellDirty Then
            mblnDirty = clsData.Modified.Dirty
        End If
    End Sub
#End Region

#Region "Toolbar Events"
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Saves the ticked entries after checking rights and validating the grid.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        Dim bln As Boolean
        ' Without process rights nothing is committed, validated or saved. The key must match the
        ' one used for the view check on load.
        bln = clsData.gf_ValidateAllowProcessForm("UserUltilities", clsData.UserGroupId)

        If bln Then
            ' Commits a pending cell edit first, so a checkbox the user just toggled is part of
            ' what gets validated and saved.
            dgUserUtility.EndEdit(DataGridViewDataErrorContexts.LeaveControl)
            If pclsUserUtility.gf_Validate(dgUserUtility) Then
                If pclsUserUtility.gf_SaveRecord(dgUserUtility, Me.Name) Then
                    ' Restart is reached only when both validation and save succeed, so the saved
                    ' choices take effect on the next start.
                    mblnDirty = clsData.Modified.Clean
                    Application.Restart()
                Else
                    gclsError.gf_ErrorHandler("UserFailed", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                End If
            End If
            'Set Status with mblnDirty  is 0 for clean 
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub

#End Region

#End Region

End Class
