' Maintains the payment and recovery entries (GroupType 'PAYMENTRECOVERY') of
' Trx_UnderOverProvision for the current company, driving a form that is passed in late-bound as
' inForm. gf_IntializeForm fills the grid and the year and period combos. The retrieve methods
' copy one row into the amount and remarks boxes. gf_SaveRecord calls gf_CheckTransID to choose
' between the insert and update stored procedures, while gf_DeleteRecord sends the TrxID it is
' given; both write an audit entry before the procedure runs. Shared state is the globals
' gCompanyID, gCurrentYear and gTransactionYearType, plus the form's own controls, so the combos
' must hold a year and period before a save or delete.
Imports System.Data.SqlClient


''' <summary>
''' Works only against this one table and group type; every query and parameter set here repeats the
''' GroupType 'PAYMENTRECOVERY' filter.
''' </summary>
Public Class clsPaymentRecoveryTax
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides are empty bodies and return the type's default (False or
    ''' Nothing); callers use the overloads that take the form.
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
    ''' Performs no field checks; it returns True so a save is never blocked here.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim sSQLStr As String
        Dim objDs As DataSet
        Try

            ' Period 99 rows are left out of the grid; casting FiscalMonth to int sorts "10" after
            ' "9" instead of after "1".
            sSQLStr = "Select * From Trx_UnderOverProvision Where CompanyID = '" & SqlStr(gCompanyID) & "'" & _
                         "AND GroupType='PAYMENTRECOVERY' AND FiscalYear = '" & SqlStr(gCurrentYear) & "' " & _
                        " AND CAST(FiscalMonth as int)<> '99'" & _
                        "ORDER BY CAST(FiscalMonth as int)"

            objDs = gf_ExecuteDataset(sSQLStr)
            With inForm
                .dgPaymentRecoveryTax.DataSource = objDs.Tables(0)
                .dgPaymentRecoveryTax.Refresh()

                ' These column names must match what SELECT * returns, or the indexer throws and
                ' the handler reports it.
                .dgPaymentRecoveryTax.Columns("TrxID").Visible = False
                .dgPaymentRecoveryTax.Columns("CompanyID").Visible = False
                .dgPaymentRecoveryTax.Columns("GroupType").Visible = False
                .dgPaymentRecoveryTax.Columns("FiscalYear").HeaderText = "Year"
                .dgPaymentRecoveryTax.Columns("FiscalMonth").HeaderText = "Period"
                .dgPaymentRecoveryTax.Columns("Description").HeaderText = "Remarks"
                .dgPaymentRecoveryTax.Columns("Amount").HeaderText = "Amount Paid / (Recovered)"
            End With

            objDs.Dispose()

            ' Year list covers all fiscal years of the company, and the combo starts on
            ' gCurrentYear.
            sSQLStr = "Select FiscalYear From M_Year Where CompanyID ='" + SqlStr(gCompanyID) + "'"
            objDs = gf_ExecuteDataset(sSQLStr)
            With inForm.cmbYear
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = objDs.Tables(0)
                .DisplayMember = objDs.Tables(0).Columns(0).ToString
                .ValueMember = objDs.Tables(0).Columns(0).ToString
                .SelectedValue = gCurrentYear
            End With

            objDs.Dispose()

            ' Periods come from gCurrentYear, not from whatever year is later picked in cmbYear.
            sSQLStr = "Select FiscalMonth From M_Period Where CompanyID ='" & SqlStr(gCompanyID) & "'" _
                        & " AND FiscalYear ='" & SqlStr(gCurrentYear) & "'Order by CAST(FiscalMonth AS int)"
            objDs = gf_ExecuteDataset(sSQLStr)
            With inForm.cmbPeriod
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = objDs.Tables(0)
                .DisplayMember = objDs.Tables(0).Columns(0).ToString
                .ValueMember = objDs.Tables(0).Columns(0).ToString

                ' In yearly mode the period controls are hidden and the period is forced to the
                ' value retrieveMaxPeriod returns, so each year is kept as one entry at that
                ' period.
                If gTransactionYearType = "YEAR" Then
                    inForm.cmbPeriod.Visible = False
                    inForm.lblPeriod.Visible = False
                    inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
                Else
                    inForm.cmbPeriod.Visible = True
                    inForm.lblPeriod.Visible = True
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' The year filter uses gCurrentYear rather than the combo; sMonth is compared with the integer
    ''' cast, so "03" matches a stored "3" by SQL Server's implicit conversion.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByVal TransID As Integer, ByVal sMonth As String) As Boolean
        Dim sSQLStr As String
        Dim objDs As DataSet
        Dim objDt As DataTable
        Try

            sSQLStr = ("select CompanyID, FiscalYear, FiscalMonth, Amount,Description from Trx_UnderOverProvision WHERE CompanyID ='" & SqlStr(gCompanyID) & "' " & _
            "AND FiscalYear ='" & SqlStr(gCurrentYear) & "' " & _
            "AND CAST(FiscalMonth as int)='" & SqlStr(sMonth) & "' AND TrxID='" & TransID & "' " & _
            "AND GroupType='PAYMENTRECOVERY' ")

            objDs = gf_ExecuteDataset(sSQLStr)
            objDt = objDs.Tables(0)
            ' When nothing matches, the form keeps its current values;
            ' gf_RetrieveRecordPeriodchanged instead resets them.
            If objDt.Rows.Count > 0 Then
                With inForm
                    .cmbYear.Text = objDt.Rows(0).Item("FiscalYear")
                    .cmbPeriod.Text = objDt.Rows(0).Item("FiscalMonth")
                    .txtAmount.Text = objDt.Rows(0).Item("Amount")
                    .txtRemarks.Text = objDt.Rows(0).Item("Description")
                End With
            End If
            objDt = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function
    ''' <summary>
    ''' TransID is ByRef and overwritten with the looked-up ID, so its incoming value is ignored; on
    ''' an exception the handler runs and the function returns False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef TransID As String) As Boolean

        Dim piTransID As SqlParameter
        Dim piCompanyID As SqlParameter
        Dim piFiscalYear As SqlParameter
        Dim piFiscalMonth As SqlParameter
        Dim piGroupType As SqlParameter
        Dim piAmount As SqlParameter
        Dim piDescription As SqlParameter

        Dim sSPName As String
        Dim sMode As String

        Try

            ' The lookup uses the period combo's SelectedValue and the year combo's Text, so both
            ' must be set first.
            TransID = gf_CheckTransID(inForm, inForm.cmbPeriod.SelectedValue)
            sMode = ""

            piTransID = New SqlParameter("@TrxID", SqlDbType.Int, 20)
            piCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            piFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            piFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            piGroupType = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
            piAmount = New SqlParameter("@Amount", SqlDbType.NVarChar, 20)
            piDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)


            ' "0" means no row exists for that year and period: the insert procedure receives
            ' @TrxID = 0, any other value updates that row.
            If TransID = "0" Then
                sSPName = "Finproc_Trx_UnderOverProvisionInsert"
                piTransID.Value = CInt(TransID)
                sMode = "Insert"
            Else
                sSPName = "Finproc_Trx_UnderOverProvisionUpdate"
                piTransID.Value = CInt(TransID)
                sMode = "Update"
            End If

            piCompanyID.Value = gCompanyID
            piFiscalYear.Value = inForm.cmbYear.Text
            piFiscalMonth.Value = inForm.cmbPeriod.Text
            piGroupType.Value = "PAYMENTRECOVERY"
            ' Amount travels as NVarChar; IsDBNumberNull turns the text box contents into the
            ' value sent.
            piAmount.Value = IsDBNumberNull(inForm.txtAmount.Text)
            piDescription.Value = inForm.txtRemarks.Text

            ' The audit entry is written first; if it returns False, the method stops and the
            ' stored procedure never runs.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _
                                               piFiscalYear.Value, piFiscalMonth.Value, "", sMode, False) = False Then
                Return False
            End If
            Dim myParam() As SqlParameter = New SqlParameter() {piTransID, piCompanyID, piFiscalYear, piFiscalMonth, piGroupType, piAmount, piDescription, Nothing}
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, myParam)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Rows are removed by TrxID; the year and period come from the combos' SelectedValue for the
    ''' audit entry and the procedure parameters.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object, ByVal TransID As Integer, ByVal sFPeriod As Integer) As Boolean
        Dim piTransID As SqlParameter
        Dim piCompanyID As SqlParameter
        Dim piFiscalyear As SqlParameter
        Dim piFiscalMonth As SqlParameter
        Dim sSPName As String
        Try

            piTransID = New SqlParameter("@TrxID", SqlDbType.Int)
            piCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            piFiscalyear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            piFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sSPName = "Finproc_Trx_UnderOverProvisionDelete"

            piTransID.Value = TransID
            piCompanyID.Value = gCompanyID
            piFiscalyear.Value = inForm.cmbYear.SelectedValue
            piFiscalMonth.Value = inForm.cmbPeriod.SelectedValue


            ' As with save, a False from the audit call stops the delete before the procedure
            ' runs.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _
                                             piFiscalyear.Value, piFiscalMonth.Value, "", "Delete", _
                                             False) = False Then
                Return False
            End If
            Dim myParam() As SqlParameter = New SqlParameter() {piTransID, piCompanyID, piFiscalyear, piFiscalMonth}
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, myParam)
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' sRetType "NextPeriod" first moves the period combo forward and then queries that period,
    ''' ignoring the sFMonth passed in; the query uses sFYear, not gCurrentYear.
    ''' </summary>
    Public Function gf_RetrieveRecordPeriodchanged(ByRef inForm As Object, ByVal sFYear As String, ByVal sFMonth As Integer, Optional ByRef sRetType As String = "") As Boolean
        Dim sSQLStr As String
        Dim objDs As DataSet
        Dim objDt As DataTable
        Try

            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFMonth = inForm.cmbPeriod.SelectedValue
            End If

            sSQLStr = ("select CompanyID, FiscalYear, FiscalMonth, Amount,Description from Trx_UnderOverProvision WHERE CompanyID ='" & SqlStr(gCompanyID) & "' " & _
            "AND FiscalYear ='" & SqlStr(sFYear) & "' " & _
            "AND CAST(FiscalMonth as int)='" & sFMonth & "' " & _
            "AND GroupType='PAYMENTRECOVERY' ")

            objDs = gf_ExecuteDataset(sSQLStr)

            objDt = objDs.Tables(0)
            If objDt.Rows.Count > 0 Then
                With inForm
                    .cmbYear.Text = objDt.Rows(0).Item("FiscalYear")
                    .cmbPeriod.Text = objDt.Rows(0).Item("FiscalMonth")
                    .txtAmount.Text = objDt.Rows(0).Item("Amount")
                    .txtRemarks.Text = objDt.Rows(0).Item("Description")
                End With
            Else
                ' A period with no row clears the amount to 0 and the remarks to empty, so values
                ' from the last shown period are not carried over.
                inForm.txtAmount.Text = 0
                inForm.txtRemarks.Text = ""

            End If
            objDt = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function



#Region "Retrieve Next Available Period"
    ''' <summary>
    ''' Picks the period after the highest one saved for the combo's year. Example: saved months 1
    ''' to 4 with a max period of "12" selects 5; if 12 is already saved, it stays on 12.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim objLRds As DataSet
        Dim sMaxPeriod, sPeriod, sNextPeriod As String
        Try
            sMaxPeriod = clsExtended.retrieveMaxPeriod("")

            ' MAX always yields one row, holding NULL when the year has no entries, so the DBNull
            ' test covers the empty case and the selection is left as is.
            Dim sSQLStr = ("SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_UnderOverProvision WHERE " & _
                           "CompanyID ='" & SqlStr(gCompanyID) & "' AND FiscalYear ='" & SqlStr(inform.cmbYear.Text) & "' " & _
                           "AND GroupType='PAYMENTRECOVERY'")
            objLRds = gf_ExecuteDataset(sSQLStr)

            sNextPeriod = inform.cmbPeriod.SelectedValue
            Dim objLdt As DataTable
            objLdt = objLRds.Tables(0)
            If objLdt.Rows.Count > 0 Then
                If Not IsDBNull(objLdt.Rows(0).Item("MaxMonth")) Then
                    sPeriod = objLdt.Rows(0).Item("MaxMonth")
                    ' sPeriod holds the MAX result as text, so it is compared with
                    ' retrieveMaxPeriod's value as a string.
                    If sPeriod <> sMaxPeriod Then
                        sNextPeriod = CInt(sPeriod) + 1
                        inform.cmbPeriod.SelectedValue = sNextPeriod
                    Else
                        inform.cmbPeriod.SelectedValue = sPeriod
                    End If
                End If
            End If
            objLdt = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the TrxID of this period's entry in the year selected on the form, or "0" if there is none. Save
    ''' treats "0" as insert, so an error here also leads to an insert.
    ''' </summary>
    Public Function gf_CheckTransID(ByRef inForm As Object, ByVal sMonth As String) As String
        Dim sSQLStr As String
        Dim objDs As DataSet
        Dim objDt As DataTable
        Dim sTransType As String
        Try
            ' Matches on the year combo's Text, and only the first matching row's TrxID is used.
            sSQLStr = ("select TrxID from Trx_UnderOverProvision WHERE CompanyID ='" & SqlStr(gCompanyID) & "' " & _
            "AND FiscalYear ='" & SqlStr(inForm.cmbYear.Text) & "' " & _
            "AND CAST(FiscalMonth as int)='" & SqlStr(sMonth) & "' " & _
            "AND GroupType='PAYMENTRECOVERY' ")

            objDs = gf_ExecuteDataset(sSQLStr)
            objDt = objDs.Tables(0)
            If objDt.Rows.Count > 0 Then
                sTransType = objDt.Rows(0).Item("TrxID")
            Else
                ' The integer 0 converts implicitly to "0", the value save reads as insert.
                sTransType = 0
            End If
            objDt = Nothing

            gf_CheckTransID = sTransType

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_CheckTransID = "0"
        End Try

    End Function
    ''' <summary>
    ''' blnIsSave selects the save permission check and False selects the delete check, both for the
    ''' form key "SingleCurTaxDETTax" and UserGroupId; an exception yields False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try

            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleCurTaxDETTax", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleCurTaxDETTax", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_ValidateUserSecurities = False
        End Try

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. it's
    ''' becomes it''s.
    ''' </summary>
    Private Shared Function SqlStr(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

End Class
