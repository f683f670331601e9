' Drives the deferred-tax equity components screen and the equity movement report, working on a
' form passed late-bound as Object whose controls are reached by name. gf_IntializeForm fills the
' grid, combos and statutory rate, and it must run before gf_RetrieveRecord because the figures
' computed there read those controls. Each record is keyed by company, fiscal year, fiscal month
' and item description, with company and year taken from the globals gCompanyID and gCurrentYear.
' Saving writes one Trx_EquityComponents_Main row and two Trx_EquityComponents_Details rows coded
' HA and CF, and retrieving reads them back together with brought-forward values from a stored
' procedure. When gTransactionYearType is "YEAR", the period selection is hidden and pinned to the
' value clsExtended.retrieveMaxPeriod gives for the year.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FMerge.Utility
Imports FMerge.WindowControl.FormControl
Imports FMerge.Report
Imports FMerge.WindowControl
''' <summary>
''' Derives from clsData and adds overloads of its gf_ members that take the form as an argument;
''' every one of them catches its own exceptions and passes them to gclsError.
''' </summary>
Public Class clsEquityComponent
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    ''' <summary>
    ''' Sets up the report screen: the from/to item range combos and the from-period combo. A call
    ''' that passes only the form binds to this overload rather than the one below, because VB
    ''' overload resolution prefers a candidate that needs no optional arguments.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim sSQL As String
        Dim DS As DataSet

        '''' DS As DataSet is defined
        '''' sSQL As String is defined

        Try
            clsCloseButtonRemove.Disable(inForm)
            ' Both range combos list the distinct item descriptions that Select_EquityMovement
            ' holds for the current company, and both are bound to the same DataTable.
            sSQL = "SELECT DISTINCT ItemDescription FROM Select_EquityMovement WITH (NOLOCK)" _
            & " WHERE CompanyID ='" & gCompanyID & "'"
            DS = clsConnection.gf_ExecuteDataset(sSQL)

            With inForm
                .cmbFromMainCat.DropDownStyle = ComboBoxStyle.DropDownList
                .cmbFromMainCat.DataSource = DS.Tables(0)
                .cmbFromMainCat.DisplayMember = DS.Tables(0).Columns(0).ToString
                .cmbFromMainCat.ValueMember = DS.Tables(0).Columns(0).ToString

                ' Without its own BindingContext, this combo would share a CurrencyManager with
                ' cmbFromMainCat through the common DataTable, so picking a "from" item would move
                ' the "to" item along with it.
                .cmbToMainCat.BindingContext = New BindingContext()
                .cmbToMainCat.DropDownStyle = ComboBoxStyle.DropDownList
                .cmbToMainCat.DataSource = DS.Tables(0)
                .cmbToMainCat.DisplayMember = DS.Tables(0).Columns(0).ToString
                .cmbToMainCat.ValueMember = DS.Tables(0).Columns(0).ToString
            End With
            DS.Dispose()

            ' Casting to int orders months numerically, so "10" sorts after "9" rather than
            ' between "1" and "2" as text would.
            sSQL = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK)" _
                & " WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'" _
                & " ORDER BY CAST(FiscalMonth as int)"
            DS = clsConnection.gf_ExecuteDataset(sSQL)

            With inForm.cmbFromPeriod
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(0).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With

            ' In "YEAR" mode the period is fixed to the year's max period and hidden together with
            ' its label; in any other mode the user picks it.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbFromPeriod.Enabled = False
                inForm.cmbFromPeriod.SelectedValue = clsExtended.retrieveMaxPeriod(gCurrentYear)
                inForm.Label1.Visible = False
                inForm.cmbFromPeriod.Visible = False
            Else
                inForm.cmbFromPeriod.Enabled = True
                inForm.Label1.Visible = True
                inForm.cmbFromPeriod.Visible = True
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Loads the entry screen: the grid of saved rows for the current year and, unless bUpdateDesc
    ''' is True, the year, period and income-component combos, the statutory rate and the field
    ''' hints. With bUpdateDesc True, only the grid and the item description list are rebuilt, so a
    ''' refresh after a save leaves the user's selections alone.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object, Optional ByRef bUpdateDesc As Boolean = False) As Boolean
        Dim sSQL As String
        Dim ds As DataSet

        Try

            ' Pairs the HA detail row (A) and the CF detail row (B) with their main row (C) by
            ' item description and month, within the current company and year, and leaves out rows
            ' whose month casts to 99. An item-month that lacks either an HA or a CF detail row
            ' drops out of the grid completely.
            sSQL = "SELECT C.*, A.CarryAmount, A.FiscalYear, A.FiscalMonth, B.CarryAmount, B.FiscalYear, B.FiscalMonth" _
                   & " FROM Trx_EquityComponents_Details A WITH (NOLOCK), Trx_EquityComponents_Details B WITH (NOLOCK)," _
                   & "      Trx_EquityComponents_Main C WITH (NOLOCK) WHERE A.CompanyID='" & gCompanyID _
                   & "' AND B.CompanyID='" & gCompanyID _
                   & "' AND       A.FiscalYear='" & gCurrentYear _
                   & "' AND B.FiscalYear='" & gCurrentYear _
                   & "' AND       A.CodeType='HA' AND B.CodeType='CF' AND CAST(A.FiscalMonth as int)<> '99' AND CAST(B.FiscalMonth as int) <> '99'" _
                   & " AND       C.FiscalYear='" & gCurrentYear _
                   & "' AND CAST(C.FiscalMonth as int)<> '99' AND       C.CompanyID='" & gCompanyID _
                   & "'AND A.ItemDescription = B.ItemDescription AND       A.FiscalMonth = B.FiscalMonth" _
                   & " AND A.ItemDescription = C.ItemDescription AND A.FiscalMonth = C.FiscalMonth AND" _
                   & "       B.ItemDescription = C.ItemDescription And B.FiscalMonth = C.FiscalMonth ORDER BY CAST(C.FiscalMonth as int) "
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With inForm.dgEquityComponents
                ' When the result is loaded, repeated column names get numeric suffixes: C.*
                ' supplies FiscalYear and FiscalMonth, A's copies become FiscalYear1 and
                ' FiscalMonth1, B's become FiscalYear2 and FiscalMonth2, and B.CarryAmount becomes
                ' CarryAmount1. The column names used below depend on that select order.
                .DataSource = ds.Tables(0)
                .Refresh()
                ' Hides the company key, the income component code and the duplicate year/month
                ' columns that come from the two detail aliases.
                .Columns.Item("CompanyID").Visible = False
                .Columns.Item("GroupType").Visible = False
                .Columns.Item("FiscalYear1").Visible = False
                .Columns.Item("FiscalYear2").Visible = False
                .Columns.Item("FiscalMonth1").Visible = False
                .Columns.Item("FiscalMonth2").Visible = False

                .Columns.Item("FiscalYear").HeaderText = "Year"
                .Columns.Item("FiscalMonth").HeaderText = "Period"
                .Columns.Item("ItemDescription").HeaderText = "Item Description"
                .Columns.Item("PreviousYearTaxRate").HeaderText = "Previous Year Tax Rate"
                .Columns.Item("CurrentYearTaxRate").HeaderText = "Current Year Tax Rate"
                .Columns.Item("LessIncomeComponent").HeaderText = "Income Component"
                ' CarryAmount is the HA row's amount from alias A, and CarryAmount1 is the CF
                ' row's amount from alias B.
                .Columns.Item("CarryAmount").HeaderText = "Historical Adjustment"
                .Columns.Item("CarryAmount1").HeaderText = "Balance CF"

                ' Moves year, period and item description to the first three grid positions,
                ' whatever their place in the select list.
                .Columns.Item("FiscalYear").DisplayIndex = 0
                .Columns.Item("FiscalMonth").DisplayIndex = 1
                .Columns.Item("ItemDescription").DisplayIndex = 2

            End With

            If Not bUpdateDesc Then
                ds.Dispose()

                ' Lists every fiscal year of the company and preselects the current one. Retrieval
                ' and saving still use gCurrentYear, not this combo.
                sSQL = "SELECT FiscalYear FROM M_Year WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "'"
                ds = clsConnection.gf_ExecuteDataset(sSQL)
                With inForm.cmbYear
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = ds.Tables(0)
                    .DisplayMember = ds.Tables(0).Columns(0).ToString
                    .ValueMember = ds.Tables(0).Columns(0).ToString
                    .SelectedValue = gCurrentYear
                End With
                ds.Dispose()

                ' The same numerically ordered month list as on the report screen, here feeding
                ' the period that saves and deletes use as their key.
                sSQL = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear _
                         & "'ORDER BY CAST(FiscalMonth AS int)"
                ds = clsConnection.gf_ExecuteDataset(sSQL)

                With inForm
                    .cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
                    .cmbPeriod.DataSource = ds.Tables(0)
                    .cmbPeriod.DisplayMember = ds.Tables(0).Columns(0).ToString
                    .cmbPeriod.ValueMember = ds.Tables(0).Columns(0).ToString

                    ' In "YEAR" mode the period is hidden and set to the year's max period, so
                    ' saves and deletes always use that month.
                    If gTransactionYearType = "YEAR" Then
                        .cmbPeriod.Visible = False
                        .lblPeriod.Visible = False
                        .cmbPeriod.SelectedValue = clsExtended.retrieveMaxPeriod(gCurrentYear)
                    Else
                        .cmbPeriod.Visible = True
                        .lblPeriod.Visible = True
                    End If
                End With
            End If

            ' Disposes the last DataSet filled above, which is the grid's when bUpdateDesc is True
            ' and the period list's otherwise.
            ds.Dispose()

            ' Item descriptions come from existing main rows for the company across all years,
            ' sorted alphabetically.
            sSQL = "SELECT DISTINCT ItemDescription FROM Trx_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID _
                   & "'  ORDER BY ItemDescription"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With inForm.cmbItemDesc
                ' Unlike the other combos this one is editable, and gf_SaveRecord stores
                ' cmbItemDesc.Text, so a typed description that is not in the list is saved as a
                ' new item.
                .DropDownStyle = ComboBoxStyle.DropDown
                .DataSource = ds.Tables(0)
                .DisplayMember = ds.Tables(0).Columns(0).ToString
                .ValueMember = ds.Tables(0).Columns(0).ToString
            End With

            If Not bUpdateDesc Then
                ds.Dispose()

                ' Shows the description of each INCOMECOM system parameter and keeps its
                ' ParameterID as the value; gf_SaveRecord writes that ID into the GroupType
                ' column. The query has no company filter.
                sSQL = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK) WHERE ParameterType ='INCOMECOM' ORDER BY Description"
                ds = clsConnection.gf_ExecuteDataset(sSQL)

                With inForm.cmbIncomeComponent
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = ds.Tables(0)
                    .DisplayMember = ds.Tables(0).Columns(1).ToString
                    .ValueMember = ds.Tables(0).Columns(0).ToString

                End With
                ds.Dispose()

                ' The statutory rate is AboveTaxRate from the company's M_TaxRate row for the
                ' current year. When no row exists, the text box keeps its previous text, and
                ' gf_RetrieveRecord's tax-rate-difference formula then has to parse whatever is
                ' there.
                sSQL = "SELECT AboveTaxRate FROM M_TaxRate WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID _
                       & "' AND FiscalYear='" & gCurrentYear _
                       & "'"

                ds = clsConnection.gf_ExecuteDataset(sSQL)
                If ds.Tables(0).Rows.Count > 0 Then
                    inForm.txtStatutoryTaxRate.Text = CStr(ds.Tables(0).Rows(0).Item(0))
                End If


                ' Attaches the formula explanations for the two derived fields to the info
                ' provider, then clears any error markers left from an earlier validation.
                mdiMain.InfoProvider.SetError(inForm.txtIncomeComTaxRateDiff, clsError.resourcesError.GetString("TaxRateDiffFormula"))
                mdiMain.InfoProvider.SetError(inForm.txtChgTaxRate, clsError.resourcesError.GetString("ChangeInTaxRate"))
                mdiMain.ErrorProvider.Clear()
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the record for the selected period and item in the current company and year. It
    ''' returns True only when the audit entry and both stored procedure calls finish without an
    ''' exception.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Dim sSPName As String
        Dim sCompanyID As SqlParameter
        Dim sFiscalMonth As SqlParameter
        Dim sFiscalYear As SqlParameter
        Dim sItemDescription As SqlParameter

        '''' sSPName As String is defined

        Try
            sCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            sItemDescription = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)

            sCompanyID.Value = gCompanyID
            sFiscalYear.Value = gCurrentYear
            ' The key comes from the combos' SelectedValue, so a description typed into
            ' cmbItemDesc but not in its list is not the one deleted.
            sFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            sItemDescription.Value = inForm.cmbItemDesc.SelectedValue

            With inForm
                ' The audit entry is written first; if gf_AuditTrialInsert reports failure, the
                ' function exits with its default False and no rows are touched.
                If Not clsExtended.gf_AuditTrialInsert(.Name, "", "", "", "", "", "", sItemDescription.Value, "", "", sFiscalYear.Value, sFiscalMonth.Value, "", "Delete", False) Then
                    Exit Function
                End If
            End With

            ' The details rows go before the main row, with the same four key parameters for both
            ' calls.
            sSPName = "Finproc_Trx_EquityComponents_DetailsDelete"
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sCompanyID, sFiscalYear, sFiscalMonth, sItemDescription)

            sSPName = "Finproc_Trx_EquityComponents_MainDelete"
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sCompanyID, sFiscalYear, sFiscalMonth, sItemDescription)
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates the main row for the period and item on the form, then rewrites its HA
    ''' and CF detail rows. The sItemDescription and sFiscalMonth arguments only decide between
    ''' insert and update; the written key comes from the form, so callers should pass the values
    ''' shown in cmbItemDesc and cmbPeriod.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sItemDescription As String, ByRef sFiscalMonth As String) As Boolean
        Dim sSPName As String
        Dim sRetType As String
        Dim ds As DataSet
        Dim SparItemDescription As SqlParameter
        Dim SparFiscalMonth As SqlParameter
        Dim SparFiscalYear As SqlParameter
        Dim SparCompanyID As SqlParameter
        Dim SparGroupType As SqlParameter
        Dim SparCodeType As SqlParameter
        Dim SParCarryAmount As SqlParameter
        Dim SparCurrentYearTaxRate As SqlParameter
        Dim SparPreviousYearTaxRate As SqlParameter
        Dim SparLessIncomeComponent As SqlParameter
        Dim SparTaxBase As SqlParameter
        Dim SparTaxRate As SqlParameter
        Dim sSQL As String
        Dim sItemDesc As String
        Dim i As Integer

        Try
            sRetType = ""

            SparCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SparFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            SparFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            SparGroupType = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
            SparItemDescription = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            SparPreviousYearTaxRate = New SqlParameter("@PreviousYearTaxRate", SqlDbType.Float)
            SparCurrentYearTaxRate = New SqlParameter("@CurrentYearTaxRate", SqlDbType.Float)
            SparLessIncomeComponent = New SqlParameter("@LessIncomeComponent", SqlDbType.Float)
            SparCodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            SParCarryAmount = New SqlParameter("@CarryAmount", SqlDbType.Float)
            SparTaxBase = New SqlParameter("@TaxBase", SqlDbType.Float)
            SparTaxRate = New SqlParameter("@TaxRate", SqlDbType.Float)

            sItemDesc = sItemDescription
            ' The month is compared as an integer, and SQL Server converts the nvarchar parameter
            ' to int for the comparison, so an argument of "3" matches a stored month of "03".
            sSQL = "SELECT * FROM Trx_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" _
                   & " AND ItemDescription = @ItemDescription" _
                   & " AND       FiscalYear = @FiscalYear" _
                   & " AND CAST(FiscalMonth as int) = @FiscalMonth"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lf_TextParam("@CompanyID", 20, gCompanyID), _
                                      lf_TextParam("@ItemDescription", 100, sItemDesc), lf_TextParam("@FiscalYear", 20, gCurrentYear), _
                                      lf_TextParam("@FiscalMonth", 20, sFiscalMonth))
            ' Any existing main row for the key selects the update procedure; otherwise the insert
            ' procedure runs. The choice is also passed as the audit action.
            If ds.Tables(0).Rows.Count > 0 Then
                sSPName = "Finproc_Trx_EquityComponents_MainUpdate"
                sRetType = "Update"
            Else
                sSPName = "Finproc_Trx_EquityComponents_MainInsert"
                sRetType = "Insert"
            End If

            SparCompanyID.Value = gCompanyID
            SparFiscalYear.Value = gCurrentYear
            ' FiscalMonth here is NVarChar(2), while the lookup above used size 20; months written
            ' through this parameter therefore hold at most two characters.
            SparFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            SparItemDescription.Value = inForm.cmbItemDesc.Text
            ' GroupType stores the ParameterID of the chosen income component, not its displayed
            ' description.
            SparGroupType.Value = inForm.cmbIncomeComponent.SelectedValue
            SparPreviousYearTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtPrevTaxRate.Text)
            SparCurrentYearTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtCurrentTaxRate.Text)
            SparLessIncomeComponent.Value = clsExtended.IsDBNumberNull(inForm.txtCurIncomeCom.Text)
            
            With inForm
                ' If the audit entry fails, the function exits returning False, before any main or
                ' detail row is written.
                If Not clsExtended.gf_AuditTrialInsert(.Name, "", "", "", "", "", "", SparItemDescription.Value, "", "", SparFiscalYear.Value, SparFiscalMonth.Value, "", sRetType, False) Then
                    Exit Function
                End If
            End With

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, SparCompanyID, SparFiscalYear, SparFiscalMonth, _
                                      SparItemDescription, SparGroupType, SparPreviousYearTaxRate, SparCurrentYearTaxRate, _
                                      SparLessIncomeComponent, Nothing)

            ' Runs the same details delete that gf_DeleteRecord uses before the two inserts below,
            ' so that saving again does not add detail rows on top of the earlier ones.
            sSPName = "Finproc_Trx_EquityComponents_DetailsDelete"
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, SparCompanyID, SparFiscalYear, SparFiscalMonth, SparItemDescription)

            sSPName = "Finproc_Trx_EquityComponents_DetailsInsert"
            ' Pass 1 writes the HA row from the historical-adjustment text boxes and pass 2 writes
            ' the CF row from the carried-forward ones. The same parameter objects are refilled on
            ' each pass, so the HA values do not survive into the CF call.
            For i = 1 To 2
                Select Case i
                    Case 1
                        SparCodeType.Value = "HA"
                        SParCarryAmount.Value = clsExtended.IsDBNumberNull(inForm.txtHACarryingAmount.Text)
                        SparTaxBase.Value = clsExtended.IsDBNumberNull(inForm.txtHATaxBase.Text)
                        SparTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtHATaxRate.Text)
                    Case 2
                        SparCodeType.Value = "CF"
                        SParCarryAmount.Value = clsExtended.IsDBNumberNull(inForm.txtCFCarryAmount.Text)
                        SparTaxBase.Value = clsExtended.IsDBNumberNull(inForm.txtCFTaxBase.Text)
                        SparTaxRate.Value = clsExtended.IsDBNumberNull(inForm.txtCFTaxRate.Text)
                End Select

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, SparCompanyID, SparFiscalYear, SparFiscalMonth, _
                                          SparItemDescription, SparCodeType, SparTaxBase, SparTaxRate, SParCarryAmount, Nothing)
            Next
            ' True is returned only after the main write, the details delete and both detail
            ' inserts have run without an exception.
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Loads one period of an item into the form and computes every derived figure from it. If
    ''' sRetType is "NextPeriod", the period is first moved to the next unused month, and because
    ''' sFiscalMonth is ByRef the caller gets that month back.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sItemDescription As String, ByRef sFiscalMonth As String, Optional ByRef sRetType As String = "") As Boolean
        Dim SparItemDescription As SqlParameter
        Dim SparFiscalMonth As SqlParameter
        Dim SparFiscalYear As SqlParameter
        Dim SparCompanyID As SqlParameter
        Dim SparCarryAmount As SqlParameter
        Dim SparCodeType As SqlParameter
        Dim SparTaxBase As SqlParameter
        Dim SparTaxRate As SqlParameter
        Dim SparIncomeComponent As SqlParameter
        Dim ds As DataSet
        Dim sSPName As String
        Dim sSQL As String
        Dim sItemDesc As String
        Dim i As Integer

        '''' sSPName As String is defined

        Try
            SparCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SparFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            SparFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            SparItemDescription = New SqlParameter("@ItemDescription", SqlDbType.NVarChar, 100)
            SparCarryAmount = New SqlParameter("@bfCarryAmount", SqlDbType.Float)
            SparTaxBase = New SqlParameter("@bfTaxBase", SqlDbType.Float)
            SparTaxRate = New SqlParameter("@bfTaxRate", SqlDbType.Float)
            SparIncomeComponent = New SqlParameter("@bfIncomeComponent", SqlDbType.Float)

            ' Every field is first set to "0", so the CDbl calls below can still parse the fields
            ' when no HA row, CF row or main row exists for the key.
            InitializeData(inForm)

            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFiscalMonth = inForm.cmbPeriod.SelectedValue
            End If

            sItemDesc = sItemDescription
            ' This query has no month filter, so the tax rates come from whichever of the item's
            ' rows for the year the server returns first, whatever the selected period.
            sSQL = "SELECT * FROM Trx_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" _
                   & " AND FiscalYear = @FiscalYear" _
                   & " AND       ItemDescription = @ItemDescription"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lf_TextParam("@CompanyID", 20, gCompanyID), _
                                      lf_TextParam("@FiscalYear", 20, gCurrentYear), lf_TextParam("@ItemDescription", 100, sItemDesc))
            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    ' The combos are repositioned only when the item has at least one row for the
                    ' year; otherwise they keep their current selection.
                    inForm.cmbItemDesc.SelectedValue = sItemDescription
                    inForm.cmbPeriod.SelectedValue = sFiscalMonth
                    inForm.cmbYear.SelectedValue = gCurrentYear
                    inForm.txtPrevTaxRate.Text = .Rows(0).Item("PreviousYearTaxRate")
                    inForm.txtCurrentTaxRate.Text = .Rows(0).Item("CurrentYearTaxRate")
                End If
            End With

            ' Main and details are joined on item description only, with year, company and month
            ' filtered separately on both sides, so every detail row of that item, year and month
            ' pairs with the main row.
            sSQL = "SELECT A.GroupType, A.PreviousYearTaxRate,A.CurrentYearTaxRate, A.LessIncomeComponent, B.CodeType, B.CarryAmount," _
                   & "        B.TaxBase, B.TaxRate FROM Trx_EquityComponents_Main A WITH (NOLOCK) INNER JOIN Trx_EquityComponents_Details B WITH (NOLOCK) ON " _
                   & "     A.ItemDescription = B.ItemDescription WHERE A.CompanyID = @CompanyID" _
                   & " AND B.CompanyID = @CompanyID" _
                   & " AND       A.FiscalYear = @FiscalYear" _
                   & " AND B.FiscalYear = @FiscalYear" _
                   & " AND       A.ItemDescription = @ItemDescription" _
                   & " AND CAST(A.FiscalMonth AS INT) = @FiscalMonth" _
                   & " AND       CAST(B.FiscalMonth AS INT) = @FiscalMonth"

            ds.Dispose()
            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lf_TextParam("@CompanyID", 20, gCompanyID), _
                                      lf_TextParam("@FiscalYear", 20, gCurrentYear), lf_TextParam("@ItemDescription", 100, sItemDesc), _
                                      lf_TextParam("@FiscalMonth", 20, sFiscalMonth))
            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.txtCurIncomeCom.Text = .Rows(0).Item("LessIncomeComponent")
                    ' A row coded "HA" fills the historical-adjustment fields and any other code
                    ' fills the carried-forward fields; if several rows share a code, the last one
                    ' wins.
                    For i = 0 To .Rows.Count - 1
                        If .Rows(i).Item("CodeType") = "HA" Then
                            inForm.txtHACarryingAmount.Text = .Rows(i).Item("CarryAmount")
                            inForm.txtHATaxBase.Text = .Rows(i).Item("TaxBase")
                            ' Temporary difference is carrying amount minus tax base; for example,
                            ' 1000 and 600 give 400.
                            inForm.txtHATempDiff.Text = CStr(CDbl(inForm.txtHACarryingAmount.Text) - CDbl(inForm.txtHATaxBase.Text))
                            inForm.txtHATaxRateDiff.Text = CStr(0)
                        Else
                            inForm.txtCFCarryAmount.Text = .Rows(i).Item("CarryAmount")
                            inForm.txtCFTaxBase.Text = .Rows(i).Item("TaxBase")
                            inForm.txtCFTempDiff.Text = CStr(CDbl(inForm.txtCFCarryAmount.Text) - CDbl(inForm.txtCFTaxBase.Text))
                            inForm.txtCFTaxRateDiff.Text = CStr(0)
                        End If
                    Next
                End If
            End With

            ' The stored procedure returns the brought-forward income component, carrying amount
            ' and tax base through output parameters. The bfTaxRate output is read back nowhere
            ' below.
            sSPName = "Finproc_Trx_EquityComponents_Select"
            SparCompanyID.Value = gCompanyID
            SparFiscalYear.Value = gCurrentYear
            SparFiscalMonth.Value = sFiscalMonth
            SparItemDescription.Value = sItemDescription

            SparCarryAmount.Direction = ParameterDirection.Output
            SparTaxBase.Direction = ParameterDirection.Output
            SparTaxRate.Direction = ParameterDirection.Output
            SparIncomeComponent.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, SparCompanyID, SparFiscalYear, SparFiscalMonth, SparItemDescription, _
                                      SparCarryAmount, SparTaxBase, SparTaxRate, SparIncomeComponent)

            inForm.txtbfIncomeCom.Text = SparIncomeComponent.Value
            inForm.txtBFCarryingAmount.Text = SparCarryAmount.Value
            inForm.txtBFTaxBase.Text = SparTaxBase.Value
            inForm.txtBFTaxRateDiff.Text = CStr(0)

            ' The HA row is taxed at the previous year's rate and the CF row at the current
            ' year's.
            inForm.txtHATaxRate.Text = inForm.txtPrevTaxRate.Text
            inForm.txtCFTaxRate.Text = inForm.txtCurrentTaxRate.Text

            ' Liability is temporary difference times rate over 100; for example, 400 at 24 gives
            ' 400 × 0.24 = 96.
            inForm.txtHALiabilities.Text = CStr(CDbl(inForm.txtHATempDiff.Text) * (CDbl(inForm.txtHATaxRate.Text) / 100))
            inForm.txtCFLiabilities.Text = CStr(CDbl(inForm.txtCFTempDiff.Text) * (CDbl(inForm.txtCFTaxRate.Text) / 100))
            inForm.txtBFTempDiff.Text = CStr(CDbl(inForm.txtBFCarryingAmount.Text) - CDbl(inForm.txtBFTaxBase.Text))


            ' The change-in-tax-rate adjustment applies only to period 1, or in every case in
            ' "YEAR" mode. Under late binding the comparison with 1 is numeric, so "01" and "1"
            ' both count as period 1.
            If gTransactionYearType <> "YEAR" Then

                If inForm.cmbPeriod.SelectedValue = 1 Then
                    inForm.txtBFTaxRate.Text = inForm.txtPrevTaxRate.Text
                    ' The adjustment is (previous rate − current rate)/100 × (HA temp diff + BF
                    ' temp diff); for example, 25 and 24 with 400 and 100 give 0.01 × 500 = 5.
                    ' Later periods carry brought-forward balances at the current rate and get no
                    ' adjustment.
                    inForm.txtChgTaxRate.Text = CStr(((CDbl(inForm.txtPrevTaxRate.Text) - CDbl(inForm.txtCurrentTaxRate.Text)) / 100) * (CDbl(inForm.txtHATempDiff.Text) + CDbl(inForm.txtBFTempDiff.Text)))
                Else
                    inForm.txtBFTaxRate.Text = inForm.txtCurrentTaxRate.Text
                    inForm.txtChgTaxRate.Text = CStr(0)
                End If

            Else
                inForm.txtBFTaxRate.Text = inForm.txtPrevTaxRate.Text
                inForm.txtChgTaxRate.Text = CStr(((CDbl(inForm.txtPrevTaxRate.Text) - CDbl(inForm.txtCurrentTaxRate.Text)) / 100) * (CDbl(inForm.txtHATempDiff.Text) + CDbl(inForm.txtBFTempDiff.Text)))
            End If

            ' The brought-forward liability uses whichever rate the branch above chose: the
            ' previous rate for period 1 or "YEAR" mode, the current rate otherwise.
            inForm.txtBFLiabilities.Text = CStr(CDbl(inForm.txtBFTempDiff.Text) * (CDbl(inForm.txtBFTaxRate.Text) / 100))

            ' Movement is closing CF less opening HA and BF; for example, CF 700, HA 400 and BF
            ' 100 give a temporary-difference movement of 200.
            inForm.txtMovementTempDiff.Text = CStr(CDbl(inForm.txtCFTempDiff.Text) - CDbl(inForm.txtHATempDiff.Text) - CDbl(inForm.txtBFTempDiff.Text))
            inForm.txtMovementLiabilities.Text = CStr(CDbl(inForm.txtCFLiabilities.Text) - CDbl(inForm.txtHALiabilities.Text) - CDbl(inForm.txtBFLiabilities.Text))

            inForm.txtIncomeComTaxRate.Text = inForm.txtCurrentTaxRate.Text
            ' The income component is taxed at the current year's rate; for example, 500 at 24
            ' gives 120.
            inForm.txtIncomeComLiabilities.Text = CStr(CDbl(inForm.txtCurIncomeCom.Text) * CDbl(inForm.txtIncomeComTaxRate.Text) / 100)
            ' This reads txtStatutoryTaxRate, which gf_IntializeForm fills; for example, statutory
            ' 26, current 24 and income component 500 give 0.02 × 500 = 10.
            inForm.txtIncomeComTaxRateDiff.Text = CStr(((CDbl(inForm.txtStatutoryTaxRate.Text) - CDbl(inForm.txtCurrentTaxRate.Text)) / 100) * CDbl(inForm.txtCurIncomeCom.Text))
            ' The equity component totals add the change-in-rate adjustment and the income
            ' component liability to the movement liability, and the income component amount to
            ' the movement temporary difference.
            inForm.txtEquityComLiabilities.Text = CStr(CDbl(inForm.txtMovementLiabilities.Text) + CDbl(inForm.txtChgTaxRate.Text) + CDbl(inForm.txtIncomeComLiabilities.Text))
            inForm.txtEquityComTempDiff.Text = CStr(CDbl(inForm.txtMovementTempDiff.Text) + CDbl(inForm.txtCurIncomeCom.Text))

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs every check rather than stopping at the first failure, so all invalid fields get an
    ''' error marker at once, and returns False if any check failed.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
            With inForm
                If .cmbItemDesc.Text = "" Then
                    mdiMain.ErrorProvider.SetError(.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                    gf_Validate = False
                End If

                ' Both tax rates must lie from 0 to 100 inclusive, so 100 passes and 100.5 or −1
                ' is flagged.
                If clsExtended.IsDBNumberNull(.txtPrevTaxRate.Text) < 0 Or clsExtended.IsDBNumberNull(.txtPrevTaxRate.Text) > 100 Then
                    mdiMain.ErrorProvider.SetError(.txtPrevTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    gf_Validate = False
                End If
                If clsExtended.IsDBNumberNull(.txtCurrentTaxRate.Text) < 0 Or clsExtended.IsDBNumberNull(.txtCurrentTaxRate.Text) > 100 Then
                    mdiMain.ErrorProvider.SetError(.txtCurrentTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    gf_Validate = False
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Builds the equity movement report for the item range and from-period on the report screen,
    ''' in the current company and year. RptType "Details" picks the detail layout and title; any
    ''' other value picks the summary ones.
    ''' </summary>
    Public Function gf_LoadReport(ByRef inForm As Object, ByRef RptType As String) As Boolean
        Dim SparYear As SqlParameter
        Dim SparPeriod As SqlParameter
        Dim SparCompanyID As SqlParameter
        Dim SparFromItemDesc As SqlParameter
        Dim SparToItemDesc As SqlParameter
        Dim SparReturnResult As SqlParameter
        Dim DS As DataSet
        Dim sSPName As String
        Dim sRptName As String
        Dim sDetail As String

        '''' sSPName As String is defined
        '''' SparYear As SqlParameter is defined
        '''' SparPeriod As SqlParameter is defined
        '''' SparReturnResult As SqlParameter is defined 
        '''' DS As DataSet is defined
        '''' sRptName As String is defined
        '''' sDetail As String is defined
        '''' SparCompanyID As SqlParameter is defined
        '''' SparFromItemDesc As SqlParameter is defined
        '''' SparToItemDesc As SqlParameter is defined

        Try
            SparYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            SparPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            SparCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            SparFromItemDesc = New SqlParameter("@sFromItemDesc", SqlDbType.NVarChar, 100)
            SparToItemDesc = New SqlParameter("@sToItemDesc", SqlDbType.NVarChar, 100)

            SparReturnResult = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            If RptType = "Details" Then
                sRptName = "Rpt_EquityMovement.rdlc"
                sDetail = "Deferred Taxation Movement - Equity Components (Detail)"
            Else
                sRptName = "Rpt_EquityMovementSummary.rdlc"
                sDetail = "Deferred Taxation Movement - Equity Components (Summary)"
            End If
            sSPName = "DS_Temp_Rpt_QuanliyingSummary"

            SparYear.Value = gCurrentYear
            ' In "YEAR" mode the from-period combo is hidden but still holds the max period set by
            ' gf_IntializeForm, so that value is what reaches the procedure.
            SparPeriod.Value = inForm.cmbFromPeriod.SelectedValue
            SparCompanyID.Value = gCompanyID
            SparFromItemDesc.Value = inForm.cmbFromMainCat.SelectedValue
            SparToItemDesc.Value = inForm.cmbToMainCat.SelectedValue
            SparReturnResult.Value = True


            ' This name is both the procedure run here and the name passed to gf_ExecuteReport
            ' along with the returned DataSet.
            sSPName = "Finproc_Rpt_EquityComponents_Movement"
            DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sSPName, SparYear, SparPeriod, SparCompanyID, _
                                        SparFromItemDesc, SparToItemDesc, SparReturnResult)

            ' The report form built by gclsReport is shown inside mdiMain with the chosen title
            ' and .rdlc layout.
            ShowForm(gclsReport.gf_ExecuteReport(DS, sDetail, sSPName, sRptName, gCompanyName), mdiMain)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Moves cmbPeriod to the month after the highest month saved for the selected item in the
    ''' current year, and stays on that highest month when it already equals the year's max period.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim ds As DataSet
        Dim sSQL As String
        Dim sMaxPeriod As String
        Dim sNextPeriod As String
        Dim sPeriod As String
        Dim sItemDesc As String
        Dim dtTemp As DataTable

        '''' sMaxPeriod As String is defined
        '''' sNextPeriod As String is defined
        '''' sSQL As string is defined
        '''' ds As DataSet is defined
        '''' dtTemp As DataTable is defined

        Try
            sMaxPeriod = clsExtended.retrieveMaxPeriod(gCurrentYear)
            sItemDesc = clsExtended.IsDBStrNull(inform.cmbItemDesc.SelectedValue)
            ' Only main rows that have at least one matching detail description count. The details
            ' side is filtered by company only, so a detail row from another year also lets a main
            ' row count.
            sSQL = "SELECT MAX(CAST(A.FiscalMonth AS int)) As MaxMonth FROM Trx_EquityComponents_Main A WITH (NOLOCK) INNER JOIN Trx_EquityComponents_Details B WITH (NOLOCK) ON " _
                    & "     A.ItemDescription=B.ItemDescription WHERE A.CompanyID= @CompanyID" _
                    & " AND B.CompanyID= @CompanyID" _
                    & " AND       A.FiscalYear= @FiscalYear" _
                    & " AND A.ItemDescription = @ItemDescription"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lf_TextParam("@CompanyID", 20, gCompanyID), _
                                      lf_TextParam("@FiscalYear", 20, gCurrentYear), lf_TextParam("@ItemDescription", 100, sItemDesc))

            sPeriod = inform.cmbPeriod.SelectedValue
            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    ' MAX over no matching rows still returns one row, holding NULL; in that case
                    ' the period combo is left as it was.
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sNextPeriod = .Rows(0).Item("MaxMonth")
                        ' The values are compared as strings; for example, a highest saved month
                        ' of 5 with a max period of "12" selects "6", while a highest saved month
                        ' of 12 keeps "12".
                        If Not sNextPeriod = sMaxPeriod Then
                            sPeriod = CStr(CInt(sNextPeriod) + 1)
                            inform.cmbPeriod.SelectedValue = sPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = sNextPeriod
                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many main rows the item has in the current year across all months, so 0 means
    ''' the item is new for the year. If the query throws, the handler runs and 0 is returned,
    ''' because the result is set only at the end.
    ''' </summary>
    Public Function gf_CheckGroupType(ByRef inForm As Object, ByRef sItemDescription As String, ByRef sFiscalMonth As String) As Integer
        Dim iCount As Integer
        Dim ds As DataSet
        Dim sSQL As String
        Dim sItemDesc As String

        '''' sSQL As string is defined
        '''' ds As DataSet is defined

        Try
            iCount = 0
            sItemDesc = sItemDescription
            sSQL = "SELECT * FROM Trx_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" _
                   & " AND FiscalYear = @FiscalYear" _
                   & " AND       ItemDescription = @ItemDescription"
            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lf_TextParam("@CompanyID", 20, gCompanyID), _
                                      lf_TextParam("@FiscalYear", 20, gCurrentYear), lf_TextParam("@ItemDescription", 100, sItemDesc))

            If ds.Tables.Count > 0 Then
                iCount = ds.Tables(0).Rows.Count
            End If

            gf_CheckGroupType = iCount

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Builds an NVarChar input parameter of the given size for the text queries above. A Nothing
    ''' value becomes an empty string; a DBNull value is passed through unchanged, since it is not
    ''' Nothing.
    ''' </summary>
    Private Function lf_TextParam(ByVal sName As String, ByVal iSize As Integer, ByVal oValue As Object) As SqlParameter
        Dim oParam As New SqlParameter(sName, SqlDbType.NVarChar, iSize)
        oParam.Value = If(oValue, CObj(String.Empty))
        Return oParam
    End Function

    ''' <summary>
    ''' Resets every figure on the entry form to "0", so that fields whose values are not found in
    ''' the database still parse as numbers in gf_RetrieveRecord.
    ''' </summary>
    Private Sub InitializeData(ByRef inForm As Object)

        With inForm
            .txtPrevTaxRate.Text = CStr(0)
            .txtCurrentTaxRate.Text = CStr(0)
            .txtCurIncomeCom.Text = CStr(0)
            .txtHACarryingAmount.Text = CStr(0)
            .txtHATaxBase.Text = CStr(0)
            .txtHATaxRate.Text = CStr(0)
            .txtHATempDiff.Text = CStr(0)
            .txtHALiabilities.Text = CStr(0)
            .txtHATaxRateDiff.Text = CStr(0)
            .txtCFCarryAmount.Text = CStr(0)
            .txtCFTaxBase.Text = CStr(0)
            .txtCFTaxRate.Text = CStr(0)
            .txtCFTempDiff.Text = CStr(0)
            .txtCFLiabilities.Text = CStr(0)
            .txtCFTaxRateDiff.Text = CStr(0)
            .txtbfIncomeCom.Text = CStr(0)
            .txtBFCarryingAmount.Text = CStr(0)
            .txtBFTaxBase.Text = CStr(0)
            .txtBFTempDiff.Text = CStr(0)
            .txtBFTaxRate.Text = CStr(0)
            .txtBFLiabilities.Text = CStr(0)
            .txtTotIncomeCom.Text = CStr(0)
            .txtMovementTempDiff.Text = CStr(0)
            .txtMovementLiabilities.Text = CStr(0)
            .txtChgTaxRate.Text = CStr(0)
            .txtIncomeComTaxRate.Text = CStr(0)
            .txtIncomeComLiabilities.Text = CStr(0)
            .txtIncomeComTaxRateDiff.Text = CStr(0)
            .txtEquityComLiabilities.Text = CStr(0)
            .txtEquityComTempDiff.Text = CStr(0)
        End With
    End Sub

    ''' <summary>
    ''' Shows the historical-adjustment block only for period 1. In "YEAR" mode the label, the HA
    ''' carrying amount and the change-in-rate line are always shown.
    ''' </summary>
    Public Sub DisableHistoricalAdj(ByVal inform As Object)
        ' While the combo is still being bound, SelectedValue can be the DataRowView of the row
        ' instead of the month value; the method returns early then, so no visibility is changed.
        If inform.cmbPeriod.SelectedValue.ToString.Equals("System.Data.DataRowView") Then
            Exit Sub
        End If

        With inform
            ' The comparison with 1 is numeric under late binding, so both "1" and "01" show the
            ' block.
            If Not .cmbPeriod.SelectedValue = 1 Then
                .lblHistoricalAdj.Visible = False
                .txtHACarryingAmount.Visible = False
                .txtHATaxBase.Visible = False
                .txtHATempDiff.Visible = False
                .txtHATaxRate.Visible = False
                .txtHALiabilities.Visible = False
                .txtHATaxRateDiff.Visible = False
                .lblHAPercent.Visible = False
                .lblLessChgTaxRate.Visible = False
                .txtChgTaxRate.Visible = False
            Else
                .lblHistoricalAdj.Visible = True
                .txtHACarryingAmount.Visible = True
                .txtHATaxBase.Visible = True
                .txtHATempDiff.Visible = True
                .txtHATaxRateDiff.Visible = True
                .txtHATaxRate.Visible = True
                .txtHALiabilities.Visible = True
                .lblHAPercent.Visible = True
                .lblLessChgTaxRate.Visible = True
                .txtChgTaxRate.Visible = True
            End If
            ' This runs after the branch above, so in "YEAR" mode these four controls are shown
            ' whatever the period. The HA tax base, temp diff, rate, liability and rate-difference
            ' fields keep the visibility set above.
            If gTransactionYearType = "YEAR" Then
                .lblHistoricalAdj.Visible = True
                .txtHACarryingAmount.Visible = True
                .txtChgTaxRate.Visible = True
                .lblLessChgTaxRate.Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks the user group's permission on the "SingleAssetEquity" form, the save permission when
    ''' blnIsSave is True and the delete permission otherwise. Any exception makes it return False,
    ''' so an error denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim sControlName As String
        Dim iUserId As Integer
        Try
            'Initialized return value to true
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                sControlName = "SingleAssetEquity"
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm(sControlName, UserGroupId)
            Else
                sControlName = "SingleAssetEquity"
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm(sControlName, UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
