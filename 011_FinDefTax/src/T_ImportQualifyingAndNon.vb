Imports System.Data.SqlClient

''' <summary>
''' Import Qualifying and Non Qualifying Expenditures (the Easy Guide's "2(a)"): reads the sheet QualifyingAndNon of
''' the workbook made from T_GenerateTemplate's template (clsExtended.ExcelConnection) into the chosen period, one
''' row per sub category named by its main and sub category, as the qualifying / non-qualifying screen keeps it:
''' the historical adjustment, additions and disposal at cost (CSR) and of depreciation (AP), each qualifying and
''' non-qualifying, through Finproc_M_QualifyingAndNon_MainInsert / Update. The balances brought forward and the
''' transfers are the screen's own figures (the periods before and the transfer screen): they are not read.
''' Nothing is kept unless every row names a sub category of the company and holds numbers only.
''' </summary>
Public Class T_ImportQualifyingAndNon

    ''' <summary>
    ''' The periods are sorted with CAST to int, so 2 comes before 10; a plain text sort of
    ''' FiscalMonth would put 10 first.
    ''' </summary>
    Private Sub T_ImportQualifyingAndNon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As DataTable = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT FiscalMonth FROM M_Period WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear ORDER BY CAST(FiscalMonth AS int)",
                                                                             New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear)).Tables(0)
        cmbPeriod.DataSource = dt
        cmbPeriod.DisplayMember = "FiscalMonth"
        cmbPeriod.ValueMember = "FiscalMonth"
        ' Year-type companies have one period: the year's last.
        If gTransactionYearType = "YEAR" Then
            ' For year-type companies the period is fixed and locked, so the import always goes
            ' into the year's last period.
            cmbPeriod.SelectedValue = clsExtended.retrieveMaxPeriod("")
            cmbPeriod.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Without the SingleSetupTranx view right, the form closes as soon as it appears.
    ''' </summary>
    Private Sub T_ImportQualifyingAndNon_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If gf_ValidateAllowViewForm("SingleSetupTranx", UserGroupId, False) = False Then gf_CloseForm(Me, Modified.Clean)
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then txtLocation.Text = OpenFileDialog.FileName
    End Sub

    ''' <summary>
    ''' Dispatches on the button's name. Import needs the save right and no year end in progress. It
    ''' then checks that the file exists and that a period is chosen before anything is read. The
    ''' success message appears only when ImportData returns True, and ImportData shows its own
    ''' message for a bad row or an exception.
    ''' </summary>
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "ImportToolStripButton"
                If gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId) AndAlso gf_CheckYearEndNotInProgress() Then
                    If txtLocation.Text.Trim = "" OrElse Not IO.File.Exists(txtLocation.Text.Trim) Then
                        gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    ElseIf cmbPeriod.SelectedValue Is Nothing Then
                        gclsError.gf_ErrorHandler("SelPeriod", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    ElseIf ImportData(txtLocation.Text.Trim, CStr(cmbPeriod.SelectedValue)) Then
                        gclsError.gf_ErrorHandler("ImportQualiAndNonSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    End If
                End If
            Case "CloseToolStripButton"
                gf_CloseForm(Me, Modified.Clean)
        End Select
    End Sub

    ''' <summary>
    ''' Works in two passes. The first pass checks every row and collects it as an array: index 0 is
    ''' SubCategoryID, 1 is TypeOfFinancingCode, and 2 to 13 are the twelve amounts. The audit trail
    ''' and the writes come only after every row has passed, so one bad row stops the import before
    ''' anything is stored.
    ''' </summary>
    Private Function ImportData(ByVal sFile As String, ByVal sPeriod As String) As Boolean
        Dim dsImport As New DataSet
        Dim lstRows As New List(Of Object())
        If Not clsExtended.ExcelConnection(sFile, dsImport, "QualifyingAndNon$") Then Return False
        Try
            ' Every row first: its sub category and its twelve amounts.
            For Each drRow As DataRow In dsImport.Tables("ImportTable").Rows
                ' The sheet names each sub category by its description and its main category's
                ' description, both trimmed. When more than one row matches, the first is taken.
                ' An empty name cell makes CStr throw, which ends in the Catch below.
                Dim dtSub As DataTable = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT S.SubCategoryID, S.TypeOfFinancingCode FROM M_SubCategory S INNER JOIN M_MainCategory C ON C.CategoryID = S.CategoryID " &
                    "WHERE S.CompanyID = @CompanyID AND C.Description = @MainCategory AND S.Description = @SubCategory",
                    New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@MainCategory", CStr(drRow("Main Category")).Trim), New SqlParameter("@SubCategory", CStr(drRow("Sub Category")).Trim)).Tables(0)
                If dtSub.Rows.Count = 0 Then
                    gclsError.gf_ErrorHandler("InvalidImportValue", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    Return False
                End If
                Dim oRow As New List(Of Object) From {dtSub.Rows(0)("SubCategoryID"), dtSub.Rows(0)("TypeOfFinancingCode")}
                ' The nesting order sets the array layout: cost before depreciation, qualifying
                ' before non-qualifying, and historical adjustment, additions, disposal within
                ' each. Example: At Cost Non-Qualifying Additions lands at index 6. The write loop
                ' below reads the array in the same order.
                For Each sCode As String In New String() {"At Cost", "Depreciation"}
                    For Each sType As String In New String() {"Qualifying", "Non-Qualifying"}
                        For Each sMovement As String In New String() {"Historical Adjustment", "Additions", "Disposal"}
                            ' The column name is built from the three parts, for example "At Cost
                            ' Additions (Qualifying)". A sheet without that exact heading throws,
                            ' and the Catch reports the failure.
                            Dim oValue As Object = drRow(sCode & " " & sMovement & " (" & sType & ")")
                            ' A blank cell is accepted; any other value that is not numeric
                            ' rejects the whole file.
                            If Not IsDBNull(oValue) AndAlso Not IsNumeric(oValue) Then
                                gclsError.gf_ErrorHandler("InvalidImportValue", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                                Return False
                            End If
                            oRow.Add(IsDBNumberNull(oValue))
                        Next
                    Next
                Next
                lstRows.Add(oRow.ToArray)
            Next

            ' The audit entry is written once, before any row is stored; if it fails, nothing is
            ' written.
            If clsExtended.gf_AuditTrialInsert(Name, sFile, "", "", "", "", "", "", "", "", gCurrentYear, sPeriod, "", "Process", False) = False Then Return False
            For Each oRow As Object() In lstRows
                ' Whether the sub category already has a row for this company, year and period is
                ' counted once, before its four calls. All four calls therefore use the same
                ' procedure: Insert when the count was 0, otherwise Update.
                Dim dtKept As DataTable = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT COUNT(*) FROM M_QualifyingAndNon_Main WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth AND SubCategoryID = @SubCategoryID",
                    New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@FiscalMonth", sPeriod), New SqlParameter("@SubCategoryID", oRow(0))).Tables(0)
                ' iValue walks the amounts in threes. CSR QUALIFYING takes indexes 2 to 4, CSR
                ' NONQUALIFYING 5 to 7, AP QUALIFYING 8 to 10 and AP NONQUALIFYING 11 to 13. So
                ' CSR matches the At Cost columns and AP matches the Depreciation columns.
                Dim iValue As Integer = 2
                For Each sCodeType As String In New String() {"CSR", "AP"}
                    For Each sDataType As String In New String() {"QUALIFYING", "NONQUALIFYING"}
                        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, If(CInt(dtKept.Rows(0)(0)) = 0, "Finproc_M_QualifyingAndNon_MainInsert", "Finproc_M_QualifyingAndNon_MainUpdate"),
                            New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear), New SqlParameter("@FiscalMonth", sPeriod),
                            New SqlParameter("@SubCategoryID", CStr(oRow(0))), New SqlParameter("@DataType", sDataType), New SqlParameter("@CodeType", sCodeType),
                            New SqlParameter("@HistoricalAdjustment", oRow(iValue)), New SqlParameter("@Addition", oRow(iValue + 1)),
                            New SqlParameter("@Disposal", oRow(iValue + 2)), New SqlParameter("@FinanceType", IsDBStrNull(oRow(1))))
                        iValue += 3
                    Next
                Next
            Next
            Return True
        Catch ex As Exception
            ' Any exception in either pass, including a missing column or a failed procedure call,
            ' ends here and returns False.
            gclsError.gf_ErrorHandler("ImportQualiAndNonFailed", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            Return False
        End Try
    End Function
End Class
