' Maintains capital allowance rate classes for the current company: it loads the rate grid and
' year list, fills the form with one class, validates input, and saves or deletes through stored
' procedures. Every query and parameter is scoped by the globals gCompanyID and, in most cases,
' gCurrentYear. Validation messages are shown through mdiMain.ErrorProvider. Saving and deleting
' do no checks of their own, so the caller runs gf_Validate and gf_ValidateUserSecurities before
' them. Both writes add an audit trail entry first and run the stored procedure only if that entry
' succeeds. The private description lookup supplies the stored class name used in the audit text.
Imports System.Data.SqlClient
Public Class clsCapitalAllowance
    Inherits clsData
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
    'Purpose        :   Intialize Default value when form load
    'Input          :   inform - as form
    'Output         :   Boolean
    Public Overloads Function gf_IntializeForm(ByRef inForm As FinDefTax.M_CapitalAllowance) As Boolean
        Try
            Dim MyDataset As DataSet


            ' The grid is bound to every rate column for the company and current year. The column
            ' names used below must exist in this result, or the lookups fail and the exception
            ' goes to the error handler.
            MyDataset = clsConnection.gf_ExecuteDataset("Select * From M_RateOfCapitalAllowance Where CompanyID = '" & gCompanyID & "' AND FiscalYear= '" & gCurrentYear & "'")
            inForm.dgCapitalAllowance.DataSource = MyDataset.Tables(0)
            inForm.dgCapitalAllowance.Refresh()
            ' ClassID and CompanyID stay in the bound table, so the row's key is still there, but
            ' the user does not see them.
            inForm.dgCapitalAllowance.Columns("ClassID").Visible = False
            inForm.dgCapitalAllowance.Columns("CompanyID").Visible = False
            inForm.dgCapitalAllowance.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgCapitalAllowance.Columns("Description").HeaderText = "Name of Class"
            inForm.dgCapitalAllowance.Columns("InitialAllowanceRate").HeaderText = "Initial Allowance Rate"
            inForm.dgCapitalAllowance.Columns("AnnualAllowanceRate").HeaderText = "Annual Allowance Rate"

            ' The variable is reused for the year list, while the grid stays bound to the first
            ' table.
            MyDataset.Dispose()
            MyDataset = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
            inForm.cmbFinancialYear.DropDownStyle = FMergeControl.FMerge_ComboBoxThm.DropDwonStyle.DropDownList
            inForm.cmbFinancialYear.DataSource = MyDataset.Tables(0)
            ' The year query returns a single column, so column 0 is both the display text and the
            ' value.
            inForm.cmbFinancialYear.DisplayMember = MyDataset.Tables(0).Columns(0).ToString()
            inForm.cmbFinancialYear.ValueMember = MyDataset.Tables(0).Columns(0).ToString()
            ' Preselects the session year. The year has to match a FiscalYear value in the list
            ' for an item to be chosen.
            inForm.cmbFinancialYear.SelectedValue = gCurrentYear
            ' Clears validation markers left over from earlier edits.
            mdiMain.ErrorProvider.Clear()

        Catch ex As Exception

            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Delete Record Data From Table M_RateOfCapitalAllowance
    ''' </summary>
    ''' <purpose>Delete Exist Data</purpose>
    Public Overloads Function gf_DeleteRecord(ByRef sClassID As String, ByRef sFormName As String) As Boolean
        Try
            Dim param1, param2, param3 As SqlParameter
            Dim sAuditTrialDelete As String
            Dim sStoreProcedureName As String
            Dim sMsg As String
            Dim sActionDelete As String
            sAuditTrialDelete = ""
            sMsg = ""
            sActionDelete = ""
            'Retrieve the original Description

            param1 = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            param2 = New SqlParameter("@ClassID", SqlDbType.NVarChar, 20)
            param3 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ' The description is read before the delete, because the row no longer exists
            ' afterwards. It becomes the audit record text.
            sAuditTrialDelete = gf_RetrieveRecord(sClassID)
            sStoreProcedureName = "Finproc_M_RateOfCapitalAllowanceDelete"
            param1.Value = gCompanyID
            param2.Value = sClassID
            param3.Value = gCurrentYear
            ' The audit entry is written first. If it fails, the delete is skipped and False is
            ' returned.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sAuditTrialDelete, "", "", "", "", sMsg, "Delete", False) = False Then
                Return False
            Else

                ' The procedure is keyed by company, class and current year. Its outcome is not
                ' inspected, so True only means that no exception was raised.
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedureName, param1, param2, param3)
                Return True

            End If
        Catch ex As Exception

            ' After the handler runs, the function returns the Boolean default, False.
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Save Record Data From Table M_RateOfCapitalAllowance
    ''' </summary>
    ''' <param name="inForm">Form Display</param>
    ''' <param name="sClassID">ID Class of Capital Allowance</param>
    ''' <purpose>
    ''' Insert or Update Record Data
    ''' </purpose>
    Public Overloads Function gf_SaveRecord(ByRef inForm As M_CapitalAllowance, ByRef sClassID As String) As Boolean
        Try
            Dim param1, param2, param3, param4, param5, param6, param7 As SqlParameter
            Dim sEvent As String
            Dim sStoreName As String
            Dim sDescription As String
            Dim msg As String

            sEvent = ""
            msg = ""
            sDescription = ""

            param1 = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            param2 = New SqlParameter("@ClassID", SqlDbType.NVarChar, 20)
            param3 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            param4 = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            param5 = New SqlParameter("@InitialAllowanceRate", SqlDbType.Float)
            param6 = New SqlParameter("@AnnualAllowanceRate", SqlDbType.Float)
            param7 = New SqlParameter("@ClassIDRet", SqlDbType.NVarChar, 20)

            'If ClassID is empty Insert New Record, else Update Record
            If sClassID = "" Then
                ' An empty ClassID means a new class. The insert receives an empty @ClassID, and
                ' @ClassIDRet is marked as output so the procedure can pass a class ID back
                ' through it.
                sStoreName = "Finproc_M_RateOfCapitalAllowanceInsert"
                param7.Direction = ParameterDirection.Output
                param2.Value = ""
                sEvent = "Insert"
            Else
                ' For an update, the stored name is compared with the textbox. Renaming "Plant" to
                ' "Plant and Machinery" gives msg = Name of class has been change from "Plant" to
                ' "Plant and Machinery". If the name is unchanged, msg stays empty.
                sDescription = gf_RetrieveRecord(sClassID)
                If sDescription <> inForm.txtNameOfClass.Text Then
                    msg = "Name of class has been change from """ + sDescription.ToString() + """ to """ + inForm.txtNameOfClass.Text.ToString() + """"
                End If
                sStoreName = "Finproc_M_RateOfCapitalAllowanceUpdate"
                param2.Value = sClassID
                sEvent = "Update"
            End If
            param1.Value = gCompanyID
            param3.Value = gCurrentYear
            param4.Value = inForm.txtNameOfClass.Text
            ' The rates pass through the same IsDBNumberNull conversion that gf_Validate
            ' range-checks, so the saved values are the ones that were validated.
            param5.Value = clsExtended.IsDBNumberNull(inForm.txtIARate.Text)
            param6.Value = clsExtended.IsDBNumberNull(inForm.txtAARate.Text)


            ' The audit entry records the new description and, for updates, the rename message. If
            ' the entry fails, nothing is saved.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", param4.Value, "", "", "", "", msg, sEvent, False) = False Then
                Return False

            Else
                ' IIf passes the output parameter only for inserts. For updates, Nothing takes its
                ' place in the argument list.
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreName, param1, param2, param3, param4, param5, param6, IIf(sClassID = "", param7, Nothing))
                Return True
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve Data From Table M_RateOfCapitalAllowance
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String) As String
        Dim sDes As String
        Try
            Dim sSQLString As String
            Dim MyDataset As DataSet
            sDes = ""
            MyDataset = New DataSet
            ' The description is looked up by company and ClassID only, with no fiscal year
            ' filter. Single quotes in the ID are doubled so the SQL literal stays intact.
            sSQLString = "SELECT Description FROM M_RateOfCapitalAllowance WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND ClassID = '" + Replace(sFinCode, "'", "''") + "'"
            MyDataset = clsConnection.gf_ExecuteDataset(sSQLString)
            With MyDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is used. When no row matches, the result stays an
                            ' empty string.
                            sDes = .Rows(0)("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Any failure also yields an empty string and shows no error. During an update, that
            ' would make the rename message read from "" to the new name.
            sDes = ""
        End Try
        Return sDes
    End Function
    ''' <summary>
    ''' Retrieve Data From Table M_RateOfCapitalAllowance
    ''' </summary>
    ''' <param name="inForm">Form Display</param>
    ''' <param name="sClassID">ID Class Of Capital Allowance</param>
    ''' <returns>True - False</returns>
    ''' <purpose>Show Data Record</purpose>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As M_CapitalAllowance, ByRef sClassID As String) As Boolean
        Try
            Dim sSQLString As String
            Dim MyDataset As DataSet

            ' The class is loaded by ClassID and company without a year filter, matching the
            ' private description lookup.
            sSQLString = "SELECT * FROM M_RateOfCapitalAllowance WITH (NOLOCK) WHERE ClassID= '" + Replace(sClassID, "'", "''") + "' AND CompanyID = '" & gCompanyID & "'"
            MyDataset = clsConnection.gf_ExecuteDataset(sSQLString)
            ' When no row is found, the form fields keep whatever they already held.
            If MyDataset.Tables(0).Rows.Count > 0 Then
                With MyDataset.Tables(0).Rows(0)
                    inForm.txtNameOfClass.Text = .Item("Description")
                    ' The rate values are converted implicitly to text. A null column raises an
                    ' exception, which the handler reports, and any later fields are left
                    ' unfilled.
                    inForm.txtIARate.Text = .Item("InitialAllowanceRate")
                    inForm.txtAARate.Text = .Item("AnnualAllowanceRate")
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Validate Record
    ''' </summary>
    ''' <param name="inForm">Form Display</param>
    ''' <param name="bIsDelete">Deleting or not</param>
    ''' <param name="sClassID">ID Class of Capital Allowance</param>
    ''' <returns>True = OK, False = Error</returns>
    ''' <purpose>
    ''' Check Logic Before Save Or Delete
    ''' </purpose>
    Public Overloads Function gf_Validate(ByRef inForm As M_CapitalAllowance, ByRef bIsDelete As Boolean, ByRef sClassID As String) As Boolean
        Dim sSql As String
        Dim MyDataset As DataSet
        Dim sDes As String
        Try
            ' The result starts as True. Each check that fails sets a message on its control and
            ' returns False at once, so at most one message is shown.
            gf_Validate = True
            mdiMain.ErrorProvider.Clear()
            MyDataset = New DataSet
            'If Insert or Update
            If bIsDelete = False Then

                'Class Name  must enter
                If inForm.txtNameOfClass.Text = "" Then
                    mdiMain.ErrorProvider.SetError(inForm.txtNameOfClass, clsError.resourcesError.GetString("RateClass"))
                    Return False
                End If

                'Initial Allowance must be in 0 <= Allowance <= 100
                If clsExtended.IsDBNumberNull(inForm.txtIARate.Text) < 0 Or clsExtended.IsDBNumberNull(inForm.txtIARate.Text) > 100 Then
                    mdiMain.ErrorProvider.SetError(inForm.txtIARate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                'Annual Allowance must be in 0 <= Allowance <= 100
                If clsExtended.IsDBNumberNull(inForm.txtAARate.Text) < 0 Or clsExtended.IsDBNumberNull(inForm.txtAARate.Text) > 100 Then
                    mdiMain.ErrorProvider.SetError(inForm.txtAARate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                ' Duplicate Class of Capital Allowance

                sDes = inForm.txtNameOfClass.Text
                ' The duplicate check matches the description across the whole company, not per
                ' year.
                sSql = "SELECT * FROM M_RateOfCapitalAllowance WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Description = '" & sDes.Replace("'", "''") & "' "
                ' On update, the class's own row is excluded, so saving a class under its
                ' unchanged name does not count as a duplicate of itself.
                If sClassID <> "" Then
                    sSql = sSql + "AND ClassID <> '" & Replace(sClassID, "'", "''") & "'"
                End If
                MyDataset = clsConnection.gf_ExecuteDataset(sSql)
                With MyDataset
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                mdiMain.ErrorProvider.SetError(inForm.txtNameOfClass, clsError.resourcesError.GetString("RateClassDuplicate"))
                                Return False
                            End If
                        End With
                    End If
                End With
            Else
                'Check Dependencices
                If sClassID <> "" Then
                    ' A delete is refused while any Trx_CapitalAllowance_Detail row refers to the
                    ' class. With an empty sClassID, no check runs and True is returned.
                    sSql = "SELECT * FROM Trx_CapitalAllowance_Detail WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND ClassID = '" & Replace(sClassID, "'", "''") & "'"
                    MyDataset = clsConnection.gf_ExecuteDataset(sSql)
                    With MyDataset
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    mdiMain.ErrorProvider.SetError(inForm.txtNameOfClass, clsError.resourcesError.GetString("DataDependencies"))
                                    Return False
                                End If
                            End With
                        End If
                    End With
                End If
            End If

            Return gf_Validate
        Catch ex As Exception
            ' Exceptions are passed to the handler with False and the validation fails.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Validate Menu
    ''' </summary>
    ''' <param name="blnIsSave">True to check saving, False to check deleting</param>
    ''' <returns>True=OK, False =Error</returns>
    ''' <purpose>
    ''' Check Allow Save, Delete
    ''' </purpose>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            ' Both branches check permissions on the form key "RatesCA" for the current
            ' UserGroupId. True checks save and update rights, and False checks delete rights.
            If blnIsSave Then
                'Check Save, Update
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("RatesCA", UserGroupId)
            Else
                'Check Delete
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("RatesCA", UserGroupId)
            End If
        Catch ex As Exception
            ' Any exception while checking permissions denies the action.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
            Exit Function
        End Try
    End Function
End Class
