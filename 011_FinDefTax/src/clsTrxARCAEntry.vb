' Runs a capital allowance entry screen. It lists the current year's entries in a summary grid and
' sets up the period, asset type and CA item lookups. It fills brought-forward balances and
' current-period transfer, disposal and hire purchase movements, computes the annual allowance,
' and validates, saves, reloads and deletes one entry. Every query is scoped by the shared
' gCompanyID and gCurrentYear, and gTransactionYearType "YEAR" hides the period selector and
' preselects the last period instead. A save runs in one transaction: for an existing entry it
' first clears the detail rows through gf_DeleteRecord with bAll False, then writes an audit
' record, the main row and two detail rows (QUALIFYING and NONQUALIFYING) through pf_SaveDetail.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' The parameterless overrides required by clsData do no work and return False; the screen's work
''' is done by the Overloads versions that take the form's controls by reference.
''' </summary>
Public Class clsTrxARCAEntry : Inherits clsData

    ''' <summary>
    ''' Used only by the detailed gf_RetrieveRecord to rebuild the main category and sub category
    ''' lookups in order while an entry is reloaded.
    ''' </summary>
    Dim pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Used only by the detailed gf_RetrieveRecord to rebuild the asset item lookup after the sub
    ''' category has been set.
    ''' </summary>
    Dim pclsMARCAItem As New clsMARCAItem

    Public Sub New()
        MyBase.New()
    End Sub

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
    ''' Sets up the list side of the screen and the header lookups. The grid shows every entry of
    ''' the company for gCurrentYear. The period lookup is either shown or hidden and preset to the
    ''' last period, depending on gTransactionYearType. The grid column names below must match the
    ''' aliases in the SELECT, or the indexer throws and the error handler reports it.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboAssetType As DrateTix.FMerge_LookUp) As Boolean
        Dim sSql As String
        Dim dsTemp As DataSet

        Try

            ' Ordering by CAST(FiscalMonth AS int) keeps months numeric: as text, "1", "2", "10"
            ' would sort as "1", "10", "2". Ties within a month sort by asset item code, then CA
            ' item code.
            sSql = "SELECT Fin_AR_CAEntry_Code, C.Code AS AssetItemCode, C.Description AS AssetItem, B.Code, B.Description, FiscalMonth FROM Trx_AR_CAEntry_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON      A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code      INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code" & _
                  " WHERE A.CompanyID = '" & gCompanyID & _
                  "' AND FiscalYear = '" & gCurrentYear & _
                  "' ORDER BY CAST(FiscalMonth AS int), C.Code, B.Code"
            dsTemp = clsConnection.gf_ExecuteDataset(sSql)

            With dgvSummary.dgvData
                .DataSource = dsTemp.Tables(0)
                .Refresh()

                ' The entry key stays in the bound table, so a selected row can still supply it,
                ' but it is hidden from the user.
                .Columns("Fin_AR_CAEntry_Code").Visible = False
                .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                .Columns("AssetItemCode").Width = 100
                .Columns("AssetItem").HeaderText = "Asset Item Description"
                .Columns("AssetItem").Width = 200
                .Columns("Code").HeaderText = "CA Item Code"
                .Columns("Code").Width = 100
                .Columns("Description").HeaderText = "CA Item Description"
                .Columns("Description").Width = 200
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Intialize Tab Page
            txtYear.Text = gCurrentYear
            ' Periods are listed in StartDate order, and FiscalMonth is the value that later code
            ' reads through cboPeriod.Text("FiscalMonth").
            With cboPeriod
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK) "
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' "
                .OrderBy = "ORDER BY StartDate"
                .ReturnValue = "FiscalMonth"
            End With

            ' In YEAR mode the period is not chosen by hand. Preselecting the maximum period gives
            ' gf_Validate's duplicate check and gf_SaveRecord a FiscalMonth to read, even though
            ' the blank-period check is skipped in this mode.
            If gTransactionYearType = "YEAR" Then
                cboPeriod.Visible = False
                lblPeriod.Visible = False

                'retrieve max period
                cboPeriod.ReturnID(clsExtended.retrieveMaxPeriod(""), "FiscalMonth")
            Else
                cboPeriod.Visible = True
                lblPeriod.Visible = True
            End If

            ' The asset type lookup lists all types of the company by code and displays the
            ' description. It is the parent that gf_RetrieveRecord sets first when rebuilding the
            ' category chain.
            With cboAssetType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Limits the CA item lookup to the items that belong to the asset item currently chosen in
    ''' cboAssetItem. It must therefore be called after the asset item is set; gf_RetrieveRecord
    ''' calls it between setting the asset item and the CA item.
    ''' </summary>
    Public Function gf_CAItem(ByRef cboCAItem As DrateTix.FMerge_LookUp, ByRef cboAssetItem As DrateTix.FMerge_LookUp) As Boolean
        With cboCAItem
            .ConnectionString = clsConnection.strConnection
            .SetQuerry = "SELECT Fin_AR_CAItem_Code, Code, Description FROM M_AR_CAItem WITH (NOLOCK) "
            .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & cboAssetItem.Text("Fin_AR_Item_Code") & "'"
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With
    End Function

    ''' <summary>
    ''' Loads the rate class and the initial and annual rates of the selected CA item. If no row
    ''' matches, the controls keep their values; errors are reported.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboCAItem As DrateTix.FMerge_LookUp, ByRef txtCAClass As DrateTix.FMerge_TextBox, ByRef txtIA As DrateTix.FMerge_NumberBox, ByRef txtAA As DrateTix.FMerge_NumberBox, ByRef chkAARateFactor As CheckBox) As Boolean
        Dim sSql As String
        Dim dsTemp As DataSet

        Try

            dsTemp = New DataSet

            ' The class description shown in txtCAClass comes from the rate table, joined through
            ' the CA item's Fin_Class_Code. An item whose class has no rate row returns no rows.
            sSql = "SELECT B.Description, InitialAllowanceRate, AnnualAllowanceRate, AnnualAllowanceRateFactor FROM M_AR_CAItem A WITH (NOLOCK) INNER JOIN M_AR_RateOfCapitalAllowance B WITH (NOLOCK) ON A.Fin_Class_Code = B.Fin_Class_Code WHERE A.CompanyID = @CompanyID" & _
                  " AND Fin_AR_CAItem_Code = @CAItemCode"
            dsTemp = pf_ExecuteDataset(sSql, pf_TextParameter("@CompanyID", gCompanyID), _
                                       pf_TextParameter("@CAItemCode", cboCAItem.Text("Fin_AR_CAItem_Code")))

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtCAClass.Text = .Rows(0).Item("Description")
                            txtIA.Text = clsExtended.FormatNumber(.Rows(0).Item("InitialAllowanceRate"), False)
                            txtAA.Text = clsExtended.FormatNumber(.Rows(0).Item("AnnualAllowanceRate"), False)
                            ' This checkbox later selects which annual allowance formula
                            ' gs_ComputeAAPartB applies.
                            chkAARateFactor.Checked = clsExtended.IsDBBitNull(.Rows(0).Item("AnnualAllowanceRateFactor"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Gets the balances brought forward for one CA item and period from the stored procedure. The
    ''' qualifying and residual balances go to the two text boxes. The prior-period annual and
    ''' initial allowances go back through the ByRef numbers, which gs_ComputeAAPartB later
    ''' subtracts.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef sFin_AR_CAItem_Code As String, ByRef sFiscalMonth As String, ByRef txtCAExpdentireBalBf As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAResidualBalBf As DrateTix.FMerge_NumberBox, ByRef numPrePeriodAA As Double, ByRef numPrePeriodIA As Double)
        Dim dsTemp As DataSet
        Dim sparCompanyID, sparYear, sparMonth, sparAssetItem, sparTransactionType, sparResBF, _
        sparAnualAllowances, sparInitialAllowances, sparQlyBF As SqlParameter
        Dim sSPName As String

        Try
            dsTemp = New DataSet
            ' The two ByRef totals are reset before the call, so an error reported before they are
            ' assigned leaves them at 0 rather than at a previous item's values.
            numPrePeriodAA = 0
            numPrePeriodIA = 0

            sSPName = "Finproc_Trx_AR_CAEntry_BFRetrieve"
            sparCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sparYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sparMonth = New SqlParameter("@sMonth", SqlDbType.NVarChar, 20)
            sparAssetItem = New SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            sparTransactionType = New SqlParameter("@sTransactionType", SqlDbType.NVarChar, 20)
            sparResBF = New SqlParameter("@sResBF", SqlDbType.Float)
            sparQlyBF = New SqlParameter("@sQlyBF ", SqlDbType.Float)
            sparAnualAllowances = New SqlParameter("@sAnualAllowances", SqlDbType.Float)
            sparInitialAllowances = New SqlParameter("@sInitialAllowances", SqlDbType.Float)

            sparCompanyID.Value = gCompanyID
            sparYear.Value = gCurrentYear
            sparMonth.Value = sFiscalMonth
            sparAssetItem.Value = sFin_AR_CAItem_Code
            sparTransactionType.Value = gTransactionYearType
            ' The four balances come back only as output parameters, so these directions must
            ' match OUTPUT parameters declared on the procedure.
            sparResBF.Direction = ParameterDirection.Output
            sparQlyBF.Direction = ParameterDirection.Output
            sparAnualAllowances.Direction = ParameterDirection.Output
            sparInitialAllowances.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sparCompanyID, sparYear, sparMonth, _
                                               sparAssetItem, sparTransactionType, sparResBF, sparQlyBF, sparAnualAllowances, sparInitialAllowances)

            ' The two boxes are filled before the two numbers are read. A DBNull in an allowance
            ' output would fail the conversion to Double and be reported, leaving the boxes
            ' already set and the numbers at 0.
            txtCAExpdentireBalBf.Text = clsExtended.FormatNumber(sparQlyBF.Value, False)
            txtCAResidualBalBf.Text = clsExtended.FormatNumber(sparResBF.Value, False)
            numPrePeriodAA = sparAnualAllowances.Value
            numPrePeriodIA = sparInitialAllowances.Value

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Collects this period's movements for one CA item from three transaction sources, using only
    ''' their QUALIFYING detail rows. Transfers out of the item count negative and transfers into it
    ''' count positive, and both are summed into one net transfer pair. Disposals count negative.
    ''' The hire purchase principal fills both the expenditure and the residual HP boxes.
    ''' </summary>
    Public Sub gs_RetrieveCurrentPeriodLinkage(ByRef sFin_AR_CAItem_Code As String, ByRef sFiscalMonth As String, _
                                               ByRef txtCAExpenditureHPInstall As DrateTix.FMerge_NumberBox, ByRef txtCAResidualHPInstall As DrateTix.FMerge_NumberBox, _
                                               ByRef txtCAExpenditureTransfer As DrateTix.FMerge_NumberBox, ByRef txtCAResidualTransfer As DrateTix.FMerge_NumberBox, _
                                               ByRef txtCAExpenditureDisp As DrateTix.FMerge_NumberBox, ByRef txtCAResidualDisp As DrateTix.FMerge_NumberBox)
        Dim dsTemp As DataSet
        Dim numTempCostAmt As Double
        Dim numTempTWDV As Double
        Dim numTempPrincipleAmt As Double
        Dim numTempTransferCostAmt As Double
        Dim numTempTransferTWDV As Double
        Dim sSQL As String

        Try
            dsTemp = New DataSet

            ' Transfers out of this CA item are negated. The aggregate always returns one row, and
            ' the outer ISNULL turns "no matching rows" into 0.
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, ISNULL(SUM(ISNULL(ResidualAmt,0)) * -1,0) AS ResidualAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
              "WHERE FiscalYear = @FiscalYear" & _
              " AND CAST(FiscalMonth AS int) = @FiscalMonth" & _
              " AND       CompanyID = @CompanyID" & _
              " AND       Fin_From_AR_CAItem_Code = @CAItemCode" & _
              " AND DataType = 'QUALIFYING'"
            ' FiscalMonth is passed as text and compared with CAST(FiscalMonth AS int). SQL Server
            ' converts the parameter to int, so a month such as "6" matches stored "06" or "6",
            ' but a non-numeric month raises an error that is reported.
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FiscalYear", gCurrentYear), pf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                       pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@CAItemCode", sFin_AR_CAItem_Code))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numTempTransferCostAmt = numTempTransferCostAmt + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            numTempTransferTWDV = numTempTransferTWDV + clsExtended.IsDBNumberNull(.Rows(0).Item("ResidualAmt"))
                        End If
                    End With
                End If
            End With

            ' Transfers into this CA item are added on top of the outgoing total. For example, 500
            ' out and 200 in give a net transfer of -500 + 200 = -300.
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, ISNULL(SUM(ISNULL(ResidualAmt,0)),0) AS ResidualAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                "WHERE FiscalYear = @FiscalYear" & _
                " AND CAST(FiscalMonth AS int) = @FiscalMonth" & _
                " AND       CompanyID = @CompanyID" & _
                " AND       Fin_To_AR_CAItem_Code = @CAItemCode" & _
                " AND DataType = 'QUALIFYING'"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FiscalYear", gCurrentYear), pf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                       pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@CAItemCode", sFin_AR_CAItem_Code))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numTempTransferCostAmt = numTempTransferCostAmt + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            numTempTransferTWDV = numTempTransferTWDV + clsExtended.IsDBNumberNull(.Rows(0).Item("ResidualAmt"))
                        End If
                    End With
                End If
            End With

            ' Disposal cost and TWDV are negated, so the disposal boxes hold negative amounts.
            ' gf_Validate compares these amounts by absolute value.
            sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, ISNULL(SUM(ISNULL(TWDV,0)) * -1,0) AS TWDV FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                "WHERE FiscalYear = @FiscalYear" & _
                " AND CAST(FiscalMonth AS int) = @FiscalMonth" & _
                " AND       CompanyID = @CompanyID" & _
                " AND       Fin_AR_CAItem_Code = @CAItemCode" & _
                " AND DataType = 'QUALIFYING'"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FiscalYear", gCurrentYear), pf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                       pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@CAItemCode", sFin_AR_CAItem_Code))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numTempCostAmt = numTempCostAmt + clsExtended.IsDBNumberNull(.Rows(0).Item("Cost"))
                            numTempTWDV = numTempTWDV + clsExtended.IsDBNumberNull(.Rows(0).Item("TWDV"))
                        End If
                    End With
                End If
            End With

            ' Only the principal is summed. The same figure is written to both the expenditure and
            ' the residual HP boxes below.
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON      A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                "WHERE FiscalYear = @FiscalYear" & _
                " AND CAST(FiscalMonth AS int) = @FiscalMonth" & _
                " AND       CompanyID = @CompanyID" & _
                " AND       Fin_AR_CAItem_Code = @CAItemCode" & _
                " AND DataType = 'QUALIFYING'"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FiscalYear", gCurrentYear), pf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                       pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@CAItemCode", sFin_AR_CAItem_Code))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numTempPrincipleAmt = numTempPrincipleAmt + clsExtended.IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            ' All six boxes are written only after the four queries succeed. Any failure is
            ' reported and leaves every box unchanged.
            txtCAExpenditureHPInstall.Text = clsExtended.FormatNumber(numTempPrincipleAmt, False)
            txtCAResidualHPInstall.Text = clsExtended.FormatNumber(numTempPrincipleAmt, False)
            txtCAExpenditureTransfer.Text = clsExtended.FormatNumber(numTempTransferCostAmt, False)
            txtCAResidualTransfer.Text = clsExtended.FormatNumber(numTempTransferTWDV, False)
            txtCAExpenditureDisp.Text = clsExtended.FormatNumber(numTempCostAmt, False)
            txtCAResidualDisp.Text = clsExtended.FormatNumber(numTempTWDV, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turns numComputeAA, in place, into this period's annual allowance. The amount is scaled by
    ''' sFiscalMonth over the number of M_Period rows for the year, and by CaValue1/CaValue2 when
    ''' chkAARateFactor is checked. It is then rounded, reduced by the allowance already taken in
    ''' earlier periods, and capped at the carried-forward residual less this period's initial
    ''' allowance.
    ''' </summary>
    Public Sub gs_ComputeAAPartB(ByRef chkAARateFactor As CheckBox, ByRef numComputeAA As Double, ByRef sFiscalMonth As String, _
                                 ByRef numCarriedForwardRes As Double, ByRef numComputeIA As Double, ByRef numPrePeriodAA As Double)
        Dim intDayCount, intTaxYr, intCaValue1, intCaValue2 As Integer
        Dim dsTemp As DataSet
        Dim sSQL As String

        ' sFiscalMonth must convert with CDbl. Any failure is reported and leaves numComputeAA
        ' holding whatever value it had at that point.
        Try
            dsTemp = New DataSet
            intCaValue1 = 0
            intCaValue2 = 0
            intDayCount = 0

            ' CaValue1 and CaValue2 stay 0 when the company has no profile row. With the rate
            ' factor checked, that makes 0/0, which is NaN, and the NaN carries into the result.
            sSQL = "SELECT CaValue1,CaValue2 FROM M_CompanyProfile WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            intCaValue1 = .Rows(0)("CaValue1")
                            intCaValue2 = .Rows(0)("CaValue2")
                        End If
                    End With
                End If
            End With

            ' intDayCount holds the number of M_Period rows for the year. With none, it stays 0,
            ' the division yields positive infinity, and the cap below ends up deciding the
            ' result.
            sSQL = "SELECT COUNT(FiscalMonth) FROM M_Period WITH (NOLOCK) WHERE FiscalYear='" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            intDayCount = .Rows(0)(0)
                        End If
                    End With
                End If
            End With

            ' A zero or negative starting amount gives 0 outright. It is not scaled, reduced or
            ' capped.
            If numComputeAA > 0 Then
                If chkAARateFactor.Checked Then
                    ' Example: CaValue1 1, CaValue2 2, month "6", 12 periods and 1200 give (1/2) ×
                    ' (6/12) × 1200 = 300.
                    numComputeAA = ((intCaValue1 / intCaValue2) * (CDbl(sFiscalMonth) / intDayCount)) * numComputeAA
                Else
                    ' Example: month "6", 12 periods and 1200 give (6/12) × 1200 = 600.
                    numComputeAA = (CDbl(sFiscalMonth) / intDayCount) * numComputeAA
                End If

                ' Math.Round here rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. The
                ' rounding happens before the prior-period amount is taken off.
                numComputeAA = Math.Round(numComputeAA, 0)
                ' Example: 600 less 400 already claimed leaves 200. The result is not floored at
                ' zero, so a prior amount above the scaled figure gives a negative allowance.
                numComputeAA = numComputeAA - numPrePeriodAA

                'amount > CarriedForwardRes - numIA
                If numComputeAA > numCarriedForwardRes - numComputeIA Then
                    ' Example: residual 1000 and initial allowance 900 cap the 200 above at 100.
                    ' The cap keeps annual plus initial allowance within the residual carried
                    ' forward.
                    numComputeAA = numCarriedForwardRes - numComputeIA
                End If
            Else
                numComputeAA = 0
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entry in a fixed order and stops at the first failure, marking that one control.
    ''' The order is: period (unless YEAR mode), then type, main and sub category (unless the filter
    ''' option is checked), asset item, AR profile existence, CA item, duplicate entry, and finally
    ''' the two disposal limits. It returns True only when every check passes, and False after a
    ''' reported exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef chkFilterOption As CheckBox, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboType As DrateTix.FMerge_LookUp, _
                                ByRef cboMainCat As DrateTix.FMerge_LookUp, ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                ByRef cboAssetItem As DrateTix.FMerge_LookUp, ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                ByRef txtCAExpenditureDisp As DrateTix.FMerge_NumberBox, ByRef txtCAExpenditureHistAdj As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAExpdentireBalBf As DrateTix.FMerge_NumberBox, ByRef txtCAExpenditureAddition As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAExpenditureHPInstall As DrateTix.FMerge_NumberBox, ByRef txtCAExpenditureTransfer As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAExpenditureAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualDisp As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAResidualHistAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualBalBf As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAResidualAddition As DrateTix.FMerge_NumberBox, ByRef txtCAResidualHPInstall As DrateTix.FMerge_NumberBox, _
                                ByRef txtCAResidualTransfer As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAdj As DrateTix.FMerge_NumberBox) As Boolean
        Dim sSQL As String
        Dim dsTemp As DataSet
        Dim numTotal As Double
        Dim sParentControl As String

        Try
            gf_Validate = True
            ' Marks left by an earlier validation run are cleared first, so only the current
            ' failure is shown.
            ErrorProvider.Clear()

            dsTemp = New DataSet
            sParentControl = ""

            'Check Header controls
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If chkFilterOption.Checked = False Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Exit Function
                End If

                If cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If

                If cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, clsError.resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            'Fixed Asset
            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                gf_Validate = False
                Exit Function
            End If

            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("NoARProfile"))
                gf_Validate = False
                Exit Function
            End If

            'CA Item
            If cboCAItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidCAItemDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' The CA item key is kept for the duplicate query below.
            sParentControl = cboCAItem.Text("Fin_AR_CAItem_Code")

            ' An entry is a duplicate if another one exists for the same company, year, period and
            ' CA item. When an existing entry is being edited, sFinCode excludes that entry, so
            ' saving it again does not count as a duplicate of itself.
            sSQL = "SELECT * FROM Trx_AR_CAEntry_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID AND FiscalYear = " & _
                        "@FiscalYear AND       FiscalMonth = @FiscalMonth" & _
                        " AND Fin_AR_CAItem_Code = @CAItemCode"
            If sFinCode <> "" Then
                sSQL = sSQL & " AND  Fin_AR_CAEntry_Code <> @FinCode"
            End If

            ' @FinCode is always supplied, even when the query text does not use it. An unused
            ' parameter is accepted by the command, and pf_TextParameter turns Nothing into "".
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@FiscalYear", gCurrentYear), _
                                       pf_TextParameter("@FiscalMonth", cboPeriod.Text("FiscalMonth")), pf_TextParameter("@CAItemCode", sParentControl), _
                                       pf_TextParameter("@FinCode", sFinCode))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' In YEAR mode the period control is hidden, so the duplicate is
                            ' marked only on the CA item.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With

            'Disposal of CA
            numTotal = 0

            ' Disposals are held as negative amounts, so their absolute value is compared with the
            ' sum of the other six expenditure components. Example: BF 1000, addition 200,
            ' transfer -300 and the rest 0 give 900; a disposal of -950 fails because 950 > 900,
            ' while -900 passes.
            numTotal = clsExtended.IsDBNumberNull(txtCAExpenditureDisp.Text)
            If Math.Abs(numTotal) > clsExtended.IsDBNumberNull(txtCAExpenditureHistAdj.Text) + clsExtended.IsDBNumberNull(txtCAExpdentireBalBf.Text) + _
                                    clsExtended.IsDBNumberNull(txtCAExpenditureAddition.Text) + clsExtended.IsDBNumberNull(txtCAExpenditureHPInstall.Text) + _
                                    clsExtended.IsDBNumberNull(txtCAExpenditureTransfer.Text) + clsExtended.IsDBNumberNull(txtCAExpenditureAdj.Text) Then
                mdiMain.ErrorProvider.SetError(txtCAExpenditureDisp, clsError.resourcesError.GetString("InvalidDisposal"))
                gf_Validate = False
                Exit Function
            End If

            numTotal = 0

            ' The same limit applies to the residual side, using the residual boxes of each
            ' component.
            numTotal = clsExtended.IsDBNumberNull(txtCAResidualDisp.Text)
            If Math.Abs(numTotal) > clsExtended.IsDBNumberNull(txtCAResidualHistAdj.Text) + clsExtended.IsDBNumberNull(txtCAResidualBalBf.Text) + _
                                    clsExtended.IsDBNumberNull(txtCAResidualAddition.Text) + clsExtended.IsDBNumberNull(txtCAResidualHPInstall.Text) + _
                                    clsExtended.IsDBNumberNull(txtCAResidualTransfer.Text) + clsExtended.IsDBNumberNull(txtCAResidualAdj.Text) Then
                mdiMain.ErrorProvider.SetError(txtCAResidualDisp, clsError.resourcesError.GetString("InvalidDisposal"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' With bAll True, removes a whole entry in its own transaction: detail rows, audit record,
    ''' then the main row. With bAll False, removes only the detail rows and relies on the caller's
    ''' transaction, as gf_SaveRecord does before rewriting them. An empty sFinCode exits at once
    ''' and returns False without touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        Dim spar_Fin_AR_CAEntry_Code As SqlParameter
        Dim sSPName As String
        Dim sFiscalYear, sFiscalMonth, strDescription, strCode As String

        Try
            sFiscalYear = ""
            sFiscalMonth = ""
            strDescription = ""
            strCode = ""

            If sFinCode = "" Then Exit Function
            ' The transaction is opened only for a full delete. A detail-only delete runs inside
            ' the transaction gf_SaveRecord has already opened.
            If bAll Then clsConnection.gf_BeginTrans()
            spar_Fin_AR_CAEntry_Code = New SqlParameter("@Fin_AR_CAEntry_Code", SqlDbType.Int)
            spar_Fin_AR_CAEntry_Code.Value = sFinCode

            'Delete Trx_AR_CAEntry_Detail
            sSPName = "Finproc_Trx_AR_CAEntry_DetailDelete"

            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, spar_Fin_AR_CAEntry_Code)

            If bAll Then
                ' The audit details are read from the main row joined to its CA item. This must
                ' happen before the main row is deleted below. If no row is found, the four
                ' strings stay "" and the audit record gets blanks.
                gf_RetrieveExistingCode(sFinCode, sFiscalYear, _
                                             sFiscalMonth, strCode, strDescription)

                'Insert audit trial record
                If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", strCode, strDescription, _
                                                    "", "", sFiscalYear, sFiscalMonth, "", "Delete", True) = False Then
                    gf_DeleteRecord = False
                    clsConnection.gf_RollbackTrans()
                    Exit Function
                End If

                'Delete Trx_AR_CAEntry_Main
                sSPName = "Finproc_Trx_AR_CAEntry_MainDelete"

                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, spar_Fin_AR_CAEntry_Code)
            End If

            ' The commit pairs with the BeginTrans above, so a detail-only delete commits nothing
            ' itself.
            If bAll Then clsConnection.gf_CommitTrans()

            gf_DeleteRecord = True

        Catch ex As Exception
            ' The rollback runs only when this call opened the transaction. In detail-only mode
            ' the False return tells gf_SaveRecord to roll back its own transaction.
            If bAll Then clsConnection.gf_RollbackTrans()

            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Saves the header and both detail rows of one entry as a single transaction. An empty
    ''' sFinCode inserts a new main row whose key comes back in the output parameter. Otherwise the
    ''' main row is updated and its detail rows are deleted and then written again. The key that
    ''' pf_SaveDetail receives is the new key on insert or sFinCode on update; sFinCode itself is
    ''' not changed by an insert.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                  ByRef txtCAExpenditureHistAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualHistAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCAExpenditureAddition As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAddition As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCAExpenditureAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Dim parCompanyID, parFiscalYear, parFiscalMonth, parFin_AR_CAItem_Code, parFin_AR_Trx_ReturnCode As SqlParameter
        Dim sSPName As String
        Dim sFormMode As String

        Try
            sFormMode = ""

            parCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            parFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            parFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            parFin_AR_CAItem_Code = New SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            parFin_AR_Trx_ReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' The transaction is opened before the branch, so the detail delete, the audit record,
            ' the main row and the detail inserts all commit or roll back together.
            clsConnection.gf_BeginTrans()

            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_CAEntry_MainInsert"
                parFin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                parFin_AR_Trx_ReturnCode.Value = ""
                parFin_AR_Trx_ReturnCode.Value = 0
                sFormMode = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_CAEntry_MainUpdate"
                ' On update, the same variable is replaced by an input @Fin_AR_CAEntry_Code
                ' carrying the existing key. The update procedure therefore gets a different last
                ' parameter from the insert procedure.
                parFin_AR_Trx_ReturnCode = New SqlParameter("@Fin_AR_CAEntry_Code", SqlDbType.Int)
                parFin_AR_Trx_ReturnCode.Value = sFinCode

                'Delete Trx_AR_CAEntry_Detail
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    clsConnection.gf_RollbackTrans()
                    Exit Function
                End If

                sFormMode = "Update"
            End If

            parCompanyID.Value = gCompanyID
            parFiscalYear.Value = gCurrentYear
            ' These values come from the lookups' selected rows. In YEAR mode the period is the
            ' maximum period preselected by gf_IntializeForm.
            parFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            parFin_AR_CAItem_Code.Value = cboCAItem.Text("Fin_AR_CAItem_Code")

            'Insert audit trial record
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboCAItem.Text("Code"), cboCAItem.Text, _
                                            "", "", gCurrentYear, parFiscalMonth.Value, "", sFormMode, True) = False Then
                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                                    parCompanyID, parFiscalYear, parFiscalMonth, _
                                                    parFin_AR_CAItem_Code, parFin_AR_Trx_ReturnCode)

            ' pf_SaveDetail reports its own errors and returns False instead of throwing. The
            ' rollback for that case must happen here.
            If Me.pf_SaveDetail(parFin_AR_Trx_ReturnCode.Value, _
                                txtCAExpenditureHistAdj, txtCAResidualHistAdj, _
                                txtCAExpenditureAddition, txtCAResidualAddition, _
                                txtCAExpenditureAdj, txtCAResidualAdj) = False Then
                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Function
            End If

            clsConnection.gf_CommitTrans()

            gf_SaveRecord = True

        Catch ex As Exception
            ' Any exception from the main procedure or an earlier step rolls back everything done
            ' since BeginTrans.
            gf_SaveRecord = False
            clsConnection.gf_RollbackTrans()

            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Writes exactly two detail rows for one entry. The QUALIFYING row takes the expenditure boxes
    ''' and the NONQUALIFYING row the residual boxes, each with historical adjustment, addition and
    ''' adjustment/impairment, and with YearEndAmt set to 0. Blank boxes go through IsDBNumberNull
    ''' before being sent.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, ByRef txtCAExpenditureHistAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCAResidualHistAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCAExpenditureAddition As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAddition As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCAExpenditureAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAdj As DrateTix.FMerge_NumberBox) As Boolean
        Dim sSPName As String
        Dim parFin_AR_CAEntry_Code, parDataType, parHistoricalAdjustment, parAddition, parAdjImpairment, parYearEndAmt As SqlParameter
        Dim intCount As Integer

        Try
            pf_SaveDetail = True

            sSPName = "Finproc_Trx_AR_CAEntry_DetailInsert"

            ' The same parameter objects serve both inserts; each pass changes only their values
            ' before the procedure runs.
            parFin_AR_CAEntry_Code = New SqlParameter("@Fin_AR_CAEntry_Code", SqlDbType.Int)
            parDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            parHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            parAddition = New SqlParameter("@Addition", SqlDbType.Decimal)
            parAdjImpairment = New SqlParameter("@AdjImpairment", SqlDbType.Decimal)
            parYearEndAmt = New SqlParameter("@YearEndAmt", SqlDbType.Decimal)

            parFin_AR_CAEntry_Code.Value = sFinCode

            ' If the second insert fails, the first has already run inside the caller's
            ' transaction. The False return makes gf_SaveRecord roll both back.
            For intCount = 1 To 2
                Select Case intCount
                    Case 1 'Qualify
                        parDataType.Value = "QUALIFYING"
                        parHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtCAExpenditureHistAdj.Text)
                        parAddition.Value = clsExtended.IsDBNumberNull(txtCAExpenditureAddition.Text)
                        parAdjImpairment.Value = clsExtended.IsDBNumberNull(txtCAExpenditureAdj.Text)
                        parYearEndAmt.Value = 0

                    Case 2 'NotQualify
                        parDataType.Value = "NONQUALIFYING"
                        parHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtCAResidualHistAdj.Text)
                        parAddition.Value = clsExtended.IsDBNumberNull(txtCAResidualAddition.Text)
                        parAdjImpairment.Value = clsExtended.IsDBNumberNull(txtCAResidualAdj.Text)
                        parYearEndAmt.Value = 0
                End Select

                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSPName, _
                                                        parFin_AR_CAEntry_Code, parDataType, _
                                                        parHistoricalAdjustment, parAddition, _
                                                        parAdjImpairment, parYearEndAmt)
            Next

        Catch ex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the ByRef year, month, CA item code and description of an entry for the delete audit
    ''' record. With no matching row, the arguments keep the values passed in. Errors are rethrown,
    ''' so gf_DeleteRecord's handler rolls back its transaction.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim sSql As String
        Dim dsTemp As DataSet

        Try
            dsTemp = New DataSet

            sSql = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_CAEntry_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code WHERE A.CompanyID = @CompanyID" & _
                  " AND Fin_AR_CAEntry_Code = @FinCode"
            dsTemp = pf_ExecuteDataset(sSql, pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@FinCode", sFinCode))

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh NVarChar parameter for every value, turning Nothing into "". Values compared
    ''' with numeric columns, such as the item codes, are converted by SQL Server when the query
    ''' runs.
    ''' </summary>
    Private Function pf_TextParameter(ByVal sName As String, ByVal sValue As String) As SqlParameter
        Dim parTemp As New SqlParameter(sName, SqlDbType.NVarChar)
        parTemp.Value = If(sValue, "")
        Return parTemp
    End Function

    ''' <summary>
    ''' Runs a parameterised SELECT on a new SqlConnection built from clsConnection.strConnection.
    ''' Fill opens and closes the connection, and the Using blocks dispose of the connection,
    ''' command and adapter. A SqlParameter cannot belong to two commands, so each call needs newly
    ''' built parameters, as pf_TextParameter supplies.
    ''' </summary>
    Private Function pf_ExecuteDataset(ByVal sSql As String, ByVal ParamArray arrParams() As SqlParameter) As DataSet
        Dim dsResult As New DataSet

        Using cnTemp As New SqlConnection(clsConnection.strConnection)
            Using cmdTemp As New SqlCommand(sSql, cnTemp)
                cmdTemp.Parameters.AddRange(arrParams)
                Using daTemp As New SqlDataAdapter(cmdTemp)
                    daTemp.Fill(dsResult)
                End Using
            End Using
        End Using

        Return dsResult
    End Function

    ''' <summary>
    ''' Reads the company's ClaimIADispose flag from the AR profile. The result is True when no
    ''' profile row exists and also on any error, which is swallowed here rather than reported.
    ''' </summary>
    Public Function gf_RetrieveClaimIADispose() As Boolean
        Dim sSQL As String
        Dim dsTemp As DataSet

        Try
            gf_RetrieveClaimIADispose = True
            sSQL = ""
            dsTemp = New DataSet

            sSQL = "SELECT ClaimIADispose FROM M_AR_Profile WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveClaimIADispose = .Rows(0).Item("ClaimIADispose")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_RetrieveClaimIADispose = True
        End Try
    End Function

    ''' <summary>
    ''' Only periods strictly before sFiscalMonth are summed. The sign is flipped as in the
    ''' current-period disposal query, and the result is 0 on no rows or on a reported error.
    ''' </summary>
    Public Sub gs_RetrieveDispCurrentYearToDateUntilPrevPeriod(ByRef sFin_AR_CAItem_Code As String, ByRef sFiscalMonth As String, ByRef numCurrentYrToDateUntilPrevPeriod As Double)
        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            dsTemp = New DataSet
            numCurrentYrToDateUntilPrevPeriod = 0

            ' Example: sFiscalMonth "6" sums disposals of periods 1 to 5 of gCurrentYear.
            sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                      "WHERE FiscalYear = @FiscalYear" & _
                      " AND CAST(FiscalMonth AS int) < @FiscalMonth" & _
                      " AND       CompanyID = @CompanyID" & _
                      " AND       Fin_AR_CAItem_Code = @CAItemCode" & _
                      " AND DataType = 'QUALIFYING'"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FiscalYear", gCurrentYear), pf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                       pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@CAItemCode", sFin_AR_CAItem_Code))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numCurrentYrToDateUntilPrevPeriod = numCurrentYrToDateUntilPrevPeriod + clsExtended.IsDBNumberNull(.Rows(0).Item("Cost"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads a saved entry into the form. The header lookups are rebuilt in parent-to-child
    ''' order: asset type, main category, sub category, asset item, then CA item. Each child
    ''' lookup's query depends on the parent selection made just before it. The detail rows are then
    ''' copied into the six boxes by DataType. The result is True even when the entry is not found,
    ''' in which case the controls keep their values.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetType As DrateTix.FMerge_LookUp, ByRef cboMainCat As DrateTix.FMerge_LookUp, ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetItem As DrateTix.FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                      ByRef txtCAExpenditureHistAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualHistAdj As DrateTix.FMerge_NumberBox, _
                                      ByRef txtCAExpenditureAddition As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAddition As DrateTix.FMerge_NumberBox, _
                                      ByRef txtCAExpenditureAdj As DrateTix.FMerge_NumberBox, ByRef txtCAResidualAdj As DrateTix.FMerge_NumberBox) As Boolean
        Dim sSQL As String
        Dim dsTemp As DataSet
        Dim intCount As Integer

        Try
            dsTemp = New DataSet

            sSQL = "SELECT FiscalMonth, Fin_AR_AssetType_Code, E.Fin_AR_MainCategory_Code, D.Fin_AR_SubCategory_Code, C.Fin_AR_Item_Code,        " & _
                   "B.Fin_AR_CAItem_Code FROM Trx_AR_CAEntry_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code      " & _
                   "INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code       " & _
                   "INNER JOIN M_AR_SubCategory D WITH (NOLOCK) ON C.Fin_AR_SubCategory_Code = D.Fin_AR_SubCategory_Code      " & _
                   "INNER JOIN M_AR_MainCategory E WITH (NOLOCK) ON D.Fin_AR_MainCategory_Code = E.Fin_AR_MainCategory_Code " & _
                  "WHERE Fin_AR_CAEntry_Code = @FinCode"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FinCode", sFinCode))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboAssetType.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            ' Each child lookup is configured only after its parent's ReturnID.
                            ' Reversing these pairs would build the child list from the old parent
                            ' selection.
                            Me.pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            Me.pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            ' chkFilterOption is passed through, so the asset item list follows
                            ' the same filter setting that gf_Validate uses to decide whether
                            ' categories are required.
                            Me.pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
                            cboAssetItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_Item_Code")), "Fin_AR_Item_Code")
                            Me.gf_CAItem(cboCAItem, cboAssetItem)
                            cboCAItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_CAItem_Code")), "Fin_AR_CAItem_Code")
                        End If
                    End With
                End If
            End With

            With dsTemp
                'retrieve detail
                sSQL = "SELECT DataType, HistoricalAdjustment, Addition, AdjImpairment FROM Trx_AR_CAEntry_Detail WITH (NOLOCK) WHERE Fin_AR_CAEntry_Code = @FinCode"
                ' The header dataset is disposed of before its variable is replaced with the
                ' detail query's result.
                .Dispose()
                dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@FinCode", sFinCode))
            End With

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For intCount = 0 To .Rows.Count - 1
                                ' Rows are matched on DataType, so their order does not matter. A
                                ' box whose row is missing or has another DataType keeps its
                                ' current text.
                                If .Rows(intCount).Item("DataType") = "NONQUALIFYING" Then
                                    txtCAResidualHistAdj.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("HistoricalAdjustment")), False)
                                    txtCAResidualAddition.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("Addition")), False)
                                    txtCAResidualAdj.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("AdjImpairment")), False)
                                ElseIf .Rows(intCount).Item("DataType") = "QUALIFYING" Then
                                    txtCAExpenditureHistAdj.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("HistoricalAdjustment")), False)
                                    txtCAExpenditureAddition.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("Addition")), False)
                                    txtCAExpenditureAdj.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("AdjImpairment")), False)
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function


    ''' <summary>
    ''' Looks up the key of the existing entry for the company, year, given period and selected CA
    ''' item. sFinCode is cleared first, so "" on return means no entry exists, and also results
    ''' from a reported error.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboCAItem As DrateTix.FMerge_LookUp) As Boolean
        Dim sSQL As String
        Dim dsTemp As DataSet

        Try
            gf_RetrieveRecord = True
            dsTemp = New DataSet
            sFinCode = ""

            sSQL = "SELECT Fin_AR_CAEntry_Code FROM Trx_AR_CAEntry_Main WITH (NOLOCK) " & _
                  "WHERE CompanyID = @CompanyID" & _
                  " AND FiscalYear = @FiscalYear" & _
                  " AND       FiscalMonth = @FiscalMonth" & _
                  " AND Fin_AR_CAItem_Code = @CAItemCode"
            dsTemp = pf_ExecuteDataset(sSQL, pf_TextParameter("@CompanyID", gCompanyID), pf_TextParameter("@FiscalYear", gCurrentYear), _
                                       pf_TextParameter("@FiscalMonth", sFiscalMonth), pf_TextParameter("@CAItemCode", cboCAItem.Text("Fin_AR_CAItem_Code")))
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0).Item("Fin_AR_CAEntry_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Asks clsData whether saving or deleting is allowed for the fixed key "MultiTranx" and the
    ''' stored user group, choosing the check by blnIsSave. Errors are reported and give False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim ssFormName As String
        Dim ssUserGroupID As String

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                ssFormName = "MultiTranx"
                ssUserGroupID = clsData.UserGroupId

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm(ssFormName, ssUserGroupID)
                clsData.UserGroupId = ssUserGroupID
            Else
                ssUserGroupID = "MultiTranx"
                ssFormName = clsData.UserGroupId

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm(ssUserGroupID, ssFormName)
                clsData.UserGroupId = ssFormName
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
