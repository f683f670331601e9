''' <summary>
''' Renames a description (an item, a header) of an old-generation screen: shows the present one and
''' saves the new one through clsDescriptionUpdate on the table of the screen that opened it. Written
''' from its callers (Trx_BalancingAllowanceCharges, Trx_CapitalAllowanceDetail) and its controller.
''' </summary>
Public Class Trx_DescriptionUpdate

    Private pclsDescriptionUpdate As New clsDescriptionUpdate
    Private psUpdateForm As String
    Private psUpdateField As String
    Private psSubCategory As String
    Private psDesc As String

    ' The description as it stands when the dialog closes: the new one once saved.
    Public NewDesc As String

    Public Sub New(ByVal sLabel As String, ByVal sOrgDesc As String, ByVal sUpdateForm As String, ByVal sUpdateField As String, ByVal sSubCategory As String, ByVal sDesc As String)
        InitializeComponent()
        psUpdateForm = sUpdateForm
        psUpdateField = sUpdateField
        psSubCategory = sSubCategory
        psDesc = sDesc
        NewDesc = sOrgDesc
        pclsDescriptionUpdate.gf_IntializeForm(Me, sLabel, sOrgDesc)
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "SaveToolStripButton"
                If txtNewDesc.Text.Trim = "" Then
                    gclsError.gf_ErrorHandler("InvalidName", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, True)
                    Exit Sub
                End If
                pclsDescriptionUpdate.gf_SaveRecord(Me, psUpdateForm, psUpdateField, psSubCategory, psDesc)
                NewDesc = pclsDescriptionUpdate.NewDesc
                Me.Close()
            Case "CloseToolStripButton"
                Me.Close()
        End Select
    End Sub
End Class
