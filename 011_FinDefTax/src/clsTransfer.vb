' Keeps transfers of qualifying and non-qualifying amounts between sub-categories for the current
' company and fiscal year, working on a form passed in as a late-bound Object. gf_IntializeForm
' binds the lookup combos and the transfer grid. gf_RetrieveRecord loads a transfer by its id,
' while gf_CheckTransID and gf_NewRetrieveRecord locate one by period, sub-categories and remarks.
' gf_Validate checks amounts, and gf_SaveRecord and gf_DeleteRecord write an audit-trail row
' before calling stored procedures. gf_SaveRecord stores each transfer as four detail rows, one
' per CodeType (CSR or AP) and DataType (QUALIFYING or NONQUALIFYING), and both loaders route rows
' back to the matching controls by those two columns. The private balance routines fill eight
' instance fields, with the brought-forward pass always running before the carried-forward sums.
Option Explicit On
Public Class clsTransfer
    Inherits clsData
    ''' <summary>
    ''' Balance totals shared by the private balance routines. RetrieveQualiAndNonBF sets the four
    ''' BF fields, retrieveQualiAndNon reads them to compute the four CF fields, and
    ''' InitializeQliaAndNon zeroes all eight. They live on the instance, so between computations
    ''' they keep the figures for the last sub-category and period computed.
    ''' </summary>
    Dim QualiACBalBF, NonQualiACBalBF As Double
    Dim QualiDepBalBF, NonQualiDepBalBF As Double
    Dim QualiDepBalCF, NonQualiDepBalCF As Double
    Dim QualiACBalCF, NonQualiACBalCF As Double

    ''' <summary>
    ''' These parameterless overrides required by clsData do no work here: the Boolean ones return
    ''' False and gf_RetrieveRecord returns Nothing. The overloads below, which take the form and
    ''' keys, carry the behaviour.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function
    ''' <summary>
    ''' Control names such as cmbYear and dgTransfer are resolved at run time on the Object. If the
    ''' form lacks one, an exception goes to the handler, and every control after that point stays
    ''' unbound.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Try

            Dim objDS As DataSet

            ' Year list comes from M_Year for the company; setting SelectedValue to gCurrentYear
            ' preselects the working year when it is in the list.
            objDS = clsConnection.gf_ExecuteDataset("SELECT FiscalYear FROM M_Year WHERE CompanyID ='" & SqlLiteral(gCompanyID) & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = objDS.Tables(0)
            inForm.cmbYear.DisplayMember = objDS.Tables(0).Columns(0).ToString()
            inForm.cmbYear.ValueMember = objDS.Tables(0).Columns(0).ToString()
            inForm.cmbYear.SelectedValue = gCurrentYear
            objDS.Dispose()

            'Fill Combo Period
            objDS = clsConnection.gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & SqlLiteral(gCompanyID) & "' AND FiscalYear ='" & SqlLiteral(gCurrentYear) & "'" & "Order by CAST(FiscalMonth AS int)")
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = objDS.Tables(0)
            inForm.cmbPeriod.DisplayMember = objDS.Tables(0).Columns(0).ToString()
            inForm.cmbPeriod.ValueMember = objDS.Tables(0).Columns(0).ToString()
            'Check Transaction year type for Period according to Budget Period Structure
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod(gCurrentYear)
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If
            objDS.Dispose()
            'Fill Combo From Sub Category
            objDS = clsConnection.gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & SqlLiteral(gCompanyID) & "' ORDER BY Description")
            inForm.cmbFrSubCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFrSubCat.DataSource = objDS.Tables(0)
            inForm.cmbFrSubCat.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbFrSubCat.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            'Fill Combo To Sub Category
            objDS = clsConnection.gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & SqlLiteral(gCompanyID) & "' ORDER BY Description")
            inForm.cmbToSubCat.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToSubCat.DataSource = objDS.Tables(0)
            inForm.cmbToSubCat.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbToSubCat.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo From At Cost Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbFromAtCost1.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromAtCost1.DataSource = objDS.Tables(0)
            inForm.cmbFromAtCost1.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbFromAtCost1.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo To At Cost Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbToAtCost1.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToAtCost1.DataSource = objDS.Tables(0)
            inForm.cmbToAtCost1.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbToAtCost1.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo From At Cost Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbFromAtCost2.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromAtCost2.DataSource = objDS.Tables(0)
            inForm.cmbFromAtCost2.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbFromAtCost2.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo To At Cost Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbToAtCost2.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToAtCost2.DataSource = objDS.Tables(0)
            inForm.cmbToAtCost2.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbToAtCost2.ValueMember = objDS.Tables(0).Columns(0).ToString()
            ' Only this combo gets an explicit default index, the second row returned. The query
            ' has no ORDER BY, so which parameter that is follows the order of the returned rows.
            inForm.cmbToAtCost2.SelectedIndex = 1
            objDS.Dispose()

            ''Fill Combo From Depreciation Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbFromDepreciation1.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromDepreciation1.DataSource = objDS.Tables(0)
            inForm.cmbFromDepreciation1.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbFromDepreciation1.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo From Depreciation Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbFromDepreciation2.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFromDepreciation2.DataSource = objDS.Tables(0)
            inForm.cmbFromDepreciation2.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbFromDepreciation2.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo To Depreciation Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbToDepreciation1.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToDepreciation1.DataSource = objDS.Tables(0)
            inForm.cmbToDepreciation1.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbToDepreciation1.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            ''Fill Combo To Depreciation Type
            objDS = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where  ParameterID IN ('QUALIFYING', 'NONQUALIFYING')")
            inForm.cmbToDepreciation2.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbToDepreciation2.DataSource = objDS.Tables(0)
            inForm.cmbToDepreciation2.DisplayMember = objDS.Tables(0).Columns(1).ToString()
            inForm.cmbToDepreciation2.ValueMember = objDS.Tables(0).Columns(0).ToString()
            objDS.Dispose()

            Dim strSQL As String
            ' A transfer is stored as several detail rows. The GROUP BY on the listed columns
            ' folds them into one grid line per transfer, and period 99 rows are excluded from the
            ' list.
            strSQL = "SELECT TransferID, FiscalYear, FiscalMonth, B.Description AS FromSubCat, " & _
            "C.Description AS ToSubCat, A.Description " & _
                    "FROM M_QualifyingAndNon_Details A WITH (NOLOCK) " & _
                    "INNER JOIN M_SubCategory B WITH (NOLOCK) ON " & _
                    "     FromSubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID " & _
                    "     INNER JOIN M_SubCategory C WITH (NOLOCK) ON " & _
                    "     ToSubCategoryID = C.SubCategoryID And A.CompanyID = C.CompanyID " & _
                    "WHERE A.CompanyID = '" & SqlLiteral(gCompanyID) & "' AND FiscalMonth <> '99' " & _
                    "AND FiscalYear='" & SqlLiteral(gCurrentYear) & "' " & _
                    "GROUP BY TransferID, FiscalYear," & _
                    "FiscalMonth, B.Description, C.Description, A.Description " & _
                    "ORDER BY CAST(FiscalMonth as int), B.Description, C.Description"
            objDS = clsConnection.gf_ExecuteDataset(strSQL)
            With inForm.dgTransfer
                .DataSource = objDS.Tables(0)
                .Refresh()
                ' TransferID stays in the bound table for the selected row but is not shown to the
                ' user.
                .Columns.Item("TransferID").Visible = False
                .Columns.Item("FiscalYear").HeaderText = "Year"
                .Columns.Item("FiscalMonth").HeaderText = "Period"
                .Columns.Item("FromSubCat").HeaderText = "From Sub Category"
                .Columns.Item("ToSubCat").HeaderText = "To Sub Category"
                .Columns.Item("Description").HeaderText = "Remarks"
                .Columns.Item("FiscalYear").Width = 70
                .Columns.Item("FiscalMonth").Width = 70
            End With

            'Enable Remarks
            inForm.txtRemarks.Enabled = True

            ' Clears error marks left by a previous gf_Validate run, so a freshly initialised form
            ' shows none.
            mdiMain.ErrorProvider.Clear()

        Catch ex As Exception
            ' On any failure the error is reported through gclsError and the function falls
            ' through, returning its default False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Deletes one transfer. The audit lookup runs first, the audit insert next, and the stored
    ''' procedure last, so the audit row records the sub-category descriptions while the detail rows
    ''' still exist.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sTransferID As String, ByRef sFiscalMonth As String, ByRef sFormName As String) As Boolean
        Try

            Dim param1 As System.Data.SqlClient.SqlParameter
            Dim param2 As System.Data.SqlClient.SqlParameter
            Dim param3 As System.Data.SqlClient.SqlParameter
            Dim sSQL As String

            ' Audit Trial Declaration
            Dim sAction As String = ""
            Dim sFinancialCode As String = ""
            Dim sFromSubCategory As String = ""
            Dim sToSubCategory As String = ""

            param1 = New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            param2 = New System.Data.SqlClient.SqlParameter("@TransferID", SqlDbType.NVarChar, 20)
            param3 = New System.Data.SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)

            'Audit trail Retrive Record
            Call gf_RetrieveRecord(sTransferID, sFiscalMonth, sFromSubCategory, sToSubCategory)

            sSQL = "Finproc_M_QualifyingAndNon_DetailsDelete"
            param1.Value = gCompanyID
            param2.Value = sTransferID
            param3.Value = gCurrentYear

            ' Audit Trial 
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sFromSubCategory, "", sToSubCategory, gCurrentYear, sFiscalMonth, sFinancialCode, "Delete", False) = False Then
                Return False
            End If

            ' Only company, transfer id and current year are passed; sFiscalMonth serves only the
            ' audit lookup and audit row.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, param1, param2, param3)
            Return True

        Catch ex As Exception
            ' Exceptions, including those from the stored procedure call, are reported, and the
            ' method returns its default False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Inserts a new transfer when sTransferID is empty and updates the existing one otherwise. In
    ''' both cases the same procedure is called four times, once per CodeType/DataType pair.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sTransferID As String) As Boolean
        Try
            Dim param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13 As System.Data.SqlClient.SqlParameter
            Dim sSQL As String

            'Audit trail Variable
            Dim sSelectAction As String = ""
            Dim sFinancialCode As String = ""
            Dim sFromSubCat As String = ""
            Dim sToSubCat As String = ""

            param1 = New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            param2 = New System.Data.SqlClient.SqlParameter("@TransferID", SqlDbType.NVarChar, 20)
            param3 = New System.Data.SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            param4 = New System.Data.SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            param5 = New System.Data.SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            param6 = New System.Data.SqlClient.SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            param7 = New System.Data.SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            param8 = New System.Data.SqlClient.SqlParameter("@Amount", SqlDbType.Float)
            param9 = New System.Data.SqlClient.SqlParameter("@FromSubCategoryID", SqlDbType.NVarChar, 20)
            param10 = New System.Data.SqlClient.SqlParameter("@ToSubCategoryID", SqlDbType.NVarChar, 20)
            param11 = New System.Data.SqlClient.SqlParameter("@FromType", SqlDbType.NVarChar, 20)
            param12 = New System.Data.SqlClient.SqlParameter("@ToType", SqlDbType.NVarChar, 20)
            param13 = New System.Data.SqlClient.SqlParameter("@TransferIDRet", SqlDbType.NVarChar, 20)

            ' Insert path: @TransferID starts empty, and @TransferIDRet is made an output so the
            ' procedure can return the id it creates.
            If sTransferID = "" Then
                sSQL = "Finproc_M_QualifyingAndNon_DetailsInsert"
                param13.Direction = ParameterDirection.Output
                param2.Value = ""
                sSelectAction = "Insert"
            Else
                'Audit Trail 
                Call gf_RetrieveRecord(sTransferID, inForm.cmbPeriod.SelectedValue, sFromSubCat, sToSubCat)

                ' Update path: the existing id goes in @TransferID. @TransferIDRet is never made
                ' an output, so its Value stays Nothing for every pass of the loop.
                sSQL = "Finproc_M_QualifyingAndNon_DetailsUpdate"
                param2.Value = sTransferID
                sSelectAction = "Update"
            End If
            ' Company, remarks, year, period and both sub-category ids are set once and shared
            ' unchanged by all four calls; only the type, code, amount and from/to type vary per
            ' pass.
            param1.Value = gCompanyID
            param5.Value = inForm.txtRemarks.Text
            param3.Value = gCurrentYear
            param4.Value = inForm.cmbPeriod.SelectedValue
            param9.Value = inForm.cmbFrSubCat.SelectedValue
            param10.Value = inForm.cmbToSubCat.SelectedValue

            'Audit Trail 
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", inForm.cmbFrSubCat.Text, "", inForm.cmbToSubCat.Text, param3.Value, param4.Value, sFinancialCode, sSelectAction, False) = False Then
                Return False
            End If

            ' Pass 1 is CSR/QUALIFYING, pass 2 CSR/NONQUALIFYING, pass 3 AP/QUALIFYING and pass 4
            ' AP/NONQUALIFYING, each taking its own pair of type combos and amount box.
            For i As Integer = 1 To 4
                ' On the first insert pass, Value is still Nothing, and VB compares Nothing as
                ' equal to "", so @TransferID stays empty. After that call returns, say, "T0005",
                ' passes 2 to 4 still run the insert procedure, but with @TransferID "T0005", so
                ' all four rows share one id.
                If param13.Value <> "" Then
                    param2.Value = param13.Value
                End If
                Select Case i
                    Case 1
                        param7.Value = "QUALIFYING"
                        param6.Value = "CSR"
                        param11.Value = inForm.cmbFromAtCost1.SelectedValue
                        param12.Value = inForm.cmbToAtCost1.SelectedValue
                        ' Each amount box's text goes through clsExtended.IsDBNumberNull before it
                        ' becomes the Float @Amount, as in the four amount checks of gf_Validate.
                        param8.Value = clsExtended.IsDBNumberNull(inForm.txtAmountAtCost1.Text)
                    Case 2
                        param7.Value = "NONQUALIFYING"
                        param6.Value = "CSR"
                        param11.Value = inForm.cmbFromAtCost2.SelectedValue
                        param12.Value = inForm.cmbToAtCost2.SelectedValue
                        param8.Value = clsExtended.IsDBNumberNull(inForm.txtAmountAtCost2.Text)
                    Case 3
                        param7.Value = "QUALIFYING"
                        param6.Value = "AP"
                        param11.Value = inForm.cmbFromDepreciation1.SelectedValue
                        param12.Value = inForm.cmbToDepreciation1.SelectedValue
                        param8.Value = clsExtended.IsDBNumberNull(inForm.txtAmountDepreciation1.Text)
                    Case 4
                        param7.Value = "NONQUALIFYING"
                        param6.Value = "AP"
                        param11.Value = inForm.cmbFromDepreciation2.SelectedValue
                        param12.Value = inForm.cmbToDepreciation2.SelectedValue
                        param8.Value = clsExtended.IsDBNumberNull(inForm.txtAmountDepreciation2.Text)
                End Select
                ' The output parameter is appended only when inserting; on update the IIf passes
                ' Nothing in its place.
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, param1, param5, param3, param4, param7, param6, param9, param10, param8, param11, param12, param2, IIf(sTransferID = "", param13, Nothing))
            Next
            ' True is returned only after all four calls complete; an exception on any pass goes
            ' to the handler and the method returns False.
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Loads a transfer into the form by TransferID for the current company and year. The header
    ''' fields come from the first row, and the loop then spreads the per-type rows over the four
    ''' type slots.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sTransferID As String) As Boolean
        Dim sSQL As String
        Dim objDS As DataSet
        Try
            sSQL = "SELECT * FROM M_QualifyingAndNon_Details WHERE TransferID= '" & SqlLiteral(sTransferID) & "' AND CompanyID = '" & SqlLiteral(gCompanyID) & "' AND FiscalYear = '" & SqlLiteral(gCurrentYear) & "'"
            objDS = clsConnection.gf_ExecuteDataset(sSQL)

            With objDS.Tables(0)
                ' With no matching rows, the form is left exactly as it was.
                If .Rows.Count > 0 Then
                    inForm.cmbYear.SelectedValue = .Rows(0)("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = .Rows(0)("FiscalMonth")
                    ' Description, FromType, ToType and Amount must be non-null, because CStr of a
                    ' DBNull throws. Control then goes to the handler with the form only partly
                    ' filled.
                    inForm.txtRemarks.Text = CStr(.Rows(0)("Description"))
                    inForm.cmbFrSubCat.SelectedValue = .Rows(0)("FromSubCategoryID")
                    inForm.cmbToSubCat.SelectedValue = .Rows(0)("ToSubCategoryID")
                    ' Routing: CodeType "CSR" fills the AtCost controls and any other code fills
                    ' the Depreciation ones. DataType "QUALIFYING" picks slot 1 and any other
                    ' value slot 2; if two rows map to one slot, the later row overwrites it.
                    For iRow As Integer = 0 To .Rows.Count - 1
                        If .Rows(iRow)("CodeType") = "CSR" Then
                            If .Rows(iRow)("DataType") = "QUALIFYING" Then
                                inForm.cmbFromAtCost1.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToAtCost1.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountAtCost1.Text = CStr(.Rows(iRow)("Amount"))
                            Else
                                inForm.cmbFromAtCost2.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToAtCost2.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountAtCost2.Text = CStr(.Rows(iRow)("Amount"))
                            End If
                        Else
                            If .Rows(iRow)("DataType") = "QUALIFYING" Then
                                inForm.cmbFromDepreciation1.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToDepreciation1.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountDepreciation1.Text = CStr(.Rows(iRow)("Amount"))
                            Else
                                inForm.cmbFromDepreciation2.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToDepreciation2.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountDepreciation2.Text = CStr(.Rows(iRow)("Amount"))
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Finds a transfer by its natural key (from and to sub-category, period and remarks) instead
    ''' of its id. If one exists, the form is filled the same way as gf_RetrieveRecord does;
    ''' otherwise all type and amount fields are reset.
    ''' </summary>
    Public Function gf_NewRetrieveRecord(ByRef inForm As Object) As Boolean
        Dim sSQL As String
        Dim objDS As DataSet
        Dim strDesc As String

        Try
            strDesc = inForm.txtRemarks.Text
            ' The remarks are quote-doubled by hand, the same escaping SqlLiteral applies, because
            ' they are spliced into the WHERE clause below.
            strDesc = strDesc.Replace("'", "''")
            ' Period is matched numerically: with a stored FiscalMonth of "03" and a combo value
            ' of "3", CAST gives 3, and SQL Server converts the literal '3' to 3, so they match.
            sSQL = "SELECT * FROM M_QualifyingAndNon_Details " _
                   & "WHERE FromSubCategoryID= '" & SqlLiteral(inForm.cmbFrSubCat.SelectedValue) & "'" _
                   & "AND ToSubCategoryID='" & SqlLiteral(inForm.cmbToSubCat.SelectedValue) & "'" _
                   & "AND CompanyID = '" & SqlLiteral(gCompanyID) & "' " _
                   & "AND FiscalYear = '" & SqlLiteral(gCurrentYear) & "' " _
                   & "AND CAST(FiscalMonth as int)= '" & SqlLiteral(inForm.cmbPeriod.SelectedValue) & "' AND " _
                   & "Description='" & strDesc & "'"

            objDS = clsConnection.gf_ExecuteDataset(sSQL)

            With objDS.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.cmbYear.SelectedValue = .Rows(0)("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = .Rows(0)("FiscalMonth")
                    inForm.txtRemarks.Text = CStr(.Rows(0)("Description"))
                    inForm.cmbFrSubCat.SelectedValue = .Rows(0)("FromSubCategoryID")
                    inForm.cmbToSubCat.SelectedValue = .Rows(0)("ToSubCategoryID")
                    For iRow As Integer = 0 To .Rows.Count - 1
                        If .Rows(iRow)("CodeType") = "CSR" Then
                            If .Rows(iRow)("DataType") = "QUALIFYING" Then
                                inForm.cmbFromAtCost1.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToAtCost1.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountAtCost1.Text = CStr(.Rows(iRow)("Amount"))
                            Else
                                inForm.cmbFromAtCost2.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToAtCost2.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountAtCost2.Text = CStr(.Rows(iRow)("Amount"))
                            End If
                        Else
                            If .Rows(iRow)("DataType") = "QUALIFYING" Then
                                inForm.cmbFromDepreciation1.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToDepreciation1.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountDepreciation1.Text = CStr(.Rows(iRow)("Amount"))
                            Else
                                inForm.cmbFromDepreciation2.Text = CStr(.Rows(iRow)("FromType"))
                                inForm.cmbToDepreciation2.Text = CStr(.Rows(iRow)("ToType"))
                                inForm.txtAmountDepreciation2.Text = CStr(.Rows(iRow)("Amount"))
                            End If
                        End If
                    Next
                Else
                    ' With no existing transfer for this key, all twelve type and amount controls
                    ' get the text "0" instead of keeping values from a previously loaded
                    ' transfer.
                    inForm.cmbFromAtCost1.Text = CStr(0)
                    inForm.cmbToAtCost1.Text = CStr(0)
                    inForm.txtAmountAtCost1.Text = CStr(0)
                    inForm.cmbFromAtCost2.Text = CStr(0)
                    inForm.cmbToAtCost2.Text = CStr(0)
                    inForm.txtAmountAtCost2.Text = CStr(0)
                    inForm.cmbFromDepreciation1.Text = CStr(0)
                    inForm.cmbToDepreciation1.Text = CStr(0)
                    inForm.txtAmountDepreciation1.Text = CStr(0)
                    inForm.cmbFromDepreciation2.Text = CStr(0)
                    inForm.cmbToDepreciation2.Text = CStr(0)
                    inForm.txtAmountDepreciation2.Text = CStr(0)
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Business checks only. Every rule runs, even after one fails, so each failing field gets its
    ''' own ErrorProvider mark, and the result is False if any rule failed.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        '' please note that : only handle BUSINESS validation, FIELD validation processing in
        ''                                      Private Sub  Validating(.....) of InputBox Control
        Dim blnRestrictCarryForward As Boolean
        Dim dThresholdAmt As Double
        Try
            ' Starts as True; each failing rule sets False but does not return, which lets the
            ' remaining rules add their marks too.
            gf_Validate = True

            mdiMain.ErrorProvider.Clear()

            Dim clsBalanceAllowance As New clsBalancingAllowanceCharges
            Dim dBal As Double = 0

            'If there is any new qualifying and non qualifying carry forward entry then new values will be used
            Call clsBalanceAllowance.retrieveCFQualiAndNon(inForm.cmbToSubCat.SelectedValue, inForm.cmbPeriod.SelectedValue, dBal, False, True)

            ' If the sub-category row is missing, both outputs keep their defaults of False and 0,
            ' so the threshold rule is skipped.
            Me.RetrieveSubCategoryThreshold(inForm.cmbToSubCat.SelectedValue, blnRestrictCarryForward, dThresholdAmt)
            If blnRestrictCarryForward = True Then
                ' Applies only when the NONQUALIFYING at-cost amount is being moved into
                ' QUALIFYING. With dBal 800 and a threshold of 1000, entering 300 gives 1100 >
                ' 1000 and fails, while 200 gives exactly 1000 and passes, since the test is
                ' strictly greater.
                If inForm.cmbToAtCost2.SelectedValue = "QUALIFYING" Then
                    If dBal + clsExtended.IsDBNumberNull(inForm.txtAmountAtCost2.Text) > dThresholdAmt Then
                        mdiMain.ErrorProvider.SetError(inForm.txtAmountAtCost2, clsError.resourcesError.GetString("RestrictTransferToThreshold"))
                        gf_Validate = False
                    End If
                End If
            End If

            ' The four amount boxes are each checked for negatives. A blank box converts through
            ' IsDBNumberNull, and the value it yields is what gets compared with 0.
            If clsExtended.IsDBNumberNull(inForm.txtAmountAtCost1.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAmountAtCost1, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            If clsExtended.IsDBNumberNull(inForm.txtAmountAtCost2.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAmountAtCost2, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            If clsExtended.IsDBNumberNull(inForm.txtAmountDepreciation1.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAmountDepreciation1, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            If clsExtended.IsDBNumberNull(inForm.txtAmountDepreciation2.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAmountDepreciation2, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

        Catch ex As Exception
            ' Errors are reported with the second argument False here, unlike the True used by the
            ' load, save and delete methods.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Computes the four CF balances for one sub-category and period: the BF figures, plus this
    ''' period's historical adjustment and additions, minus disposals, plus transfers received
    ''' during the current year.
    ''' </summary>
    Private Sub retrieveQualiAndNon(ByRef sSubCategory As String, ByRef sFiscalMonth As String)
        Dim objDS As DataSet
        '***Current Year Qualifying and Amount
        Dim AddQualiAmount1 As Double
        Dim DispQualiAmount1 As Double
        Dim HistoQualiAmount1 As Double
        Dim AddNonQualiAmount1 As Double
        Dim DispNonQualiAmount1 As Double
        Dim HistoNonQualiAmount1 As Double
        Dim AddQualiAmount2 As Double
        Dim DispQualiAmount2 As Double
        Dim HistoQualiAmount2 As Double
        Dim AddNonQualiAmount2 As Double
        Dim DispNonQualiAmount2 As Double
        Dim HistoNonQualiAmount2 As Double
        Dim sSQL As String
        Dim NonQualiDepTrf As Double
        Dim QualiDepTrf As Double
        Dim QualiACTrf As Double
        Dim NonQualiACTrf As Double
        Dim I As Integer
        Try
            'Retrieve Balance BF
            RetrieveQualiAndNonBF(sSubCategory, sFiscalMonth)
            ' Reads this period's activity from Select_QualifyingandNon; CAST lets a combo value
            ' of "3" match a stored "03".
            sSQL = "select * FROM Select_QualifyingandNon " _
            & "WHERE CompanyID ='" & SqlLiteral(gCompanyID) & "' " _
            & "AND FiscalYear ='" & SqlLiteral(gCurrentYear) & "' " _
            & "AND SubCategoryID ='" & SqlLiteral(sSubCategory) & "' " _
            & "AND CAST(FiscalMonth AS int) ='" & SqlLiteral(sFiscalMonth) & "' " _
            & "AND CompanyID='" & SqlLiteral(gCompanyID) & "'"

            objDS = clsConnection.gf_ExecuteDataset(sSQL)

            With objDS.Tables(0)
                If .Rows.Count > 0 Then
                    For I = 0 To .Rows.Count - 1
                        ' AP rows feed the variables ending in 1 (combined later with the Dep
                        ' fields) and other codes feed those ending in 2 (combined with the AC
                        ' fields). If the view returns several rows for one pair, the last one
                        ' read is kept.
                        If (.Rows(I)("CodeType") = "AP") Then
                            If (.Rows(I)("DataType") = "QUALIFYING") Then
                                HistoQualiAmount1 = CDbl(.Rows(I)("HistoricalAdjustment"))
                                AddQualiAmount1 = CDbl(.Rows(I)("Addition"))
                                DispQualiAmount1 = CDbl(.Rows(I)("Disposal"))
                            Else
                                HistoNonQualiAmount1 = CDbl(.Rows(I)("HistoricalAdjustment"))
                                AddNonQualiAmount1 = CDbl(.Rows(I)("Addition"))
                                DispNonQualiAmount1 = CDbl(.Rows(I)("Disposal"))
                            End If
                        Else
                            If (.Rows(I)("DataType") = "QUALIFYING") Then
                                HistoQualiAmount2 = CDbl(.Rows(I)("HistoricalAdjustment"))
                                AddQualiAmount2 = CDbl(.Rows(I)("Addition"))
                                DispQualiAmount2 = CDbl(.Rows(I)("Disposal"))
                            Else
                                HistoNonQualiAmount2 = CDbl(.Rows(I)("HistoricalAdjustment"))
                                AddNonQualiAmount2 = CDbl(.Rows(I)("Addition"))
                                DispNonQualiAmount2 = CDbl(.Rows(I)("Disposal"))
                            End If
                        End If
                    Next
                Else
                    HistoQualiAmount1 = 0
                    AddQualiAmount1 = 0
                    DispQualiAmount1 = 0
                    HistoNonQualiAmount1 = 0
                    AddNonQualiAmount1 = 0
                    DispNonQualiAmount1 = 0
                    HistoQualiAmount2 = 0
                    AddQualiAmount2 = 0
                    DispQualiAmount2 = 0
                    HistoNonQualiAmount2 = 0
                    AddNonQualiAmount2 = 0
                    DispNonQualiAmount2 = 0
                End If
            End With

            ' Sums transfers whose target is this sub-category for the whole current year except
            ' period 99, grouped per CodeType/DataType with a positive sign. Pairs with no
            ' transfers return no row and stay 0.
            sSQL = "SELECT DataType, CodeType, Isnull(Sum(Amount)*1,0) As TrfBF " & _
            " FROM M_QualifyingAndNon_Details " & _
                "  WHERE (FiscalYear='" & SqlLiteral(gCurrentYear) & "' AND CAST(FiscalMonth AS int) <>'99') AND ToSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
            "AND CompanyID='" & SqlLiteral(gCompanyID) & "'  GROUP BY CodeType, DataType"
            objDS = clsConnection.gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                For I = 0 To .Rows.Count - 1
                    If .Rows(I)("CodeType") = "AP" Then
                        If .Rows(I)("DataType") = "QUALIFYING" Then
                            QualiDepTrf = (.Rows(I)("TrfBF"))
                        Else
                            NonQualiDepTrf = (.Rows(I)("TrfBF"))
                        End If
                    Else
                        If .Rows(I)("DataType") = "QUALIFYING" Then
                            QualiACTrf = (.Rows(I)("TrfBF"))
                        Else
                            NonQualiACTrf = (.Rows(I)("TrfBF"))
                        End If
                    End If
                Next
            End With

            ' Example: QualiDepBalBF 1000, historical adjustment 50, addition 200, disposal 100
            ' and transfers in 30 give 1000 + 50 + 200 - 100 + 30 = 1180.
            QualiDepBalCF = QualiDepBalBF + HistoQualiAmount1 + AddQualiAmount1 - DispQualiAmount1 + QualiDepTrf
            NonQualiDepBalCF = NonQualiDepBalBF + HistoNonQualiAmount1 + AddNonQualiAmount1 - DispNonQualiAmount1 + NonQualiDepTrf
            QualiACBalCF = (QualiACBalBF + HistoQualiAmount2 + AddQualiAmount2 - DispQualiAmount2) + (QualiACTrf)
            NonQualiACBalCF = NonQualiACBalBF + HistoNonQualiAmount2 + AddNonQualiAmount2 - DispNonQualiAmount2 _
                              + NonQualiACTrf
        Catch ex As Exception
            ' Errors, including those raised inside RetrieveQualiAndNonBF, are reported here, and
            ' the CF fields keep whatever values they held before.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the brought-forward balances for sSubCategory. It adds the previous year's period-99
    ''' transfers (outgoing ones sign flipped by *-1), the previous year's period-99 activity, and this year's
    ''' activity in periods before sFiscalMonth. There is no Try here, so errors surface in the
    ''' caller's handler.
    ''' </summary>
    Private Sub RetrieveQualiAndNonBF(ByRef sSubCategory As String, ByRef sFiscalMonth As String)
        Dim CurAddQualiAmount1, UpToAddQualiAmount1 As Double
        Dim CurAddNonQualiAmount1, UpToAddNonQualiAmount1 As Double
        Dim CurAddQualiAmount2, UpToAddQualiAmount2 As Double
        Dim CurAddNonQualiAmount2, UpToAddNonQualiAmount2 As Double
        Dim NonQualiDepTrf, QualiDepTrf, NonQualiACTrf, QualiACTrf As Double

        Dim sSQL As String
        Dim objDS As DataSet

        Dim PreviousYear As String
        PreviousYear = clsExtended.retrievePreviousFinancialYear()
        ' The four queries fill locals that start at 0, so any CodeType/DataType pair with no rows
        ' simply adds nothing to its balance.
        Dim i As Integer
        'Retrieve Transfer BF AND Previous

        sSQL = "SELECT DataType, CodeType, Isnull(Sum(Amount)*-1,0) As TrfBF " & _
                " FROM M_QualifyingAndNon_Details " & _
                "  WHERE (FiscalYear='" & SqlLiteral(PreviousYear) & "' AND CAST(FiscalMonth AS int) ='99') AND FromSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                "AND CompanyID='" & SqlLiteral(gCompanyID) & "'  GROUP BY CodeType, DataType"
        ' Outgoing transfers from this sub-category in the previous year's period 99 come back
        ' already negated by *-1 and are assigned with =, which sets the starting value of each
        ' transfer total.
        objDS = clsConnection.gf_ExecuteDataset(sSQL)
        With objDS.Tables(0)
            For i = 0 To .Rows.Count - 1
                If .Rows(i)("CodeType") = "AP" Then
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        QualiDepTrf = (.Rows(i)("TrfBF"))
                    Else
                        NonQualiDepTrf = (.Rows(i)("TrfBF"))
                    End If
                Else
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        QualiACTrf = (.Rows(i)("TrfBF"))
                    Else
                        NonQualiACTrf = (.Rows(i)("TrfBF"))
                    End If
                End If
            Next
        End With
        sSQL = "SELECT DataType, CodeType, Isnull(Sum(Amount)*1,0) As TrfBF " & _
        " FROM M_QualifyingAndNon_Details " & _
            "  WHERE (FiscalYear='" & SqlLiteral(PreviousYear) & "' AND CAST(FiscalMonth AS int) ='99') AND ToSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
        "AND CompanyID='" & SqlLiteral(gCompanyID) & "'  GROUP BY CodeType, DataType"
        objDS.Dispose()
        objDS = clsConnection.gf_ExecuteDataset(sSQL)
        With objDS.Tables(0)
            ' Incoming transfers in the previous year's period 99 are added with +=. With 200 sent
            ' out and 50 received, QualiDepTrf ends at -200 + 50 = -150.
            For i = 0 To .Rows.Count - 1
                If .Rows(i)("CodeType") = "AP" Then
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        QualiDepTrf += CDbl(.Rows(i)("TrfBF"))
                    Else
                        NonQualiDepTrf += CDbl(.Rows(i)("TrfBF"))
                    End If
                Else
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        QualiACTrf += CDbl(.Rows(i)("TrfBF"))
                    Else
                        NonQualiACTrf += CDbl(.Rows(i)("TrfBF"))
                    End If
                End If
            Next
        End With

        ' Net previous-year period 99 activity (additions minus disposals plus historical
        ' adjustments). ISNULL wraps the whole expression, so a group where any one of the three
        ' sums is NULL contributes 0.
        sSQL = "SELECT DataType, CodeType, ISNULL(SUM(Addition) - SUM(Disposal) + SUM(HistoricalAdjustment),0) As PrvBF " & _
      "FROM Select_QualifyingandNon " & _
      "WHERE (FiscalYear='" & SqlLiteral(PreviousYear) & "' AND CAST(FiscalMonth AS int) ='99') AND SubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
      "AND CompanyID='" & SqlLiteral(gCompanyID) & "'  GROUP BY CodeType, DataType"
        objDS.Dispose()
        objDS = clsConnection.gf_ExecuteDataset(sSQL)
        With objDS.Tables(0)
            For i = 0 To .Rows.Count - 1
                If .Rows(i)("CodeType") = "AP" Then
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        UpToAddQualiAmount1 = CDbl(.Rows(i)("PrvBF"))
                    Else
                        UpToAddNonQualiAmount1 = CDbl(.Rows(i)("PrvBF"))
                    End If
                Else
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        UpToAddQualiAmount2 = CDbl(.Rows(i)("PrvBF"))
                    Else
                        UpToAddNonQualiAmount2 = CDbl(.Rows(i)("PrvBF"))
                    End If
                End If
            Next
        End With

        'Retrieve All
        sSQL = "SELECT DataType, CodeType, ISNULL(SUM(Addition) - SUM(Disposal) + SUM(HistoricalAdjustment),0) As PrvBF " & _
    "FROM Select_QualifyingandNon WHERE (FiscalYear='" & SqlLiteral(gCurrentYear) & "' AND CAST(FiscalMonth AS int) <'" & SqlLiteral(sFiscalMonth) & "') " & _
    "AND SubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
    "AND CompanyID='" & SqlLiteral(gCompanyID) & "'  GROUP BY CodeType, DataType"
        ' Current-year activity in periods strictly before sFiscalMonth, compared numerically: for
        ' sFiscalMonth "3", only periods 1 and 2 count, and for "1" nothing does.
        objDS.Dispose()
        objDS = clsConnection.gf_ExecuteDataset(sSQL)
        With objDS.Tables(0)
            For i = 0 To .Rows.Count - 1
                If .Rows(i)("CodeType") = "AP" Then
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        CurAddQualiAmount1 = CDbl(.Rows(i)("PrvBF"))
                    Else
                        CurAddNonQualiAmount1 = CDbl(.Rows(i)("PrvBF"))
                    End If
                Else
                    If .Rows(i)("DataType") = "QUALIFYING" Then
                        CurAddQualiAmount2 = CDbl(.Rows(i)("PrvBF"))
                    Else
                        CurAddNonQualiAmount2 = CDbl(.Rows(i)("PrvBF"))
                    End If
                End If
            Next
        End With

        ' Example: net transfers -150, current-year activity 300 and previous-year activity 1000
        ' give QualiDepBalBF = -150 + 300 + 1000 = 1150; the other three fields are formed the
        ' same way from their own pair.
        QualiACBalBF = QualiACTrf + CurAddQualiAmount2 + UpToAddQualiAmount2
        NonQualiACBalBF = NonQualiACTrf + CurAddNonQualiAmount2 + UpToAddNonQualiAmount2
        QualiDepBalBF = QualiDepTrf + CurAddQualiAmount1 + UpToAddQualiAmount1
        NonQualiDepBalBF = NonQualiDepTrf + CurAddNonQualiAmount1 + UpToAddNonQualiAmount1
    End Sub
    ''' <summary>
    ''' Zeroes all eight balance fields, so figures from an earlier sub-category or period do not
    ''' carry into a new computation.
    ''' </summary>
    Private Sub InitializeQliaAndNon()
        QualiACBalBF = 0
        NonQualiACBalBF = 0
        QualiDepBalBF = 0
        NonQualiDepBalBF = 0
        QualiDepBalCF = 0
        NonQualiDepBalCF = 0
        QualiACBalCF = 0
        NonQualiACBalCF = 0
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a '...' SQL literal, for example it's
    ''' becomes it''s. Convert.ToString turns Nothing into an empty string, so a missing combo
    ''' selection yields '' instead of an exception.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks whether a transfer already exists for the given period, the selected sub-categories
    ''' and the remarks. It returns the match count as a string and passes back through sTransferID
    ''' the first matching row's id, or "" when there is none.
    ''' </summary>
    Public Function gf_CheckTransID(ByRef inForm As Object, ByRef sPeriod As String, ByRef sDesc As String, ByRef sTransferID As String) As String
        Dim sSQL As String
        Dim objDS As DataSet
        Dim TransID As String
        Dim strDesc As String
        Try
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")
            sSQL = "SELECT TransferID FROM M_QualifyingAndNon_Details " _
                      & "WHERE CompanyID = '" & SqlLiteral(gCompanyID) & "' AND FiscalYear = '" & SqlLiteral(gCurrentYear) _
                      & "' AND CAST(FiscalMonth as int)='" & SqlLiteral(sPeriod) & "'" _
                      & " AND FromSubCategoryID='" & SqlLiteral(inForm.cmbFrSubCat.SelectedValue) _
                      & "' " & " AND " _
                      & " ToSubCategoryID = '" & SqlLiteral(inForm.cmbToSubCat.SelectedValue) _
                      & "' " & " AND " _
                      & "Description ='" & strDesc & "'"

            objDS = clsConnection.gf_ExecuteDataset(sSQL)
            With objDS.Tables(0)
                If .Rows.Count > 0 Then
                    ' There is no ORDER BY, so when several rows match, the id comes from
                    ' whichever row the database returns first.
                    sTransferID = .Rows(0)("TransferID")
                Else
                    sTransferID = ""
                End If
            End With

            ' The count covers detail rows, not transfers: one transfer saved by gf_SaveRecord has
            ' four rows, so a single match returns "4".
            TransID = CStr(objDS.Tables(0).Rows.Count)
            gf_CheckTransID = TransID
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            ' On failure "0" is returned. If the exception came before the query result was read,
            ' sTransferID keeps the value the caller passed in.
            gf_CheckTransID = "0"
        End Try
    End Function

    ''' <summary>
    ''' Reads the carry-forward restriction flag and threshold amount of one sub-category through
    ''' the IsDB helpers; when no row matches, both ByRef outputs are left as the caller passed
    ''' them.
    ''' </summary>
    Public Sub RetrieveSubCategoryThreshold(ByRef sSubCatId As String, ByRef sRestrictCarryForward As Boolean, ByRef dThresholdAmt As Double)
        Dim objDS As DataSet

        Try
            objDS = clsConnection.gf_ExecuteDataset("Select * From M_SubCategory Where CompanyID ='" & SqlLiteral(gCompanyID) & "' AND SubCategoryID ='" & SqlLiteral(sSubCatId) & "'")
            If objDS.Tables(0).Rows.Count > 0 Then
                sRestrictCarryForward = clsExtended.IsDBBitNull(objDS.Tables(0).Rows(0)("RestrictCarryForward"))
                dThresholdAmt = clsExtended.IsDBNumberNull(objDS.Tables(0).Rows(0)("ThresholdAmount"))
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' For checking the transaction saving
    ''' </summary>
    ''' <param name="sFinCode"></param>
    ''' <param name="sFiscalMonth"></param>
    ''' <param name="sFromSubCategory"></param>
    ''' <param name="sToSubCategory"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks>Audit Trail Purpose</remarks>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef sFromSubCategory As String, ByRef sToSubCategory As String) As Boolean
        Dim objDS As DataSet
        Dim strSQL As String

        ' The Catch block below is empty, so any failure leaves sFromSubCategory and
        ' sToSubCategory at their incoming values, and the caller carries on with them.
        Try
            objDS = New DataSet

            ' DISTINCT folds the detail rows of one transfer, which share the same from/to pair,
            ' into a single description pair.
            strSQL = "SELECT DISTINCT B.Description AS FromSubCategory, C.Description AS ToSubCategory " & _
                     "FROM M_QualifyingAndNon_Details A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON  " & _
                     "    FromSubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID  " & _
                     "    INNER JOIN M_SubCategory C WITH (NOLOCK) ON " & _
                     "ToSubCategoryID = C.SubCategoryID And A.CompanyID = C.CompanyID " & _
                     "WHERE A.CompanyID = '" & SqlLiteral(gCompanyID) & "' AND TransferID = '" & SqlLiteral(sFinCode) & "' AND  " & _
                     "     FiscalYear = '" & SqlLiteral(gCurrentYear) & "' AND CAST(FiscalMonth AS INT) = '" & SqlLiteral(sFiscalMonth) & "'"
            objDS = clsConnection.gf_ExecuteDataset(strSQL)
            With objDS
                ' Both outputs are set only when a row is found; otherwise they keep the values
                ' passed in, which are empty strings from both callers here.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFromSubCategory = CStr(.Rows(0)("FromSubCategory"))
                            sToSubCategory = CStr(.Rows(0)("ToSubCategory"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Checks the user group's permission on the "SingleSetupTranx" form: save permission when
    ''' blnIsSave is True, delete permission otherwise. Any exception denies access by returning
    ''' False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("SingleSetupTranx", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("SingleSetupTranx", clsData.UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
