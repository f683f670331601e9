Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.Office.Interop

''' <summary>
''' Loads, saves, deletes and totals per-period tax written-down figures for the company in
''' gCompanyID and the year in gCurrentYear, and shows them on a Trx_TaxWrittenDown form. Each
''' period is stored as rows in Trx_TaxWrittenDown that differ by DataType: one EXPENDITURE row and
''' one RESIDUAL row.
''' </summary>
Public Class clsTaxWrittenDown
    Inherits clsData

#Region " Declaration"

#End Region
#Region "Shared Function"

    ''' <summary>
    ''' The parameterless overrides only satisfy the clsData contract. The form goes through the
    ''' overloads further down, which take the form or a period instead, so these return their
    ''' type's default value.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function
#End Region

    ''' <summary>
    ''' Fills the grid, the year and period combos, and then the brought-forward figures for the
    ''' selected period. The combos must be bound before RetrieveBF and RetrieveSum run, because
    ''' both of them read cmbPeriod.SelectedValue.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Trx_TaxWrittenDown) As Boolean
        Try

            Dim dsTaxWrittenDown As DataSet
            Dim strSQL As String

            ' Grid rows are the EXPENDITURE rows of the current year, and each one gets the
            ' RESIDUAL figures of the same FiscalMonth as extra R-prefixed columns from correlated
            ' scalar subqueries. A period with no RESIDUAL row shows NULL there, and SQL Server
            ' raises an error if a period has more than one. Period 99 is left out on both sides.
            ' Ordering by CAST puts "10" after "9" rather than after "1".
            strSQL = "SELECT *, (SELECT DataType FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "' AND  R.FiscalYear= '" & gCurrentYear & "' ) As RDataType," & _
                     "(SELECT HistoricalAdjustment FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "'  AND  R.FiscalYear= '" & gCurrentYear & "' ) As RHistoricalAdjustment," & _
                     "(SELECT Additions FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "'  AND  R.FiscalYear= '" & gCurrentYear & "' ) As RAdditions, " & _
                     "(SELECT Disposal FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "' AND  R.FiscalYear= '" & gCurrentYear & "'  ) As RDisposal," & _
                     "(SELECT InitialAllowance FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "'  AND  R.FiscalYear= '" & gCurrentYear & "' ) As RInitialAllowance," & _
                     "(SELECT AnnualAllowance FROM Trx_TaxWrittenDown as R WHERE R.DataType='RESIDUAL' AND CAST(R.FiscalMonth AS int)<>'99' AND A.FiscalMonth = R.FiscalMonth AND R.CompanyID='" & gCompanyID & "'  AND  R.FiscalYear= '" & gCurrentYear & "' ) As RAnnualAllowance From Trx_TaxWrittenDown AS A Where A.CompanyID = '" & gCompanyID & "' AND A.FiscalYear= '" & gCurrentYear & "' AND A.DataType='EXPENDITURE' AND CAST(A.FiscalMonth AS int)<> '99' ORDER BY Cast(A.FiscalMonth as int)"

            dsTaxWrittenDown = clsConnection.gf_ExecuteDataset(strSQL)
            inForm.dgTaxWrittenDown.DataSource = dsTaxWrittenDown.Tables(0)
            inForm.dgTaxWrittenDown.Refresh()
            ' Expenditure columns are captioned QE and the matching residual subquery columns RE,
            ' so one grid row shows both data types for a period.
            inForm.dgTaxWrittenDown.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgTaxWrittenDown.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgTaxWrittenDown.Columns("HistoricalAdjustment").HeaderText = "QE Historical Adjustment"
            inForm.dgTaxWrittenDown.Columns("Additions").HeaderText = "QE Additions"
            inForm.dgTaxWrittenDown.Columns("Disposal").HeaderText = "QE Disposal"



            inForm.dgTaxWrittenDown.Columns("RHistoricalAdjustment").HeaderText = "RE Historical Adjustment"
            inForm.dgTaxWrittenDown.Columns("RDisposal").HeaderText = "RE Disposal"
            inForm.dgTaxWrittenDown.Columns("RInitialAllowance").HeaderText = "RE Initial Allowance"
            inForm.dgTaxWrittenDown.Columns("RAnnualAllowance").HeaderText = "RE Annual Allowance"
            ' CompanyID and DataType are fixed by the WHERE clause. Expenditure InitialAllowance
            ' and AnnualAllowance are always saved as "0" by gf_SaveRecord, so they are hidden.
            ' RDataType can only hold RESIDUAL or NULL.
            inForm.dgTaxWrittenDown.Columns("CompanyID").Visible = False
            inForm.dgTaxWrittenDown.Columns("DataType").Visible = False
            inForm.dgTaxWrittenDown.Columns("InitialAllowance").Visible = False
            inForm.dgTaxWrittenDown.Columns("AnnualAllowance").Visible = False


            inForm.dgTaxWrittenDown.Columns("RDataType").Visible = False
            inForm.dgTaxWrittenDown.Columns("RAdditions").Visible = False


            ' The grid still holds a reference to Tables(0) as its DataSource, so the variable can
            ' be reused for the next query.
            dsTaxWrittenDown.Dispose()

            ' Lists every year in M_Year for the company. DropDownList stops free typing, so
            ' SelectedValue can only be a stored FiscalYear, and it starts at gCurrentYear.
            dsTaxWrittenDown = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsTaxWrittenDown.Tables(0)
            inForm.cmbYear.DisplayMember = dsTaxWrittenDown.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsTaxWrittenDown.Tables(0).Columns(0).ToString
            inForm.cmbYear.SelectedValue = gCurrentYear

            dsTaxWrittenDown.Dispose()

            ' Periods of the current year in numeric order. ValueMember is FiscalMonth, so
            ' cmbPeriod.SelectedValue later supplies the period string that the other queries
            ' compare against CAST(FiscalMonth AS int).
            strSQL = "Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)"
            dsTaxWrittenDown = clsConnection.gf_ExecuteDataset(strSQL)
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsTaxWrittenDown.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsTaxWrittenDown.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = dsTaxWrittenDown.Tables(0).Columns(0).ToString

            ' In "YEAR" mode the period picker is hidden. Setting Text to the year's last period
            ' from retrieveMaxPeriod selects that item, so the whole year is read and written
            ' against that single period.
            If gTransactionYearType = "YEAR" Then
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Visible = False
                inForm.cmbPeriod.Text = retrieveMaxPeriod(gCurrentYear)
            Else
                inForm.lblPeriod.Visible = True
                inForm.cmbPeriod.Visible = True
            End If

            ' RetrieveBF must come first: RetrieveSum ends in CalculateGrandTotal, which reads
            ' txtQualiBalBF and txtResidualBalBF, and those are filled by RetrieveBF.
            RetrieveBF(inForm, inForm.cmbPeriod.SelectedValue)
            RetrieveSum(inForm, inForm.cmbPeriod.SelectedValue)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the current company/year figures for sFiscalMonth through
    ''' Finproc_Trx_TaxWrittenDownDelete. The audit entry is written before the procedure runs.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFiscalMonth As String, ByRef sFormName As String) As Boolean
        Try
            Dim sSql As String
            Dim customID As String = ""

            Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim prmYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim prmMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 4)


            ' If the audit insert reports failure, the function returns False and jumps past the
            ' stored procedure, so nothing is deleted without an audit entry.
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", gCurrentYear, sFiscalMonth, customID, "Delete", False) Then
                gf_DeleteRecord = False
                GoTo EndLine
            End If

            sSql = "Finproc_Trx_TaxWrittenDownDelete"

            prmCompanyID.Value = gCompanyID
            prmYear.Value = gCurrentYear
            prmMonth.Value = sFiscalMonth

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, prmCompanyID, prmYear, prmMonth)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
EndLine:
    End Function

    ''' <summary>
    ''' Writes both data types for the selected period with one stored procedure name, chosen once
    ''' for the period. EXPENDITURE takes the qualifying text boxes and zero allowances; RESIDUAL
    ''' takes the residual text boxes, including initial and annual allowance.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Trx_TaxWrittenDown) As Boolean
        Try
            Dim sSql As String
            Dim sAction As String = ""
            Dim ds As DataSet
            Dim lngCounter As Integer
            Dim customID As String = ""

            Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim prmYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim prmMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            Dim prmDataType As New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            Dim prmHistoricalAdjustment As New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
            Dim prmAdditions As New SqlParameter("@Additions", SqlDbType.NVarChar, 20)
            Dim prmDisposal As New SqlParameter("@Disposal", SqlDbType.NVarChar, 20)
            Dim prmInitialAllowance As New SqlParameter("@InitialAllowance", SqlDbType.NVarChar, 20)
            Dim prmAnnualAllowance As New SqlParameter("@AnnualAllowance", SqlDbType.NVarChar, 20)


            ' Any existing row for the period, of either DataType, switches both writes to the
            ' Update procedure. For example, if period 5 has only an EXPENDITURE row, the RESIDUAL
            ' row is also sent to Finproc_Trx_TaxWrittenDownUpdate.
            ds = clsConnection.gf_ExecuteDataset("Select * From Trx_TaxWrittenDown Where CompanyID ='" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & inForm.cmbPeriod.SelectedValue & "'")

            If ds.Tables(0).Rows.Count > 0 Then
                sSql = "Finproc_Trx_TaxWrittenDownUpdate"
                sAction = "Update"
            Else
                sSql = "Finproc_Trx_TaxWrittenDownInsert"
                sAction = "Insert"

            End If

            ' The audit entry is recorded before any data is written. If it fails, the loop is
            ' skipped and False is returned.
            If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", prmYear.Value, prmMonth.Value, customID, sAction, False) Then
                gf_SaveRecord = False
                GoTo EndLine
            End If


            ' Two passes reuse the same SqlParameter objects, overwriting their values each time.
            ' Pass 1 sends the EXPENDITURE row and pass 2 the RESIDUAL row, each through its own
            ' gf_ExecuteStoredProcedure call.
            For lngCounter = 1 To 2
                prmCompanyID.Value = gCompanyID
                prmYear.Value = gCurrentYear
                prmMonth.Value = inForm.cmbPeriod.SelectedValue

                Select Case lngCounter
                    Case 1 'EXPENDITURE
                        prmDataType.Value = "EXPENDITURE"
                        prmHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtQualiHistoricalAdj.Text)
                        prmAdditions.Value = IsDBNumberNull(inForm.txtQualiAdditions.Text)
                        prmDisposal.Value = IsDBNumberNull(inForm.txtQualiDisposal.Text)
                        prmInitialAllowance.Value = "0"
                        prmAnnualAllowance.Value = "0"
                    Case 2 'RESIDUAL
                        prmDataType.Value = "RESIDUAL"
                        prmHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtResidualHistoricalAdj.Text)
                        prmAdditions.Value = IsDBNumberNull(inForm.txtResidualAdditions.Text)
                        prmDisposal.Value = IsDBNumberNull(inForm.txtResidualDisposal.Text)
                        prmInitialAllowance.Value = IsDBNumberNull(inForm.txtResidualIA.Text)
                        prmAnnualAllowance.Value = IsDBNumberNull(inForm.txtResidualAA.Text)
                End Select

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, prmCompanyID, prmYear, prmMonth, prmDataType, prmHistoricalAdjustment, prmAdditions, prmDisposal, prmInitialAllowance, prmAnnualAllowance, Nothing)
            Next

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
EndLine:
    End Function

    ''' <summary>
    ''' sRetrieveOption picks the mode. "Period" refreshes only the balance brought forward and the
    ''' earlier-period sums, leaving the typed entries in place. "NextPeriod" moves cmbPeriod on
    ''' from the last saved period. Any other value also reloads the saved entries for sFiscalMonth.
    ''' Every mode finishes by recomputing the totals.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Trx_TaxWrittenDown, ByRef sFiscalMonth As String, ByRef sRetrieveOption As String) As Boolean
        Try
            Dim dsTaxWrittenDown As DataSet

            Dim dtTaxWrittenDown As DataTable
            Dim strSQL As String
            Dim lCounter As Integer

            If sRetrieveOption = "Period" Then

                RetrieveBF(inForm, sFiscalMonth)
                RetrieveSum(inForm, sFiscalMonth)

            ElseIf sRetrieveOption = "NextPeriod" Then
                ' retrieve period and year after save
                retrieveNextPeriod(inForm)
            Else
                ' BF and total boxes are zeroed before reloading so a failed or empty query does
                ' not leave the previous period's figures showing.
                InitializeBFValue(inForm)
                RetrieveBF(inForm, sFiscalMonth)

                ' The period is matched numerically, so a stored FiscalMonth of "03" matches a
                ' request for "3".
                strSQL = "select * FROM Trx_TaxWrittenDown WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth AS int) ='" & sFiscalMonth & "' "
                dsTaxWrittenDown = clsConnection.gf_ExecuteDataset(strSQL)

                dtTaxWrittenDown = dsTaxWrittenDown.Tables(0)
                If dtTaxWrittenDown.Rows.Count > 0 Then

                    ' The combos are set from the first saved row, so the displayed year and
                    ' period follow the stored record.
                    inForm.cmbYear.SelectedValue = dtTaxWrittenDown.Rows(0).Item("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = dtTaxWrittenDown.Rows(0).Item("FiscalMonth")

                    For lCounter = 0 To dtTaxWrittenDown.Rows.Count - 1

                        ' A row whose DataType is EXPENDITURE fills the qualifying boxes, and a
                        ' row with any other DataType fills the residual boxes.
                        If dtTaxWrittenDown.Rows(lCounter).Item("DataType") = "EXPENDITURE" Then

                            inForm.txtQualiHistoricalAdj.Text = dtTaxWrittenDown.Rows(lCounter).Item("HistoricalAdjustment")
                            inForm.txtQualiAdditions.Text = dtTaxWrittenDown.Rows(lCounter).Item("Additions")
                            inForm.txtQualiDisposal.Text = dtTaxWrittenDown.Rows(lCounter).Item("Disposal")

                        Else
                            inForm.txtResidualHistoricalAdj.Text = dtTaxWrittenDown.Rows(lCounter).Item("HistoricalAdjustment")
                            inForm.txtResidualAdditions.Text = dtTaxWrittenDown.Rows(lCounter).Item("Additions")
                            inForm.txtResidualDisposal.Text = dtTaxWrittenDown.Rows(lCounter).Item("Disposal")
                            inForm.txtResidualIA.Text = dtTaxWrittenDown.Rows(lCounter).Item("InitialAllowance")
                            inForm.txtResidualAA.Text = dtTaxWrittenDown.Rows(lCounter).Item("AnnualAllowance")

                        End If

                    Next

                Else
                    ' With no saved row, every entry box is set to 0; the integer becomes the text
                    ' "0" when assigned to Text.
                    inForm.txtQualiHistoricalAdj.Text = 0
                    inForm.txtResidualHistoricalAdj.Text = 0
                    inForm.txtQualiAdditions.Text = 0
                    inForm.txtQualiDisposal.Text = 0
                    inForm.txtResidualAdditions.Text = 0
                    inForm.txtResidualDisposal.Text = 0
                    inForm.txtResidualIA.Text = 0
                    inForm.txtResidualAA.Text = 0


                End If


                dtTaxWrittenDown = Nothing
                ' Called after the entry boxes are filled, because its CalculateGrandTotal adds
                ' those boxes to the prior-period sums.
                RetrieveSum(inForm, sFiscalMonth)
            End If
            ' Recomputing here also covers "NextPeriod", which changes the selection without
            ' calling RetrieveSum.
            CalculateGrandTotal(inForm)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns True without inspecting the form; only an exception inside the Try leads to the
    ''' early exit with False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Trx_TaxWrittenDown) As Boolean

        Dim blnDataOK As Boolean
        Try
            blnDataOK = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Exit Function
        End Try
        Return blnDataOK

    End Function

    ''' <summary>
    ''' Runs Finproc_Trx_TaxWrittenDown_Computation for the company, year and period. The two Float
    ''' output values become the qualifying and residual balances brought forward.
    ''' </summary>
    Private Function RetrieveBF(ByRef inform As Trx_TaxWrittenDown, ByRef sFiscalMonth As String) As Boolean
        Try
            Dim prmCompany As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim prmYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim prmPeriod As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim prmQualiBF As New SqlParameter("@nQualiBF", SqlDbType.Float)
            Dim prmResidualBF As New SqlParameter("@nResidualBF", SqlDbType.Float)

            Dim sSql As String

            sSql = "Finproc_Trx_TaxWrittenDown_Computation"

            prmCompany.Value = gCompanyID
            prmYear.Value = gCurrentYear
            prmPeriod.Value = sFiscalMonth

            ' Output direction lets the procedure's results be read back from these same parameter
            ' objects once the call returns.
            prmQualiBF.Direction = Data.ParameterDirection.Output
            prmResidualBF.Direction = Data.ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, prmYear, prmPeriod, prmCompany, prmQualiBF, prmResidualBF)
            inform.txtQualiBalBF.Text = prmQualiBF.Value
            inform.txtResidualBalBF.Text = prmResidualBF.Value


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sums each column per DataType over all periods strictly before sFiscalMonth. For period 4
    ''' this adds periods 1 to 3, while period 1 returns no groups and the BF boxes stay at 0.
    ''' ISNULL turns a group whose column sums to NULL into 0.
    ''' </summary>
    Private Function RetrieveSum(ByRef inForm As Trx_TaxWrittenDown, ByRef sFiscalMonth As String) As Boolean
        Try


            Dim sSql As String
            Dim ds As DataSet
            Dim lCounter As Integer
            sSql = "Select DataType, " & _
                    "ISNULL(SUM(HistoricalAdjustment),0) AS HistoricalAdjustment, " & _
                    "ISNULL(SUM(Additions),0) AS Additions ," & _
                    "ISNULL(SUM(Disposal),0) AS Disposal, " & _
                    "ISNULL(SUM(InitialAllowance),0) AS InitialAllowance, " & _
                    "ISNULL(SUM(AnnualAllowance),0) AS AnnualAllowance " & _
                    "From Trx_TaxWrittenDown Where CompanyID ='" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' GROUP BY DataType"

            ds = clsConnection.gf_ExecuteDataset(sSql)
            ' Zeroing first means a data type with no earlier rows shows 0 rather than keeping the
            ' figures from a previously viewed period.
            InitializeBFValue(inForm)

            Dim dtTaxWrittenDown As DataTable
            dtTaxWrittenDown = ds.Tables(0)

            For lCounter = 0 To dtTaxWrittenDown.Rows.Count - 1
                ' Groups other than EXPENDITURE fill the residual BF boxes, which also carry
                ' initial and annual allowance; the expenditure group has no allowance boxes.
                If dtTaxWrittenDown.Rows(lCounter).Item("DataType").ToString = "EXPENDITURE" Then

                    inForm.txtBFQualiAdditions.Text = dtTaxWrittenDown.Rows(lCounter).Item("Additions")
                    inForm.txtBFQualiDisposal.Text = dtTaxWrittenDown.Rows(lCounter).Item("Disposal")

                Else

                    inForm.txtBFResidualAdditions.Text = dtTaxWrittenDown.Rows(lCounter).Item("Additions")
                    inForm.txtBFResidualDisposal.Text = dtTaxWrittenDown.Rows(lCounter).Item("Disposal")
                    inForm.txtBFResidualIA.Text = dtTaxWrittenDown.Rows(lCounter).Item("InitialAllowance")
                    inForm.txtBFResidualAA.Text = dtTaxWrittenDown.Rows(lCounter).Item("AnnualAllowance")

                End If

            Next
            dtTaxWrittenDown = Nothing

            ' Totals are recomputed so they include the sums just loaded.
            CalculateGrandTotal(inForm)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Resets only the brought-forward and total boxes to "0". The entry boxes and the BalBF
    ''' balances are left as they are.
    ''' </summary>
    Private Function InitializeBFValue(ByRef inform As Trx_TaxWrittenDown) As Boolean

        inform.txtBFQualiAdditions.Text = "0"
        inform.txtBFQualiDisposal.Text = "0"

        inform.txtBFResidualAdditions.Text = "0"
        inform.txtBFResidualDisposal.Text = "0"
        inform.txtBFResidualIA.Text = "0"
        inform.txtBFResidualAA.Text = "0"

        inform.txtTotQualiAdditions.Text = "0"
        inform.txtTotQualiDisposal.Text = "0"

        inform.txtTotResidualAdditions.Text = "0"
        inform.txtTotResidualDisposal.Text = "0"
        inform.txtTotResidualIA.Text = "0"
        inform.txtTotResidualAA.Text = "0"

    End Function

    ''' <summary>
    ''' Each Tot box is its brought-forward sum plus the current entry, and the group totals chain
    ''' on from those. For example, QualiBalBF 1000 plus HistoricalAdj 50 gives GroupTot1 1050; with
    ''' BF additions 150 plus current 50 (total 200) and total disposal 30, GroupTot2 is 1050 + 200
    ''' - 30 = 1220. The statements must stay in this order because later lines read boxes written
    ''' by earlier ones.
    ''' </summary>
    Private Sub CalculateGrandTotal(ByRef inform As Trx_TaxWrittenDown)
        inform.txtTotQualiAdditions.Text = IsDBNumberNull(inform.txtBFQualiAdditions.Text) + IsDBNumberNull(inform.txtQualiAdditions.Text)
        inform.txtTotQualiDisposal.Text = IsDBNumberNull(inform.txtBFQualiDisposal.Text) + IsDBNumberNull(inform.txtQualiDisposal.Text)

        inform.txtTotResidualAdditions.Text = IsDBNumberNull(inform.txtBFResidualAdditions.Text) + IsDBNumberNull(inform.txtResidualAdditions.Text)
        inform.txtTotResidualDisposal.Text = IsDBNumberNull(inform.txtBFResidualDisposal.Text) + IsDBNumberNull(inform.txtResidualDisposal.Text)
        inform.txtTotResidualIA.Text = IsDBNumberNull(inform.txtBFResidualIA.Text) + IsDBNumberNull(inform.txtResidualIA.Text)
        inform.txtTotResidualAA.Text = IsDBNumberNull(inform.txtBFResidualAA.Text) + IsDBNumberNull(inform.txtResidualAA.Text)

        inform.txtQualiGroupTot1.Text = IsDBNumberNull(inform.txtQualiBalBF.Text) + IsDBNumberNull(inform.txtQualiHistoricalAdj.Text)
        inform.txtQualiGroupTot2.Text = IsDBNumberNull(inform.txtQualiGroupTot1.Text) + IsDBNumberNull(inform.txtTotQualiAdditions.Text) - IsDBNumberNull(inform.txtTotQualiDisposal.Text)

        inform.txtResidualGrandTot1.Text = IsDBNumberNull(inform.txtResidualBalBF.Text) + IsDBNumberNull(inform.txtResidualHistoricalAdj.Text)
        inform.txtResidualGrandTot2.Text = IsDBNumberNull(inform.txtResidualGrandTot1.Text) + IsDBNumberNull(inform.txtTotResidualAdditions.Text) - IsDBNumberNull(inform.txtTotResidualDisposal.Text)
        ' The residual figure continues one step further than the qualifying one: GrandTot2 minus
        ' total initial allowance and total annual allowance. For example, 800 - 100 - 40 gives
        ' 660.
        inform.txtResidualGrandTot3.Text = IsDBNumberNull(inform.txtResidualGrandTot2.Text) - IsDBNumberNull(inform.txtTotResidualIA.Text) - IsDBNumberNull(inform.txtTotResidualAA.Text)


    End Sub

    ''' <summary>
    ''' Moves cmbPeriod to the period after the highest saved one for the current year, unless that
    ''' saved period is already the year's last. For example, saved up to 5 with a last period of 12
    ''' selects 6, while saved up to 12 stays on 12. With no saved rows MAX returns NULL and the
    ''' selection is left unchanged.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Trx_TaxWrittenDown)
        Try

            Dim ds As DataSet
            Dim maxperiod As String
            Dim parameter As String
            Dim sSql As Object
            Dim dt As DataTable

            Dim sValue As String

            maxperiod = retrieveMaxPeriod(gCurrentYear)

            sSql = "select MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_TaxWrittenDown WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"
            ds = clsConnection.gf_ExecuteDataset(sSql)
            sValue = inform.cmbPeriod.SelectedValue

            dt = ds.Tables(0)

            If dt.Rows.Count > 0 Then

                If Not IsDBNull(dt.Rows(0).Item("MaxMonth")) Then

                    parameter = dt.Rows(0).Item("MaxMonth")

                    ' parameter holds the integer MAX as text, so it is compared as a string with
                    ' the value from retrieveMaxPeriod before being turned back into a number and
                    ' incremented.
                    If parameter <> maxperiod Then
                        sValue = CInt(parameter) + 1
                        inform.cmbPeriod.SelectedValue = sValue
                    Else
                        inform.cmbPeriod.SelectedValue = parameter
                    End If
                End If
            End If

            dt = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns, as an Object, the number of rows saved for the period, counting both data types, or
    ''' 0 after an error. NOLOCK lets the count run without waiting on locks held by other sessions.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Trx_TaxWrittenDown, ByRef sFiscalMonth As String) As Object
        Try
            Dim ds As DataSet
            Dim sSql As String

            gf_CheckRow = 0
            sSql = "SELECT * FROM Trx_TaxWrittenDown WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND       CAST(FiscalMonth AS int) ='" & sFiscalMonth & "'"

            ds = clsConnection.gf_ExecuteDataset(sSql)

            gf_CheckRow = ds.Tables(0).Rows.Count

        Catch ex As Exception
            gf_CheckRow = 0
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks the save right when blnIsSave is True and the delete right otherwise, both against
    ''' "SingleSetupTranx" for UserGroupId. An exception yields False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then

                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleSetupTranx", UserGroupId)

            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
