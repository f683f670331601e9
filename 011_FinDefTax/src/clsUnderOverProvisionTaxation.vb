' Keeps under/over provision taxation entries, which are rows of Trx_UnderOverProvision with
' GroupType 'PROVISIONTAXATION', and drives a form passed in late-bound as Object.
' gf_IntializeForm fills the grid and the year and period lists. gf_RetrieveRecord and
' gf_RetrieveRecordPeriodChanged copy one stored entry into the amount and remarks boxes.
' gf_SaveRecord asks gf_CheckTransID whether an entry exists for the chosen period, then runs the
' insert or update procedure; gf_DeleteRecord runs the delete procedure, and both write the audit
' entry first. Every method here that has a body sends exceptions to gclsError.gf_ErrorHandler,
' and all of them rely on the form's control names.
Imports DrateTix.clsExtended
Imports DrateTix.clsError
Imports DrateTix.clsConnection

Public Class clsUnderOverProvisionTaxation
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides below have empty bodies, so they return False, or Nothing for
    ''' the DataSet one; the work is done by the overloads that take the form.
    ''' </summary>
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


    ''' <summary>
    ''' Accepts every form, because the Try holds only Return True.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean

        Try

            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Try
            ' The one DataSet variable serves three queries in turn and is disposed after each one
            ' is bound.
            Dim ds As DataSet
            Dim strSQL As String

            ' Month 99 rows are left out of the grid. Sorting on the integer cast orders periods
            ' numerically, so "10" comes after "9" and not after "1" as plain text ordering would
            ' place it.
            strSQL = "SELECT TrxID, CompanyID, FiscalYear, FiscalMonth, GroupType, Description, Amount " & _
                     "FROM Trx_UnderOverProvision " & _
                     "WITH (NOLOCK) " & _
                     "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' " & _
                     "AND FiscalYear='" & Replace(gCurrentYear, "'", "''") & "' " & _
                     "AND       GroupType='PROVISIONTAXATION' " & _
                     "AND CAST(FiscalMonth as int)<> '99' " & _
                     "ORDER BY CAST(FiscalMonth as int)"


            ds = gf_ExecuteDataset(strSQL)
            inForm.dgUnderOverProvision.DataSource = ds.Tables(0)
            inForm.dgUnderOverProvision.Refresh()

            ' These names must match the columns of the SELECT above, because a missing one fails
            ' here and ends in the Catch.
            inForm.dgUnderOverProvision.Columns("TrxID").Visible = False
            inForm.dgUnderOverProvision.Columns("CompanyID").Visible = False
            inForm.dgUnderOverProvision.Columns("GroupType").Visible = False

            inForm.dgUnderOverProvision.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgUnderOverProvision.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgUnderOverProvision.Columns("Description").HeaderText = "Remarks"
            inForm.dgUnderOverProvision.Columns("Amount").HeaderText = "Under / (Over) Provision"

            ds.Dispose()

            ' Every year of the company is listed, and the value and display both use the first
            ' column, FiscalYear.
            ds = gf_ExecuteDataset("Select FiscalYear From M_Year " & _
                                   "Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = ds.Tables(0)
            inForm.cmbYear.DisplayMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = ds.Tables(0).Columns(0).ToString
            ' This picks the current year when it is in the list.
            inForm.cmbYear.SelectedValue = gCurrentYear 'Set for default
            ds.Dispose()

            ' The periods are those of gCurrentYear, even if the user later selects another year.
            ds = gf_ExecuteDataset("Select FiscalMonth From M_Period " & _
                                   "Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' " & _
                                   "AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "'" & _
                                   "Order by CAST(FiscalMonth AS int)")

            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = ds.Tables(0)
            inForm.cmbPeriod.DisplayMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = ds.Tables(0).Columns(0).ToString

            ' In "YEAR" mode the user cannot see or choose a period, so the combo is set to
            ' whatever retrieveMaxPeriod("") returns, and saves go to that period.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = retrieveMaxPeriod("")
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)


        End Try


    End Function

    ''' <summary>
    ''' Loads one entry by company, current year, numeric month and TrxID. If no row matches, the
    ''' form keeps whatever values it already showed.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, _
                                        ByVal TransID As Integer, _
                                        ByVal sMonth As String) As Boolean


        Try
            Dim ds As DataSet
            Dim dt As DataTable
            Dim strSQL As String = ""

            strSQL = "SELECT CompanyID, FiscalYear, FiscalMonth, Amount,Description " & _
                     "FROM Trx_UnderOverProvision " & _
                     "WITH (NOLOCK) " & _
                     "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' " & _
                     "AND       FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' " & _
                     "AND       CAST(FiscalMonth as int)='" & Replace(sMonth, "'", "''") & "' " & _
                     "AND       TrxID='" & TransID & "' " & _
                     "AND GroupType='PROVISIONTAXATION' "

            ds = gf_ExecuteDataset(strSQL)
            dt = ds.Tables(0)


            ' Only the first row is used. The TrxID filter makes at most one row the expected
            ' case.
            If dt.Rows.Count > 0 Then
                inForm.cmbYear.Text = dt.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.Text = dt.Rows(0).Item("FiscalMonth")
                inForm.txtAmount.Text = dt.Rows(0).Item("Amount")
                inForm.txtRemarks.Text = dt.Rows(0).Item("Description")

            End If
            dt = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' TransID is ByRef and is overwritten with the looked-up ID, so the caller gets back the ID
    ''' that was used.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef TransID As String) As Boolean

        Try
            'Declarations
            Dim pCompanyID As SqlClient.SqlParameter
            Dim pTransID As SqlClient.SqlParameter
            Dim pFiscalYear As SqlClient.SqlParameter
            Dim pFiscalMonth As SqlClient.SqlParameter
            Dim pGroupType As SqlClient.SqlParameter
            Dim pAmount As SqlClient.SqlParameter
            Dim pDescription As SqlClient.SqlParameter


            Dim sStoreProc As String

            ' The lookup uses the period's SelectedValue, while the value saved below comes from
            ' the period's Text.
            TransID = gf_CheckTransID(inForm, inForm.cmbPeriod.SelectedValue)

            Dim Result As String = ""

            'Initialise Parameters
            pTransID = New SqlClient.SqlParameter("@TrxID", SqlDbType.Int, 20)
            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ' The month parameter holds two characters, enough for periods up to "99".
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            pGroupType = New SqlClient.SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
            pAmount = New SqlClient.SqlParameter("@Amount", SqlDbType.NVarChar, 20)
            pDescription = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)

            'Assign Value to parameter
            If TransID = "0" Then ' If ID <> nothing then update else insert
                sStoreProc = "Finproc_Trx_UnderOverProvisionInsert"
                pTransID.Value = CInt(TransID)
                Result = "Insert"
            Else
                sStoreProc = "Finproc_Trx_UnderOverProvisionUpdate"
                pTransID.Value = CInt(TransID)
                Result = "Update"
            End If

            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = inForm.cmbYear.Text
            pFiscalMonth.Value = inForm.cmbPeriod.Text
            pGroupType.Value = "PROVISIONTAXATION"
            ' The amount goes through IsDBNumberNull and is sent as text of up to 20 characters.
            pAmount.Value = IsDBNumberNull(inForm.txtAmount.Text)
            pDescription.Value = inForm.txtRemarks.Text


            With inForm
                ' The audit call comes first and its action is "Insert" or "Update". If it reports
                ' failure, the method returns False before the stored procedure is run.
                If Not gf_AuditTrialInsert(.Name, "", "", "", "", "", "", "", "", "", pFiscalYear.Value, pFiscalMonth.Value, "", Result, Nothing) Then
                    Return False
                End If

                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProc, _
                                                               pTransID, _
                                                               pCompanyID, _
                                                               pFiscalYear, _
                                                               pFiscalMonth, _
                                                               pGroupType, _
                                                               pAmount, _
                                                               pDescription, _
                                                               Nothing)

            End With

            Return True


        Catch ex As Exception
            ' After the handler runs, the function falls through to its default result, False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the save path, year and month come from the combos' SelectedValue and not from their
    ''' Text.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object, _
                                  ByVal TransID As Integer, _
                                  ByVal sFPeriod As Integer) As Boolean

        Try
            Dim pTransID As SqlClient.SqlParameter
            Dim pCompanyID As SqlClient.SqlParameter
            Dim pFiscalYear As SqlClient.SqlParameter
            Dim pFiscalMonth As SqlClient.SqlParameter
            Dim sStoreProc As String

            'Initialise Parameters
            pTransID = New SqlClient.SqlParameter("@TrxID", SqlDbType.Int)
            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sStoreProc = "Finproc_Trx_UnderOverProvisionDelete"

            'Assign value to parameters
            pTransID.Value = TransID
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = inForm.cmbYear.SelectedValue
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

            With inForm
                ' As in saving, a failed audit insert returns False and the delete procedure is
                ' never run.
                If Not gf_AuditTrialInsert(.Name, "", "", "", "", "", "", "", "", "", pFiscalYear.Value, pFiscalMonth.Value, "", "Delete", Nothing) Then
                    Return False
                End If

                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProc, pTransID, pCompanyID, pFiscalYear, pFiscalMonth)

            End With

            Return True

        Catch ex As Exception
            ' Exceptions end here and give the default result, False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads the entry for a given year and month into the amount and remarks boxes. With sRetType
    ''' "NextPeriod" it first moves the period combo forward and then uses the combo's new value in
    ''' place of sFMonth.
    ''' </summary>
    Public Function gf_RetrieveRecordPeriodChanged(ByRef inForm As Object, ByVal sFYear As String, _
                                                  ByVal sFMonth As Integer, _
                                                  Optional ByRef sRetType As String = "") As Boolean
        Dim ds As DataSet
        Dim dt As DataTable
        Dim strSQL As String

        Try
            'If period is retrieved get the remark and current fiscal period for next period
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                ' If the combo has no selection, CInt(Nothing) gives 0, so no row matches and the
                ' fields reset below.
                sFMonth = CInt(inForm.cmbPeriod.SelectedValue)
            End If

            strSQL = "SELECT CompanyID, FiscalYear, FiscalMonth, Amount,Description " & _
                     "FROM Trx_UnderOverProvision " & _
                     "WITH (NOLOCK) " & _
                     "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' " & _
                     "AND FiscalYear ='" & Replace(sFYear, "'", "''") & "' " & _
                     "AND CAST(FiscalMonth as int)='" & sFMonth & "' " & _
                     "AND GroupType='PROVISIONTAXATION' "

            ds = gf_ExecuteDataset(strSQL)
            dt = ds.Tables(0)

            If dt.Rows.Count > 0 Then
                inForm.cmbYear.Text = dt.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.Text = dt.Rows(0).Item("FiscalMonth")
                inForm.txtAmount.Text = dt.Rows(0).Item("Amount")
                inForm.txtRemarks.Text = dt.Rows(0).Item("Description")
            Else
                inForm.txtAmount.Text = 0
                inForm.txtRemarks.Text = ""
            End If
            dt = Nothing


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects the period after the highest stored month for the year in cmbYear. For example, with
    ''' months 1 to 4 stored and a max period of "12", period 5 is selected; with month 12 stored it
    ''' stays on 12.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim ds As DataSet
        Dim dt As DataTable
        Dim strSQL As String
        Dim sFMonthC As String
        Dim sFMonthA As String
        Dim sMaxPeriod As String

        Try
            'Set the period where the flag is set to 99
            sMaxPeriod = retrieveMaxPeriod("")

            'Retrieve max period based on calendar period
            strSQL = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth " & _
                     "FROM Trx_UnderOverProvision " & _
                     "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' " & _
                     "AND FiscalYear ='" & Replace(inform.cmbYear.Text, "'", "''") & "' " & _
                     "AND GroupType='PROVISIONTAXATION' "

            ds = gf_ExecuteDataset(strSQL)
            sFMonthC = inform.cmbPeriod.SelectedValue

            dt = ds.Tables(0)

            If dt.Rows.Count > 0 Then
                ' When the year has no entries, MAX returns NULL and the current selection is left
                ' as it is.
                If Not IsDBNull(dt.Rows(0).Item("MaxMonth")) Then
                    sFMonthA = dt.Rows(0).Item("MaxMonth")
                    ' The stored maximum and sMaxPeriod are compared as strings.
                    If sFMonthA <> sMaxPeriod Then
                        sFMonthC = CInt(sFMonthA) + 1
                        inform.cmbPeriod.SelectedValue = sFMonthC
                    Else
                        inform.cmbPeriod.SelectedValue = sFMonthA
                    End If
                End If
            End If
            dt = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    'Function to check if transaction already exist
    Public Function gf_CheckTransID(ByRef inForm As Object, ByVal sMonth As String) As String
        Dim ds As DataSet
        Dim dt As DataTable
        Dim strSQL As String
        Dim sTransVal As String


        Try
            strSQL = "SELECT TrxID " & _
                                "FROM Trx_UnderOverProvision " & _
                                "WITH (NOLOCK) " & _
                                "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' " & _
                                "AND       FiscalYear ='" & Replace(inForm.cmbYear.Text, "'", "''") & "' " & _
                                "AND       CAST(FiscalMonth as int)='" & Replace(sMonth, "'", "''") & "' " & _
                                "AND GroupType='PROVISIONTAXATION' "

            ds = gf_ExecuteDataset(strSQL)
            dt = ds.Tables(0)


            If dt.Rows.Count > 0 Then
                sTransVal = dt.Rows(0).Item("TrxID")
            Else
                ' The integer 0 becomes the string "0", which is the value gf_SaveRecord tests to
                ' choose insert.
                sTransVal = 0
            End If
            dt = Nothing

            Return sTransVal

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            ' A failed lookup also returns "0", so gf_SaveRecord would then take the insert path.
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave chooses the check: True checks the save right and False checks the delete right,
    ''' both for the "SingleUnderOver" form and the user's group. blnIsSave is never changed,
    ''' despite being ByRef.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("SingleUnderOver", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("SingleUnderOver", clsData.UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            ' Any exception denies the action.
            gf_ValidateUserSecurities = False
        End Try

    End Function


End Class
