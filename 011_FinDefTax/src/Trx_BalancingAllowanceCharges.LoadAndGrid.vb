' Sets up the balancing allowance and charges form and opens a record, either the grid row the
' user double-clicks or one preselected through gSubCategory and gPeriod. Load sizes the controls,
' initializes the form and fills the asset category list, then runs the double-click handler
' directly when both globals are set. That handler copies the row's keys into shared fields,
' retrieves the record, switches to the entry tab and clears the globals so the preselection
' happens only once.
Option Explicit On
Imports Microsoft.Office.Interop.Excel
Partial Public Class Trx_BalancingAllowanceCharges
    Inherits System.Windows.Forms.Form

    Private Sub Trx_BalancingAllowanceCharges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnInitialize = clsData.FormInitialize.InitializeStart

        'to check for maximum length of control element

        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' The condition 1=2 is never true, so the query returns the columns of the three tables
        ' but no rows.
        pclsBalancingAllowanceCharges.gf_SetMaxlength(Me, " ", "SELECT * From Trx_BalanceAllowanceCharges_Main, Trx_BalanceAllowanceCharges_Details, M_FinanceLeaseCreditor Where 1=2")
        pclsBalancingAllowanceCharges.gf_IntializeForm(Me, False)
        pf_CmbCatOfAssetsDetail()
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        mblnDirty = "0"
        If gSubCategory <> "" And gPeriod <> "" Then

            ' Passing Nothing is harmless because the handler reads neither sender nor e.
            dgBalancingAllowanceCharges_CellDoubleClick(Nothing, Nothing)
        End If

    End Sub

    Private Sub Trx_BalancingAllowanceCharges_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True
        ' A user group without view rights has the form closed at once through the toolbar's close
        ' handling.
        If clsData.gf_ValidateAllowViewForm("SingleSetupTranx", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    Private Sub dgBalancingAllowanceCharges_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgBalancingAllowanceCharges.CellDoubleClick
        ' Stops on an empty grid, before any row or CurrentRow is read.
        If dgBalancingAllowanceCharges.RowCount <= 0 Then
            Exit Sub
        End If
        blnIsDOubleClick = True
        Dim i As Integer
        If gSubCategory <> "" Then
            ' Takes the first row whose SubCategoryID matches; if no row matches, the shared
            ' fields keep their earlier values.
            For i = 0 To dgBalancingAllowanceCharges.RowCount - 1
                If dgBalancingAllowanceCharges.Rows(i).Cells("SubCategoryID").Value = gSubCategory Then
                    sSubCat = dgBalancingAllowanceCharges.Rows(i).Cells("SubCategoryID").Value
                    TransID = dgBalancingAllowanceCharges.Rows(i).Cells("TrxID").Value
                    sFDescription = dgBalancingAllowanceCharges.Rows(i).Cells("Description").Value
                    Exit For

                End If
            Next
        Else
            sSubCat = dgBalancingAllowanceCharges.CurrentRow.Cells("SubCategoryID").Value
            TransID = dgBalancingAllowanceCharges.CurrentRow.Cells("TrxID").Value
            sFPeriod = dgBalancingAllowanceCharges.CurrentRow.Cells("FiscalMonth").Value
            sFDescription = dgBalancingAllowanceCharges.CurrentRow.Cells("Description").Value
        End If
        If gSubCategory <> "" Then
            cmbPeriod.SelectedValue = gPeriod
            ' This path looks the record up by gPeriod, so sFPeriod is not set here.
            pclsBalancingAllowanceCharges.gf_RetrieveRecordPeriod(Me, sSubCat, gPeriod, "", sFDescription)
        Else

            pclsBalancingAllowanceCharges.gf_RetrieveRecord(Me, sSubCat, TransID, sFPeriod, sFDescription)

        End If

        tabBalanceAllowanceCharges.SelectTab("tabpNewBABC")
        ' Clearing both globals makes later double-clicks use the current row.
        gSubCategory = ""
        gPeriod = ""
        DeleteDirty = 1
        ' Marks the freshly loaded record as unmodified.
        mblnDirty = clsData.Modified.Clean
        blnIsDOubleClick = False
    End Sub

End Class
