Imports System.Data.SqlClient
''' <summary>
''' Every form-based method here reaches controls through a late-bound Object. The passed form must
''' expose the controls named in the code, such as dgDefferedTaxAssets, cmbYear, cmbPeriod and the
''' amount text boxes, or the call fails at run time.
''' </summary>
Public Class clsDefferedTaxAssets
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides have empty bodies and so return False. The overloads below that
    ''' take the form do the actual work.
    ''' </summary>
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
    ''' Loads the grid and both pickers. It never sets a return value, so it returns False even when
    ''' it succeeds. Any exception goes to gclsError with True as the second argument.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Try
            Dim ds As DataSet
            Dim sSQL As String


            ' Selects rows for the current company and gCurrentYear, leaves out period 99, and
            ' sorts numerically so that "10" comes after "9" rather than after "1".
            sSQL = "SELECT * FROM Trx_DefferedTaxAssets WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND CAST(FiscalMonth as int)<> '99' AND       FiscalYear='" & gCurrentYear & "'ORDER BY CAST(FiscalMonth as int)"

            ds = gf_ExecuteDataset(sSQL)
            inForm.dgDefferedTaxAssets.DataSource = ds.Tables(0)
            inForm.dgDefferedTaxAssets.Refresh()
            ' These lookups by name need the query to return these exact columns. A missing column
            ' throws, and the Catch below reports it.
            inForm.dgDefferedTaxAssets.Columns("CompanyID").Visible = False
            inForm.dgDefferedTaxAssets.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgDefferedTaxAssets.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgDefferedTaxAssets.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
            inForm.dgDefferedTaxAssets.Columns("CurrentAmount").HeaderText = "Current Amount"
            ds.Dispose()
            ' The year list holds every fiscal year of the company, while the grid above and the
            ' period list below use gCurrentYear. Selecting gCurrentYear here keeps all three
            ' consistent when the form opens.
            ds = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = ds.Tables(0)
            inForm.cmbYear.DisplayMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbYear.SelectedValue = gCurrentYear
            ds.Dispose()

            ds = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = ds.Tables(0)
            inForm.cmbPeriod.DisplayMember = ds.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = ds.Tables(0).Columns(0).ToString
            ' In whole-year mode the period is fixed to the value retrieveMaxPeriod returns and is
            ' then hidden, so later saves and retrievals use that single period.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Text = retrieveMaxPeriod("")
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Calls the computation procedure with the company, the year chosen in cmbYear and sMonthID,
    ''' then shows its four output amounts and three derived totals. With "NextPeriod" it first
    ''' moves cmbPeriod and writes the chosen period back into sMonthID through ByRef.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sMonthID As String, Optional ByVal sRetType As String = "") As Boolean
        Try
            Dim sprmCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim sprmYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim sprmPeriod As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim sprmHistoricalAdjustment As New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            Dim sprmCurrentAmount As New SqlParameter("@CurrentAmount", SqlDbType.Float)
            Dim sprmBfCurrentAmount As New SqlParameter("@BfCurrentAmount", SqlDbType.Float)
            Dim sprmBalanceBf As New SqlParameter("@BalanceBf", SqlDbType.Float)
            Dim strMessage As String
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sMonthID = inForm.cmbPeriod.SelectedValue
            End If
            strMessage = "Finproc_Trx_DefferedTaxAssets_Computation"

            'Assigning Value
            sprmCompanyID.Value = gCompanyID
            sprmYear.Value = inForm.cmbYear.SelectedValue
            sprmPeriod.Value = sMonthID

            ' Only the first three parameters are inputs. The four amounts come back as outputs
            ' once the procedure returns.
            sprmHistoricalAdjustment.Direction = ParameterDirection.Output
            sprmCurrentAmount.Direction = ParameterDirection.Output
            sprmBfCurrentAmount.Direction = ParameterDirection.Output
            sprmBalanceBf.Direction = ParameterDirection.Output
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strMessage, sprmCompanyID, sprmYear, sprmPeriod, sprmHistoricalAdjustment, sprmCurrentAmount, sprmBfCurrentAmount, sprmBalanceBf)
            ' The fields are zeroed before being filled. If a later assignment throws, fields not
            ' yet reached show 0 rather than the previous period's figures.
            InitializeValue(inForm)
            inForm.cmbPeriod.SelectedValue = sMonthID
            inForm.txtBalBF.Text = sprmBalanceBf.Value
            inForm.txtHistoricalAdjustment.Text = sprmHistoricalAdjustment.Value
            inForm.txtBFCurrent.Text = sprmBfCurrentAmount.Value
            inForm.txtCurrent.Text = sprmCurrentAmount.Value
            ' Example: BalBF 100, HistoricalAdjustment 20, BFCurrent 30 and Current 5 give
            ' TotCurrent 35, GroupTot1 120 and GroupTot2 155. GroupTot2 must be computed last
            ' because it reads the text of the other two totals.
            inForm.txtTotCurrent.Text = (CDbl(inForm.txtCurrent.Text) + CDbl(inForm.txtBFCurrent.Text))
            inForm.txtGroupTot1.Text = (CDbl(inForm.txtBalBF.Text) + CDbl(inForm.txtHistoricalAdjustment.Text))
            inForm.txtGroupTot2.Text = (CDbl(inForm.txtGroupTot1.Text) + CDbl(inForm.txtTotCurrent.Text))
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Works as an upsert. If a row exists for the company, gCurrentYear and the selected period,
    ''' the update procedure runs; otherwise the insert procedure runs. There is no Try block here,
    ''' so errors reach the caller.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef MonthID As String) As Boolean
        Dim dstemp As DataSet

        Dim sProcName As String
        Dim sprmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sprmYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sprmMonth As New SqlParameter("@FiscalMonth", SqlDbType.Int)
        Dim sprmHistoricalAdjustment As New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        Dim sprmCurrentAmount As New SqlParameter("@CurrentAmount", SqlDbType.NVarChar, 20)
        Dim MstrChangeType As String
        Dim strSQL As String = ""


        MstrChangeType = ""

        ' The year comes from gCurrentYear, not from cmbYear, while the delete path reads cmbYear.
        strSQL = "SELECT CompanyID, FiscalYear, FiscalMonth from Trx_DefferedTaxAssets Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth as int)='" & inForm.cmbPeriod.SelectedValue & "'"
        dstemp = gf_ExecuteDataset(strSQL)

        With dstemp.Tables(0)
            If (.Rows.Count > 0) Then
                sProcName = "Finproc_Trx_DefferedTaxAssetsUpdate"
                MstrChangeType = "Update"
            Else
                sProcName = "Finproc_Trx_DefferedTaxAssetsInsert"
                MstrChangeType = "Insert"
            End If
        End With

        sprmCompanyID.Value = gCompanyID
        sprmYear.Value = gCurrentYear
        sprmMonth.Value = inForm.cmbPeriod.SelectedValue
        sprmHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtHistoricalAdjustment.Text)
        sprmCurrentAmount.Value = IsDBNumberNull(inForm.txtCurrent.Text)
        ' The audit entry is written first, and if it reports False the method returns before
        ' anything is saved. MstrChangeType records whether this save is an Update or an Insert.
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", sprmYear.Value, sprmMonth.Value, "", MstrChangeType, False) Then
            Return False
        End If

        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, sprmCompanyID, sprmYear, sprmMonth, sprmHistoricalAdjustment, sprmCurrentAmount)
        ' Returns True once the procedure call comes back without throwing.
        Return True

    End Function

    ''' <summary>
    ''' Deletes the row for the company, the year in cmbYear and the period in cmbPeriod, after
    ''' first writing a "Delete" audit entry. A False from the audit stops the delete.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Dim sprmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sprmYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sprmMonth As New SqlParameter("@FiscalMonth", SqlDbType.Int)

        Dim sProcName As String

        sProcName = "Finproc_Trx_DefferedTaxAssetsDelete"

        'Assigning Value
        sprmCompanyID.Value = gCompanyID
        sprmYear.Value = inForm.cmbYear.SelectedValue
        sprmMonth.Value = inForm.cmbPeriod.SelectedValue

        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", sprmYear.Value, sprmMonth.Value, "", "Delete", False) Then
            Return False
        End If

        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, sprmCompanyID, sprmYear, sprmMonth)
        Return True
    End Function

    ''' <summary>
    ''' Performs no checks and returns True.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Used by gf_RetrieveRecord to reset all seven amount fields to "0" before writing the
    ''' procedure's results.
    ''' </summary>
    Private Sub InitializeValue(ByRef inForm As Object)
        inForm.txtBalBF.Text = "0"
        inForm.txtHistoricalAdjustment.Text = "0"
        inForm.txtBFCurrent.Text = "0"
        inForm.txtCurrent.Text = "0"
        inForm.txtTotCurrent.Text = "0"
        inForm.txtGroupTot1.Text = "0"
        inForm.txtGroupTot2.Text = "0"
    End Sub

    ''' <summary>
    ''' Picks the period to key next: the period after the highest one saved for gCurrentYear, or
    ''' the last period itself once that one has been saved. Example: saved up to 5 with a maximum
    ''' period of 12 selects 6, while saved up to 12 keeps 12. With no saved rows, MAX returns NULL
    ''' and cmbPeriod is left unchanged.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim sSql As DataSet
        Dim sMaxPeriod As String
        Dim sQuerySQL As Object
        Dim sFirstValueCmbPeriod As String
        Dim sMonthCmbPeriod As String
        Try
            sMaxPeriod = retrieveMaxPeriod("")
            sQuerySQL = "select MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_DefferedTaxAssets WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"
            sSql = gf_ExecuteDataset(sQuerySQL)
            sFirstValueCmbPeriod = CStr(inform.cmbPeriod.SelectedValue)
            With sSql.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sMonthCmbPeriod = CStr(.Rows(0).Item("MaxMonth"))
                        'To increase the value to find the period that already been key in before
                        If Not sMonthCmbPeriod = sMaxPeriod Then
                            sFirstValueCmbPeriod = CStr(CInt(sMonthCmbPeriod) + 1)
                            inform.cmbPeriod.SelectedValue = sFirstValueCmbPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = sMonthCmbPeriod
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows exist for the company, gCurrentYear and sMonthID, so the caller can
    ''' tell whether the period is already saved. It also returns 0 when the query fails.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sMonthID As String) As Integer
        Try
            Dim ds As DataSet
            Dim sSQL As String

            sSQL = "SELECT * FROM Trx_DefferedTaxAssets WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND       CAST(FiscalMonth as int)='" & sMonthID & "' "

            ds = gf_ExecuteDataset(sSQL)
            gf_CheckRow = ds.Tables(0).Rows.Count
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' To Validate User Security.
    ''' </summary>
    ''' <param name="blnIsSave">
    ''' "True" if saving the record else "False".
    ''' </param>
    ''' <returns>Boolean</returns>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            'Initialize the function to be true.
            gf_ValidateUserSecurities = True

            ' Save and delete rights are both checked under the form key "SingleAssetEquity" for
            ' the current UserGroupId. Any exception returns False, which denies the action.
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleAssetEquity", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleAssetEquity", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function
End Class
