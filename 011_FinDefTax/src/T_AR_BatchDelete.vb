''' <summary>
''' Batch delete of the company's asset items or capital allowance items: the list with a Select box
''' on each row, Select All, and Process, which deletes each ticked item that is not in use and shows
''' on its row what became of it. Launch screen on bsFormSingle, as its neighbours the Rpt_AR_*
''' screens; each batch delete is this form with its own controller (clsTARBatchDelete*).
''' </summary>
Public Class T_AR_BatchDelete
    Inherits bsFormSingle

    Private pclsTARBatchDelete As Object

    Protected Sub New(ByVal clsController As clsData, ByVal sFormName As String, ByVal sTitle As String)
        MyBase.New()
        InitializeComponent()
        pclsTARBatchDelete = clsController
        Me.Name = sFormName
        Me.Text = sTitle
    End Sub

    Private Sub T_AR_BatchDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsTARBatchDelete.gf_IntializeForm(dgvDetails)
    End Sub

    Private Sub T_AR_BatchDelete_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' If the user's group may not view the setup screens, it closes as soon as it appears.
        If Not clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>Ticks or clears the Select box of every row.</summary>
    Private Sub chkShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAll.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If dgvDetails.Columns.Contains("Select") = False Then Exit Sub
        For Each dgvRow As DataGridViewRow In dgvDetails.Rows
            dgvRow.Cells("Select").Value = chkShowAll.Checked
        Next
        dgvDetails.EndEdit()
    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the ticked rows one by one; an item still in use stays, marked on its row, and the
    ''' rest go on.
    ''' </summary>
    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Dim iRow As Integer
        dgvDetails.EndEdit()
        With pclsTARBatchDelete
            If .gf_ValidateBatchProcessUserSecurities() = False Then Exit Sub
            If .gf_Validate(mdiMain.ErrorProvider, dgvDetails, chkShowAll) = False Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            For iRow = 0 To dgvDetails.Rows.Count - 1
                If dgvDetails.Rows(iRow).Cells("Select").Value = True Then
                    .gf_DeleteRecord(dgvDetails, iRow)
                End If
            Next
            Me.Cursor = Cursors.Default
        End With
    End Sub
End Class
