Imports System.Data.SqlClient

''' <summary>
''' Keeps the company's under/over provision amounts as Trx_GeneralValue rows with Code 'UNDEROVER',
''' keyed by CompanyID, FiscalYear and FiscalMonth. The form arrives as Object, so controls such as
''' dgProfitLoss, cmbPeriod, cmbYear, txtDescription and txtPLBeforeTax are resolved by late binding
''' only at run time.
''' </summary>
Public Class clsUnderOverProvision
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides satisfy clsData. The overloads further down take the form and do
    ''' the work.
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
    ''' list year & months into combobox
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim ObjDs As DataSet
        Try

            ' Loads the current year's rows for the grid and leaves out FiscalMonth 99.
            ' FiscalMonth is cast to int for both the filter and the ORDER BY, so month '2' sorts
            ' before '10' instead of after it as text ordering would.
            ObjDs = gf_ExecuteDataset("Select FiscalYear, FiscalMonth, Description, Amount FROM Trx_GeneralValue WITH (NOLOCK) " & _
                                      "Where CompanyID = '" & gCompanyID & "' AND Code ='UNDEROVER' AND CAST(FiscalMonth as int)<> '99' " & _
                                      "AND Trx_GeneralValue.FiscalYear = '" & gCurrentYear & "'" & _
                                      "ORDER BY cast(FiscalMonth as int)")

            inForm.dgProfitLoss.DataSource = ObjDs.Tables(0)
            inForm.dgProfitLoss.Refresh()
            ' The grid only ever holds gCurrentYear rows, so the year column carries no
            ' information and is hidden.
            inForm.dgProfitLoss.Columns("FiscalYear").Visible = False
            inForm.dgProfitLoss.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgProfitLoss.Columns("FiscalMonth").HeaderText = "Period"
            ObjDs.Dispose()


            ' Fills the period list from M_Period for the current year, ordered numerically like
            ' the grid. DisplayMember and ValueMember are both the single FiscalMonth column.
            ObjDs = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'" & _
                                     "Order by CAST(FiscalMonth AS int)")

            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = ObjDs.Tables(0)
            inForm.cmbPeriod.DisplayMember = ObjDs.Tables(0).Columns(0).ToString()
            inForm.cmbPeriod.ValueMember = ObjDs.Tables(0).Columns(0).ToString()
            ' In annual mode ("YEAR") the period selector and its label are hidden and the period
            ' is set to 12. Later saves and retrieves therefore work against month 12. CInt(12)
            ' becomes the text "12" when it is assigned to Text.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = CInt(12)
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If
            ObjDs.Dispose()

            ' Year list for the company. Setting SelectedValue to gCurrentYear selects the current
            ' year's entry after binding.
            ObjDs = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")

            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = ObjDs.Tables(0)
            inForm.cmbYear.DisplayMember = ObjDs.Tables(0).Columns(0).ToString()
            inForm.cmbYear.ValueMember = ObjDs.Tables(0).Columns(0).ToString()
            inForm.cmbYear.SelectedValue = gCurrentYear
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function


    ''' <summary>
    ''' Deletes the UNDEROVER row for the year in cmbYear and the period in cmbPeriod through
    ''' Finproc_Trx_GeneralValueDelete. It returns True once the procedure has been called. If an
    ''' exception reaches the handler, the result stays at the default False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inform As Object) As Boolean
        Dim ParamCompanyId, ParamFiscalYear, ParamFiscalMonth, ParamCode As SqlParameter
        Dim strProcedure As String
        Try
            ' All four key parameters are NVarChar(20). Year and month take the combos'
            ' SelectedValue, so the deleted row is the one currently selected on screen.
            ParamCompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            ParamFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParamFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParamCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            strProcedure = "Finproc_Trx_GeneralValueDelete"
            ParamCompanyId.Value = gCompanyID
            ParamFiscalYear.Value = inform.cmbYear.SelectedValue
            ParamFiscalMonth.Value = inform.cmbPeriod.SelectedValue
            ParamCode.Value = "UNDEROVER"

            'validate audit trail
            If gf_AuditTrialInsert(inform.Name, "", "", "", "", "", "", "", "", "", _
                                  ParamFiscalYear.Value, ParamFiscalMonth.Value, _
                                  "", "Delete", False) = False Then
                ' The audit insert runs before any data change. When it reports failure, nothing
                ' is deleted and the caller gets False.
                Return False
            End If

            ' Reached only after a successful 'Delete' audit entry that used the same year and
            ' month values bound to these parameters.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcedure, ParamCompanyId, ParamFiscalYear, ParamFiscalMonth, ParamCode)
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' save the amount of selected year and month from combobox
    ''' </summary>
    ''' <returns>boolean</returns>
    ''' <remarks>function call by btnSave in form trxUnderOverProvision</remarks>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sYear As String) As Boolean

        ' Upserts one period's amount. The year comes from sYear and the period from cmbPeriod. A
        ' lookup picks the update or insert procedure, an audit entry is written, annual mode
        ' clears the other months, and then the chosen procedure runs.
        Dim ObjDs As DataSet
        Dim ParamCompanyId, ParamFiscalYear, ParamFiscalMonth, ParamCode As SqlParameter '-- Parameter Table ID
        Dim ParamDescription, ParamAmount As SqlParameter
        Dim strProcedure, strSql, sType As String
        Try
            ObjDs = New DataSet
            strSql = ""
            sType = ""

            ParamCompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            ParamFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParamFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParamCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            ParamDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            ParamAmount = New SqlParameter("@Amount", SqlDbType.NVarChar, 20)


            ' FiscalMonth is compared as an int here too. A period value of '3' therefore finds a
            ' row stored as '03'.
            ObjDs = gf_ExecuteDataset("SELECT Amount FROM Trx_GeneralValue WITH (NOLOCK) " & _
                                      "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear = '" & sYear & "' " & _
                                      "AND CAST(FiscalMonth as int)= '" & inForm.cmbPeriod.SelectedValue _
                                      & "' AND Code = 'UNDEROVER'")

            ' For example, if a row exists for sYear with period 3, Finproc_Trx_GeneralValueUpdate
            ' runs and the audit action is "Update". With no row, the insert procedure and
            ' "Insert" are used instead.
            If ObjDs.Tables(0).Rows.Count > 0 Then
                strProcedure = "Finproc_Trx_GeneralValueUpdate"
                ParamFiscalYear.Value = sYear
                sType = "Update"
            Else
                strProcedure = "Finproc_Trx_GeneralValueInsert"
                ParamFiscalYear.Value = sYear
                sType = "Insert"
            End If

            ParamCompanyId.Value = gCompanyID
            ParamFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            ParamCode.Value = "UNDEROVER" 'Under Over Provision
            ParamDescription.Value = inForm.txtDescription.Text
            ' The amount is read from txtPLBeforeTax, passed through IsDBNumberNull, and sent as
            ' an NVarChar(20) parameter.
            ParamAmount.Value = IsDBNumberNull(inForm.txtPLBeforeTax.Text) 'Amount

            'validate audit trail
            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _
                                  ParamFiscalYear.Value, ParamFiscalMonth.Value, _
                                  "", sType, False) = False Then
                ' When the audit insert fails, the method returns False before any delete or write
                ' has happened.
                Return False
            End If

            'delete previous data if annual
            If gTransactionYearType = "YEAR" Then
                ' In annual mode only month 12 should hold the year's figure, so every other month
                ' for sYear except 99 is removed first. For example, rows for months 1, 2 and 12
                ' become just 12, which the procedure then updates. Month 12 is excluded from the
                ' delete, so the earlier update/insert choice still holds when the period is 12,
                ' as the annual setup selects.
                strSql = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID _
                             & "' AND Code = 'UNDEROVER' AND       FiscalYear = '" & sYear & "' AND FiscalMonth <> '99' AND FiscalMonth <> '12'"
                ObjDs = gf_ExecuteDataset(strSql)
                With ObjDs
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                strSql = "DELETE FROM Trx_GeneralValue WHERE CompanyID = '" & gCompanyID _
                                    & "' AND Code = 'UNDEROVER' AND       FiscalYear = '" & sYear & "' AND FiscalMonth <> '99' AND FiscalMonth <> '12'"
                                gf_ExecuteDataset(strSql)
                            End If
                        End With
                    End If
                End With
            End If

            ' Runs the procedure chosen by the existence check, with all six parameters. After the
            ' call the method returns True.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcedure, ParamCompanyId _
                                          , ParamFiscalYear, ParamFiscalMonth, ParamCode _
                                          , ParamDescription, ParamAmount, Nothing)
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' retrieve the data by selected year and month
    ''' </summary>
    ''' <returns>boolean</returns>
    ''' <remarks>function call by gdYearType_SelectedChange</remarks>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String, Optional ByRef sRetType As String = "") As Boolean
        ' Loads the UNDEROVER row for sYear and sPeriod into the form. The cast on FiscalMonth
        ' lets sPeriod '3' match a stored '03'. At most the first matching row is used.
        Dim ObjDs As DataSet
        Dim sSql As String
        Try

            sSql = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE FiscalYear ='" & sYear _
                     & "' AND CAST(FiscalMonth AS INT)= '" & sPeriod _
                     & "' AND       Code ='UNDEROVER' AND CompanyID='" & gCompanyID & "'"
            ObjDs = gf_ExecuteDataset(sSql)
            With ObjDs.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.txtDescription.Text = .Rows(0).Item("Description")
                    inForm.txtPLBeforeTax.Text = .Rows(0).Item("Amount")
                    inForm.cmbYear.Text = .Rows(0).Item("FiscalYear")
                    ' In annual mode the period always shows 12, whatever month the row carries.
                    ' Otherwise the row's own FiscalMonth is shown.
                    If gTransactionYearType = "YEAR" Then
                        inForm.cmbPeriod.Text = CInt(12)
                    Else
                        inForm.cmbPeriod.Text = .Rows(0).Item("FiscalMonth")
                    End If
                Else
                    ' With no matching row only the amount is reset, to "0". The description keeps
                    ' whatever text it already had.
                    inForm.txtPLBeforeTax.Text = CInt(0)
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Performs no checks: the result is set to True on entry, so callers always proceed.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean

        Try
            gf_Validate = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function


    ''' <summary>
    ''' checking existing row number for selected year and period
    ''' </summary>
    ''' <returns>string of row number</returns>
    ''' <remarks>functioned called by btnSave_Click in form trxUnderOverprovision</remarks>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String) As String
        ' Returns the number of UNDEROVER rows for sYear and sPeriod as a string. It uses the same
        ' int-cast month match as the retrieve, so "1" means the period already has a value.
        Dim ObjDs As DataSet
        Dim sSql As String
        Try
            ' Starts from an empty string, which the row count overwrites once the query succeeds.
            gf_CheckRow = ""

            sSql = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE FiscalYear ='" & sYear _
                     & "' AND CAST(FiscalMonth as int)= '" & sPeriod _
                     & "' AND Code ='UNDEROVER' AND       CompanyID='" & gCompanyID & "'"

            ObjDs = gf_ExecuteDataset(sSql)
            gf_CheckRow = ObjDs.Tables(0).Rows.Count
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            ' After a reported error the result becomes "0", so a failed lookup reads the same as
            ' no existing row.
            gf_CheckRow = 0
        End Try
    End Function

    ''' <summary>
    ''' checking for save / delete permission 
    ''' </summary>
    ''' <param name="blnIsSave">true for save feature ; false for delete feature</param>
    ''' <returns>boolean</returns>
    ''' <remarks>Function called by btnSave_Click & btnDelete_Click in UnderOverProvision</remarks>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        ' Asks clsData for permission on the "SingleUnderOver" form key for the current
        ' UserGroupId. blnIsSave True checks save rights and False checks delete rights.
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("SingleUnderOver", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("SingleUnderOver", clsData.UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' An exception denies the action rather than allowing it.
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
