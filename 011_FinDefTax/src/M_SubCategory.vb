Imports System.Data.SqlClient

''' <summary>
''' Sub Category (the Easy Guide's "2(a). Qualifying and Non-Qualifying Expenditures"): the company's sub
''' categories of the old generation (M_SubCategory), each under a main category with its type of financing,
''' depreciation rate, threshold and net book value restriction, on which the qualifying / non-qualifying,
''' disposal and capital allowance screens key. Listed through Finproc_M_SubCategoryReport and kept through
''' Finproc_M_SubCategoryInsert / Finproc_M_SubCategoryUpdate; a double-click on a row opens it.
''' </summary>
Public Class M_SubCategory
    ' The sub category on the screen; empty for a new one.
    Private msSubCategoryID As String = ""

    Private Sub M_SubCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Main categories are limited to the current company, the same company filter that the
            ' grid and the save use.
            List(cmbMainCat, "SELECT CategoryID, Description FROM M_MainCategory WHERE CompanyID = @CompanyID ORDER BY Description", New SqlParameter("@CompanyID", gCompanyID))
            List(cmbType, "SELECT ParameterID, Description FROM M_SystemParameter WHERE ParameterType = 'FINANCINGTYPE' ORDER BY ParameterID")
            ' Sorting by ParameterID in descending order puts QUALIFYING before NONQUALIFYING, so
            ' index 0, which ClearRecord picks, makes QUALIFYING the default restriction type.
            List(cmbNBVType, "SELECT ParameterID, Description FROM M_SystemParameter WHERE ParameterType = 'QNQPARAM' AND ParameterID IN ('QUALIFYING', 'NONQUALIFYING') ORDER BY ParameterID DESC")
            ' ClearRecord must run after the lists are bound, because it selects index 0 of
            ' cmbType and cmbNBVType only when they already hold items.
            ShowList()
            ClearRecord()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub M_SubCategory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Users whose group may not view the set-up screens have it closed as soon as it is shown.
        If Not clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False) Then clsData.gf_CloseForm(Me, clsData.Modified.Clean)
    End Sub

    ''' <summary>
    ''' Binds a query to a combo box by position: column 0 becomes the value and column 1 the
    ''' displayed text. Every query passed in must therefore select the key first and the
    ''' description second. Params may be empty, as it is for the two parameter lists.
    ''' </summary>
    Private Sub List(ByVal cmb As ComboBox, ByVal sSQL As String, ByVal ParamArray Params As SqlParameter())
        Dim dt As DataTable = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, Params).Tables(0)
        cmb.DataSource = dt
        cmb.DisplayMember = dt.Columns(1).ColumnName
        cmb.ValueMember = dt.Columns(0).ColumnName
    End Sub

    Private Sub ShowList()
        ' The column names used below must match what the report procedure returns, or the column
        ' lookups throw. SubCategoryID is hidden but kept, because the double-click handler reads
        ' it.
        dgvSubCategory.DataSource = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_M_SubCategoryReport", New SqlParameter("@CompanyID", gCompanyID)).Tables(0)
        dgvSubCategory.Columns("SubCategoryID").Visible = False
        dgvSubCategory.Columns("MainCategory").HeaderText = "Main Category"
        dgvSubCategory.Columns("SubCategory").HeaderText = "Sub Category"
        dgvSubCategory.Columns("TypeOfFinancingCode").HeaderText = "Type of Financing"
        dgvSubCategory.Columns("DepreciationRatePercentage").HeaderText = "Depreciation Rate (%)"
        ' The rate and both amounts show with thousands separators and two decimals, so 12345.5
        ' appears as 12,345.50.
        For Each sAmount As String In New String() {"DepreciationRatePercentage", "ThresholdAmount", "NetBookValueRestrictionAmt"}
            dgvSubCategory.Columns(sAmount).DefaultCellStyle.Format = "#,##0.00"
        Next
    End Sub

    Private Sub ClearRecord()
        ' An empty msSubCategoryID makes the next SaveRecord insert rather than update. cmbMainCat
        ' is not reset, so a new record keeps the last main category chosen.
        msSubCategoryID = ""
        mdiMain.ErrorProvider.Clear()
        txtDescription.Text = ""
        cmbType.SelectedIndex = If(cmbType.Items.Count > 0, 0, -1)
        cmbNBVType.SelectedIndex = If(cmbNBVType.Items.Count > 0, 0, -1)
        For Each txt As Control In New Control() {txtRate, txtThreshold, txtNBVAmount}
            txt.Text = clsExtended.FormatNumber(0, False)
        Next
        chkUseThreshold.Checked = False
        chkRestrictCarryForward.Checked = False
        chkNBVRestriction.Checked = False
    End Sub

    Private Sub dgvSubCategory_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvSubCategory.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' The record is read again from the table by company and id, not from the grid row, so
        ' that columns the list does not show, such as the flags, can fill the form.
        Dim dt As DataTable = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT * FROM M_SubCategory WHERE CompanyID = @CompanyID AND SubCategoryID = @SubCategoryID",
                                                                             New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@SubCategoryID", dgvSubCategory.Rows(e.RowIndex).Cells("SubCategoryID").Value)).Tables(0)
        ' If the row no longer exists, the form keeps whatever it was showing.
        If dt.Rows.Count = 0 Then Exit Sub
        ' Clearing first means no value from the previous record survives a null column here.
        ' Setting msSubCategoryID afterwards makes the next save an update of this row.
        ClearRecord()
        With dt.Rows(0)
            msSubCategoryID = CStr(.Item("SubCategoryID"))
            cmbMainCat.SelectedValue = .Item("CategoryID")
            txtDescription.Text = IsDBStrNull(.Item("Description"))
            cmbType.SelectedValue = IsDBStrNull(.Item("TypeOfFinancingCode"))
            txtRate.Text = clsExtended.FormatNumber(IsDBNumberNull(.Item("DepreciationRatePercentage")), False)
            chkUseThreshold.Checked = IsDBBitNull(.Item("UseThreshold"))
            txtThreshold.Text = clsExtended.FormatNumber(IsDBNumberNull(.Item("ThresholdAmount")), False)
            chkRestrictCarryForward.Checked = IsDBBitNull(.Item("RestrictCarryForward"))
            chkNBVRestriction.Checked = IsDBBitNull(.Item("NetBookValueRestriction"))
            ' The restriction type is set only when one is stored; otherwise the QUALIFYING
            ' default from ClearRecord stays.
            If IsDBStrNull(.Item("NetBookValueRestrictionType")) <> "" Then cmbNBVType.SelectedValue = .Item("NetBookValueRestrictionType")
            txtNBVAmount.Text = clsExtended.FormatNumber(IsDBNumberNull(.Item("NetBookValueRestrictionAmt")), False)
        End With
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, SaveToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "NewToolStripButton"
                ClearRecord()
            Case "SaveToolStripButton"
                ' With AndAlso, each step runs only if the one before it passed: permission, then
                ' validation, then save. The grid is reloaded only after a successful save.
                If clsData.gf_ValidateAllowSaveForm("MultiSetup", clsData.UserGroupId) AndAlso ValidRecord() AndAlso SaveRecord() Then ShowList()
            Case "CloseToolStripButton"
                clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End Select
    End Sub

    ' The main category, the description and the type of financing are required.
    Private Function ValidRecord() As Boolean
        ' Old marks are cleared first. All three checks then run, so every missing field is
        ' flagged at once. The result is True only when none of the three controls carries an
        ' error.
        mdiMain.ErrorProvider.Clear()
        If cmbMainCat.SelectedValue Is Nothing Then mdiMain.ErrorProvider.SetError(cmbMainCat, clsError.resourcesError.GetString("InvalidMainCatBlank"))
        If txtDescription.Text.Trim = "" Then mdiMain.ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDescription"))
        If cmbType.SelectedValue Is Nothing Then mdiMain.ErrorProvider.SetError(cmbType, clsError.resourcesError.GetString("InvalidFinTypeBlank"))
        Return mdiMain.ErrorProvider.GetError(cmbMainCat) = "" AndAlso mdiMain.ErrorProvider.GetError(txtDescription) = "" AndAlso mdiMain.ErrorProvider.GetError(cmbType) = ""
    End Function

    Private Function SaveRecord() As Boolean
        ' On insert, prmRet is an output parameter that receives the new id; on update, it carries
        ' the existing id in.
        Dim sAction As String = If(msSubCategoryID = "", "Insert", "Update")
        Dim prmRet As New SqlParameter("@SubCategoryIDRet", SqlDbType.NVarChar, 20)
        If sAction = "Insert" Then prmRet.Direction = ParameterDirection.Output Else prmRet.Value = msSubCategoryID
        Try
            ' The audit entry is written before the procedure runs, and a failed audit write stops
            ' the save. On insert, msSubCategoryID is still empty at this point.
            If clsExtended.gf_AuditTrialInsert(Name, "", "", "", "", "", msSubCategoryID, txtDescription.Text.Trim, "", "", "", "", "", sAction, False) = False Then Return False
            ' The procedure called is Finproc_M_SubCategoryInsert or Finproc_M_SubCategoryUpdate,
            ' chosen by sAction. The rate denominator and numerator are always sent as 0. The
            ' restriction type goes out as an empty string whenever the NBV restriction box is
            ' unchecked.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_M_SubCategory" & sAction,
                New SqlParameter("@SubCategoryID", If(sAction = "Insert", CObj(DBNull.Value), CInt(msSubCategoryID))), New SqlParameter("@CompanyID", CInt(gCompanyID)),
                New SqlParameter("@TypeOfFinancingCode", CStr(cmbType.SelectedValue)), New SqlParameter("@Description", txtDescription.Text.Trim),
                New SqlParameter("@CategoryID", CInt(cmbMainCat.SelectedValue)), New SqlParameter("@DepreciationRatePercentage", IsDBNumberNull(txtRate.Text)),
                New SqlParameter("@DepreciationRateDenominator", 0.0), New SqlParameter("@DepreciationRateNumerator", 0.0),
                New SqlParameter("@ThresholdAmount", IsDBNumberNull(txtThreshold.Text)), New SqlParameter("@UseThreshold", chkUseThreshold.Checked),
                New SqlParameter("@RestrictCarryForward", chkRestrictCarryForward.Checked), New SqlParameter("@NetBookValueRestriction", chkNBVRestriction.Checked),
                New SqlParameter("@NetBookValueRestrictionType", If(chkNBVRestriction.Checked, CStr(cmbNBVType.SelectedValue), "")),
                New SqlParameter("@NetBookValueRestrictionAmt", CDec(IsDBNumberNull(txtNBVAmount.Text))), prmRet)
            ' Keeping the returned id means a second Save on the same screen updates this row
            ' instead of inserting a duplicate.
            If sAction = "Insert" Then msSubCategoryID = CStr(prmRet.Value)
            Return True
        Catch ex As Exception
            ' The error is reported and False is returned, so ToolBar_Click skips ShowList.
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
End Class
