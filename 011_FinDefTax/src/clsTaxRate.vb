''' <summary>
''' Maintains the current company's tax-rate rows in M_TaxRate, keyed by fiscal year, on behalf of
''' an M_TaxRate form. The initialize overload fills the form's grid with the selected year's and
''' the preceding year's rates, and fills the year combo box from M_Period. The combo's
''' SelectedValue then drives the fiscal year that is saved and shown. The validate overload checks
''' the rate fields. The save overload chooses an insert or update stored procedure depending on
''' whether a row already exists, and writes an audit entry first. Every overload catches exceptions
''' and routes them to gclsError.gf_ErrorHandler.
''' </summary>
Public Class clsTaxRate
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Loads the grid and the year list for the form. No Return statement is reached, so callers
    ''' always receive the default False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As M_TaxRate) As Boolean
        Try
            Dim sPrevYear As String = ""
            Dim ds As DataSet = New DataSet
            Dim strSQL As String
            Dim TaxYear As String

            TaxYear = gCurrentYear
            ' Apostrophes are doubled because the year is concatenated into SQL string literals
            ' below rather than passed as a parameter.
            TaxYear = TaxYear.Replace("'", "''")


            ' The subquery finds the start of gCurrentYear. The outer query lists the company's
            ' years that start earlier, newest first, so row 0 is the immediately preceding year.
            ' For example, with years A, B and C in start order and C current, the rows come back
            ' as B then A, and B is taken.
            strSQL = "SELECT FiscalYear FROM M_Year WITH (NOLOCK) " & _
            "WHERE CompanyID = '" & gCompanyID & "' AND " & _
            "      StartDate < (SELECT StartDate FROM M_Year WITH (NOLOCK) " & _
            "                   WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & TaxYear & "') " & _
            "ORDER BY StartDate DESC"

            ds = clsConnection.gf_ExecuteDataset(strSQL)
            With ds
                ' If there is no earlier year, or the current year is missing from M_Year, no row
                ' is returned and sPrevYear keeps its initial value.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sPrevYear = .Rows(0)("FiscalYear")
                        End If
                    End With
                End If
            End With
            ' The previous year came from the database but is escaped too, because it is also
            ' concatenated into the next literal.
            sPrevYear = sPrevYear.Replace("'", "''")

            ' The IN list limits the grid to at most the current and previous years' rows for this
            ' company.
            strSQL = "SELECT CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome," & _
            "FromTaxRate,AboveChargeableIncome,AboveTaxRate,        AverageTaxRate " & _
            "FROM M_TaxRate WITH (NOLOCK) " & _
            "WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear IN ('" & TaxYear & "', '" & sPrevYear & "')"
            ds = clsConnection.gf_ExecuteDataset(strSQL)
            inForm.dgTaxRate.DataSource = ds.Tables(0)
            inForm.dgTaxRate.Refresh()
            ' These column names must match the SELECT list exactly, or Columns.Item throws and
            ' the handler is invoked. After the next seven lines, FiscalYear, shown as "Year", is
            ' the only visible column.
            inForm.dgTaxRate.Columns.Item("FiscalYear").HeaderText = "Year"
            inForm.dgTaxRate.Columns.Item("CompanyID").Visible = False
            inForm.dgTaxRate.Columns.Item("FromChargeableIncome").Visible = False
            inForm.dgTaxRate.Columns.Item("ToChargeableIncome").Visible = False
            inForm.dgTaxRate.Columns.Item("FromTaxRate").Visible = False
            inForm.dgTaxRate.Columns.Item("AboveChargeableIncome").Visible = False
            inForm.dgTaxRate.Columns.Item("AboveTaxRate").Visible = False
            inForm.dgTaxRate.Columns.Item("AverageTaxRate").Visible = False



            ds.Dispose()
            ' GROUP BY makes each fiscal year in M_Period appear once in the combo box, however
            ' many periods it has.
            ds = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Period Where CompanyID ='" & gCompanyID & "' Group By FiscalYear ")
            ' DropDownList stops the user from typing a year that is not in the list.
            inForm.cmbFinancialYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbFinancialYear.DataSource = ds.Tables(0)
            ' Display and value both use the single FiscalYear column, so SelectedValue is the
            ' year itself. gf_SaveRecord and gf_RetrieveRecord rely on this.
            inForm.cmbFinancialYear.DisplayMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbFinancialYear.ValueMember = ds.Tables(0).Columns(0).ToString
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Deletes the company's row for sYear through a stored procedure with typed parameters. It
    ''' returns True only when the call does not throw; otherwise it returns the default False after
    ''' the handler runs.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As M_TaxRate, ByRef sYear As String) As Boolean
        Try
            Dim prmCompanyID, pmrYear As SqlClient.SqlParameter
            Dim sStoredProc As String

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pmrYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 4)

            sStoredProc = "Finproc_M_TaxRateDelete"
            prmCompanyID.Value = gCompanyID
            pmrYear.Value = sYear

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, prmCompanyID, pmrYear)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Writes the form's values for one year. Existence is looked up by sYear, while the year sent
    ''' to the procedure is the combo box's SelectedValue. The result is True on success, False if
    ''' the audit insert fails, and the default False on an exception.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As M_TaxRate, ByRef sYear As String) As Boolean
        Try
            Dim rd As DataSet
            Dim prmCompanyID, prmFiscalYear, prmFromChargeIncome, prmAboveChargeIncome, prmAboveTaxRate, prmAverageTaxRate, prmFromTaxRate, prmToChargeIncome, prmRA, prmITA, prmIAA As SqlClient.SqlParameter
            Dim sStoredProc, sMthdRun As String
            Dim strSQL As String
            Dim strExpected As String

            sMthdRun = ""
            strExpected = ""

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFromChargeIncome = New SqlClient.SqlParameter("@FromChargeableIncome", SqlDbType.NVarChar, 20)
            prmToChargeIncome = New SqlClient.SqlParameter("@ToChargeableIncome", SqlDbType.NVarChar, 20)
            prmFromTaxRate = New SqlClient.SqlParameter("@FromTaxRate", SqlDbType.NVarChar, 20)
            prmAboveChargeIncome = New SqlClient.SqlParameter("@AboveChargeableIncome", SqlDbType.NVarChar, 20)
            prmAboveTaxRate = New SqlClient.SqlParameter("@AboveTaxRate", SqlDbType.NVarChar, 20)
            prmAverageTaxRate = New SqlClient.SqlParameter("@AverageTaxRate", SqlDbType.NVarChar, 20)
            prmRA = New SqlClient.SqlParameter("@RA", SqlDbType.NVarChar, 20)
            prmITA = New SqlClient.SqlParameter("@ITA", SqlDbType.NVarChar, 20)
            prmIAA = New SqlClient.SqlParameter("@IAA", SqlDbType.NVarChar, 20)

            ' This is an existence probe only: any row found for sYear selects the update
            ' procedure below.
            strSQL = "SELECT * FROM M_TaxRate WHERE CompanyID= '" & gCompanyID & "' AND FiscalYear ='" & Replace(sYear, "'", "''") & "'"
            rd = clsConnection.gf_ExecuteDataset(strSQL)

            ' sMthdRun records which action was chosen, so the audit entry can say "Update" or
            ' "Insert".
            If rd.Tables(0).Rows.Count > 0 Then
                sStoredProc = "Finproc_M_TaxRateUpdate"
                sMthdRun = "Update"
            Else
                sStoredProc = "Finproc_M_TaxRateInsert"
                sMthdRun = "Insert"
            End If

            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
            ' Every numeric text box passes through clsExtended.IsDBNumberNull before binding,
            ' which is the same conversion gf_Validate applies when checking ranges.
            prmFromChargeIncome.Value = clsExtended.IsDBNumberNull(inForm.txtFromChargeIncome.Text)
            prmToChargeIncome.Value = clsExtended.IsDBNumberNull(inForm.txtToChargeIncome.Text)
            prmFromTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtFromTaxRate.Text)
            prmAboveChargeIncome.Value = clsExtended.IsDBNumberNull(inForm.txtAboveChargeIncome.Text)
            prmAboveTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtAboveTaxRate.Text)
            prmAverageTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtAverageTaxRate.Text)
            prmRA.Value = clsExtended.IsDBNumberNull(inForm.txtRA.Text)
            prmITA.Value = clsExtended.IsDBNumberNull(inForm.txtITA.Text)
            prmIAA.Value = clsExtended.IsDBNumberNull(inForm.txtIAA.Text)

            ' The audit entry is written before the data change. If it returns False, the method
            ' returns False and the stored procedure is never run. Only the fiscal year and the
            ' action name are passed as audit details.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, _
                                    "", "", _
                                    "", "", _
                                    "", "", _
                                    "", "", _
                                    "", prmFiscalYear.Value, "", _
                                    strExpected, _
                                    sMthdRun, False) = False Then
                Return False
            End If

            ' Both procedures receive the same eleven parameters in the same order, so the insert
            ' and update procedures must accept that shared parameter list.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProc, prmCompanyID, prmFiscalYear, prmFromChargeIncome, prmToChargeIncome, prmFromTaxRate, prmAboveChargeIncome, prmAboveTaxRate, prmAverageTaxRate, prmRA, prmITA, prmIAA)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Shows one year's values. With no Return statement, the result is always the default False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As M_TaxRate, ByRef sYear As String) As Boolean
        Try
            Dim ds As DataSet
            Dim strSQL As String

            strSQL = "SELECT * FROM M_TaxRate WHERE CompanyID= '" & gCompanyID & "' AND FiscalYear ='" & Replace(sYear, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(strSQL)

            ' Only the first matching row is used.
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    inForm.txtCompanyID.Text = .Item("CompanyID")
                    ' Setting SelectedValue works only if the combo box was already bound by
                    ' gf_IntializeForm, since the match is against its ValueMember.
                    inForm.cmbFinancialYear.SelectedValue = .Item("FiscalYear")
                    inForm.txtFromChargeIncome.Text = .Item("FromChargeableIncome")
                    inForm.txtToChargeIncome.Text = .Item("ToChargeableIncome")
                    inForm.txtFromTaxRate.Text = .Item("FromTaxRate")
                    inForm.txtAboveChargeIncome.Text = .Item("AboveChargeableIncome")
                    inForm.txtAboveTaxRate.Text = .Item("AboveTaxRate")
                    inForm.txtAverageTaxRate.Text = .Item("AverageTaxRate")
                    inForm.txtRA.Text = .Item("RA")
                    inForm.txtITA.Text = .Item("ITA")
                    inForm.txtIAA.Text = .Item("IAA")

                End With
            Else
                ' If there is no row for the year, the company ID comes from gCompanyID and every
                ' amount shows 0. The combo box keeps whatever selection it had.
                inForm.txtCompanyID.Text = gCompanyID
                inForm.txtFromChargeIncome.Text = 0
                inForm.txtToChargeIncome.Text = 0
                inForm.txtFromTaxRate.Text = 0
                inForm.txtAboveChargeIncome.Text = 0
                inForm.txtAboveTaxRate.Text = 0
                inForm.txtAverageTaxRate.Text = 0
                inForm.txtRA.Text = 0
                inForm.txtITA.Text = 0
                inForm.txtIAA.Text = 0
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Every check runs even after one fails, so each offending field gets its own error marker.
    ''' The result is True only if none fail.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As M_TaxRate) As Boolean
        Try
            gf_Validate = True
            ' Clearing first removes markers left over from a previous validation.
            mdiMain.ErrorProvider.Clear()

            ' Rates must lie between 0 and 100 inclusive. For example, 100 passes and 100.5 fails
            ' with PercentErr. The same check repeats for the average, above, RA, ITA and IAA
            ' fields; the chargeable-income amounts are not range-checked.
            If ((clsExtended.IsDBNumberNull(inForm.txtFromTaxRate.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtFromTaxRate.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            If ((clsExtended.IsDBNumberNull(inForm.txtAverageTaxRate.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtAverageTaxRate.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtAverageTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            If ((clsExtended.IsDBNumberNull(inForm.txtAboveTaxRate.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtAboveTaxRate.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtAboveTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            If ((clsExtended.IsDBNumberNull(inForm.txtRA.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtRA.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtRA, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            If ((clsExtended.IsDBNumberNull(inForm.txtITA.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtITA.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtITA, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            If ((clsExtended.IsDBNumberNull(inForm.txtIAA.Text) < 0) Or (clsExtended.IsDBNumberNull(inForm.txtIAA.Text) > 100)) Then
                mdiMain.ErrorProvider.SetError(inForm.txtIAA, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If

            ' The "from" rate must not exceed the "above" rate. Because SetError replaces a
            ' control's message, From = 120 with Above = 30 first gets PercentErr and then ends
            ' showing InvalidTaxRate on txtFromTaxRate.
            If clsExtended.IsDBNumberNull(inForm.txtFromTaxRate.Text) > clsExtended.IsDBNumberNull(inForm.txtAboveTaxRate.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("InvalidTaxRate"))
                gf_Validate = False
            End If

        Catch ex As Exception
            ' An exception counts as a failed validation. It is passed to the handler with False
            ' as the second argument, unlike the data methods, which pass True.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Checks the current UserGroupId's permission under the "AuditTeam" key: the save permission
    ''' when blnIsSave is True, the delete permission otherwise.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            ' True is only a starting value; both branches overwrite it with the permission
            ' result, and an exception turns it into False.
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("AuditTeam", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("AuditTeam", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
