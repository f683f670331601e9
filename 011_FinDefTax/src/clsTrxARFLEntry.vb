Imports DrateTix


''' <summary>
''' Business logic behind the finance-lease entry screen. There is one main row per company, fiscal
''' year, fiscal month and asset item, with four detail rows under it. Each detail row is one
''' CodeType (INTERESTSUSPEND or PRINCIPAL) paired with one DataType (QUALIFYING or NONQUALIFYING).
''' </summary>
Public Class clsTrxARFLEntry : Inherits clsData

#Region "Variables Declaration"

    ''' <summary>
    ''' Shared helper that fills the main category lookup from the chosen asset type and the
    ''' subcategory lookup from the chosen main category. Both the filter-option handler and the
    ''' record loader use it, so one instance serves the whole life of this object.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
#End Region

#Region "Base Class"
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

#End Region

    ''' <summary>
    ''' Binds the summary grid to all entries of the current company and year and sets up the period
    ''' and asset type lookups. Errors go to the error handler.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As System.Windows.Forms.Label, _
                                     ByRef cboAssetType As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim strSql As String

        Try

            ' The CAST sorts periods as numbers, so month 10 comes after month 9 rather than
            ' between 1 and 2. Within a period, rows sort by asset item code. Only entries of the
            ' logged-in company and current fiscal year are listed.
            strSql = "SELECT Fin_AR_FLEntry_Code, B.Code, B.Description, FiscalMonth " & _
                    "FROM Trx_AR_FLEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                    "WHERE A.CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' " & _
                    "ORDER BY CAST(FiscalMonth AS int), B.Code"
            ' The result is bound as it stands, so the column names in the SELECT are the names
            ' the grid code below looks up. Renaming a column in the query means renaming it in
            ' the Columns lookups too.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dgvSummary.dgvData
                ' The grid is bound before any column is set up, because the named columns below
                ' come from the bound table and do not exist until this assignment.
                .DataSource = dsTemp.Tables(0)
                .Refresh()

                ' The entry code stays in the bound table but is hidden, so each grid row still
                ' carries the key of its main row without showing it to the user.
                .Columns("Fin_AR_FLEntry_Code").Visible = False

                ' Header text and width are set per column by name. Any column added to the SELECT
                ' keeps its database name as its header unless it is handled here.
                .Columns("Code").HeaderText = "Asset Item Code" : .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Asset Item Description" : .Columns("Description").Width = 300
                .Columns("FiscalMonth").HeaderText = "Period" : .Columns("FiscalMonth").Width = 85
            End With

            '// Period
            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            '// Asset Type
            With cboAssetType
                ' The asset type lookup runs its own query on this connection. It is given the
                ' select, filter and order parts separately rather than one finished statement.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description " & _
                             "FROM M_AR_AssetsType WITH (NOLOCK)"
                ' Asset types are limited to the current company. The company ID goes through
                ' pf_SqlValue, so a quote in it cannot end the literal.
                .WhereClause = "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Lists asset items whose TypeOfFinancingCode is 'FINTYPE3'. When chkFilterOption is
    ''' unchecked, the list is further restricted to the selected subcategory. When it is checked,
    ''' all such items of the company are shown.
    ''' </summary>
    Public Function gf_AssetItemFLOnly(ByRef cboAssetItem As DrateTix.FMerge_LookUp, ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                                       ByRef cboSubCat As DrateTix.FMerge_LookUp) As Boolean

        With cboAssetItem
            .ConnectionString = strConnection
            ' Asset items are listed with their key, code and description. Other code reads the
            ' key back later through Text("Fin_AR_Item_Code").
            .SetQuerry = "SELECT Fin_AR_Item_Code, Code, Description " & _
                         "FROM M_AR_AssetItem WITH (NOLOCK) "
            ' The company filter and the 'FINTYPE3' financing type filter apply in both filter
            ' modes. Only the subcategory condition below depends on the check box.
            .WhereClause = "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & _
                           " AND TypeOfFinancingCode = 'FINTYPE3' "

            ' Example: with subcategory S selected and the box unchecked, only 'FINTYPE3' items in
            ' S are listed. With the box checked, every 'FINTYPE3' item of the company is listed,
            ' whatever subcategory is shown.
            If chkFilterOption.Checked = False Then
                ' The added condition starts with a space, so it joins cleanly to the clause built
                ' above. The subcategory key is read from the subcategory lookup's own column, so
                ' this must run after that lookup has a selection.
                .WhereClause = .WhereClause & " AND Fin_AR_SubCategory_Code = '" & pf_SqlValue(cboSubCat.Text("Fin_AR_SubCategory_Code")) & "'"
            End If

            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With

    End Function

    ''' <summary>
    ''' When chkFilterOption is checked, selects the asset type, main category and subcategory that
    ''' belong to the chosen asset item, in the same cascade order as gf_RetrieveRecord. Errors are
    ''' reported.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As DrateTix.FMerge_LookUp, ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                                     ByRef cboAssetType As DrateTix.FMerge_LookUp, ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                     ByRef cboSubCat As DrateTix.FMerge_LookUp) As Boolean

        Dim strSql As String
        Dim dsTemp As DataSet

        Try
            dsTemp = New DataSet
            ' Walks up from the chosen item through its subcategory to its main category to get
            ' all three parent keys in one row. An item whose subcategory or main category row is
            ' absent makes the inner joins return nothing, and the lookups stay as they were.
            strSql = "SELECT Fin_AR_AssetType_Code, B.Fin_AR_MainCategory_Code, A.Fin_AR_SubCategory_Code " & _
                     "FROM M_AR_AssetItem A WITH (NOLOCK) " & _
                     "INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code " & _
                     "     INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON " & _
                     "B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code " & _
                     "WHERE A.CompanyID = '" & pf_SqlValue(gCompanyID) & "' AND " & _
                     "      Fin_AR_Item_Code = '" & pf_SqlValue(cboAssetItem.Text("Fin_AR_Item_Code")) & "'"
            ' The item key is read from the asset item lookup's key column. This overload
            ' therefore acts on whatever item is currently selected there.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                ' Each guard simply skips the update when there is no table or no row, so an
                ' unknown item leaves the screen unchanged with no error.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' With the box unchecked, the item list was already narrowed to the
                            ' selected subcategory in gf_AssetItemFLOnly, so the parents are
                            ' already right. Only the checked mode, where any company item can be
                            ' picked, needs the parents set from the item.
                            If chkFilterOption.Checked = True Then
                                ' The type is selected first. gf_MainCat then reloads the main
                                ' categories for that type. Calling it before ReturnID would fill
                                ' the list from the previous type.
                                Call cboAssetType.ReturnID(.Rows(0).Item("Fin_AR_AssetType_Code"), "Fin_AR_AssetType_Code")
                                Call pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                                ' The main category can be selected only after gf_MainCat has
                                ' reloaded its list. Likewise, the subcategory can be selected
                                ' only after gf_SubCat has run for this main category.
                                Call cboMainCat.ReturnID(.Rows(0).Item("Fin_AR_MainCategory_Code"), "Fin_AR_MainCategory_Code")
                                Call pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                                Call cboSubCat.ReturnID(.Rows(0).Item("Fin_AR_SubCategory_Code"), "Fin_AR_SubCategory_Code")
                            End If
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' A query failure is reported here and not passed on. The lookups keep whatever
            ' selections were made before the failure.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Fills the four balance b/f boxes for one asset item as at sFiscalMonth. Lease rentals and
    ''' disposals reduce the balance; historical adjustments and additions increase it. Errors are
    ''' reported. The boxes are written only after every query has run, so after a failure they
    ''' keep their earlier text.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, _
                                ByRef txtPrincipleQualifyingBalBF As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingBalBF As DrateTix.FMerge_NumberBox, _
                                ByRef txtInterestQualifingBalBF As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifingBalBF As DrateTix.FMerge_NumberBox)

        Dim strSql As String
        Dim dsTemp As DataSet
        Dim iLoop As Integer
        Dim sCurFiscalYearPrev As String '// period 99 of previous year
        ' Repayment accumulators, split into principal and interest, each qualifying or
        ' non-qualifying. Like all the Doubles here, they start at zero, so each call begins from
        ' a clean total before the period 99 sums are added.
        Dim numCurRepaymentPrincipleQualifying, numCurRepaymentPrincipleNonQualifying, numCurRepaymentInterestQualifying, numCurRepaymentInterestNonQualifying As Double
        ' Settlement accumulators for disposals, with the same four-way split as the repayments.
        Dim numCurSettlementPrincipleQualifying, numCurSettlementPrincipleNonQualifying, numCurSettlementInterestQualifying, numCurSettlementInterestNonQualifying As Double
        ' Entry accumulators for historical adjustment plus addition, one per CodeType and
        ' DataType pair stored by pf_SaveDetail.
        Dim numBFPrincipleQualifying, numBFPrincipleNonQualifying, numBFInterestQualifying, numBFInterestNonQualifying As Double

        Try

            dsTemp = New DataSet
            '// period 99 of previous year
            sCurFiscalYearPrev = retrievePreviousFinancialYear()

            '// Repayment
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(sCurFiscalYearPrev) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) = '99' AND Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'LEASERENTAL' " & _
                     "GROUP BY DataType"
            ' The repayment query sums LEASERENTAL payments of period 99 of the previous year, one
            ' row per DataType, and negates them so payments lower the balance. Example:
            ' qualifying principal payments of 600 and 400 return one QUALIFYING row with
            ' Principle -1,000. When nothing matches, GROUP BY returns no rows, and the totals
            ' stay zero.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            ' A missing table or an empty table adds nothing, which is the same as a zero
            ' repayment.
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' GROUP BY gives at most one row per DataType. The += still totals
                            ' correctly if several rows share a DataType.
                            For iLoop = 0 To .Rows.Count - 1
                                ' Any DataType other than QUALIFYING is counted as non-qualifying.
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    ' Each cell goes through IsDBNumberNull before it is added, so
                                    ' the value taken from the row is numeric by the time it
                                    ' reaches the Double.
                                    numCurRepaymentPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numCurRepaymentInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numCurRepaymentPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numCurRepaymentInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            '-----------------------------------------------------------------------------------------------------
            '// Settlement
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(sCurFiscalYearPrev) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) = '99' AND Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'DISPOSAL' " & _
                     "GROUP BY DataType"
            ' Same shape as the repayment query, but for DISPOSAL payments of previous-year period
            ' 99. These are also negated, so a disposal of 200 returns -200.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' As with repayments, every DataType other than QUALIFYING goes to
                                ' the non-qualifying settlement totals.
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    numCurSettlementPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numCurSettlementInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numCurSettlementPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numCurSettlementInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With


            '// BF
            strSql = "SELECT CodeType, DataType, " & _
                     "ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + ISNULL(SUM(ISNULL(Addition,0)),0) AS BFAmt FROM " & _
                     "Trx_AR_FLEntry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLEntry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLEntry_Code = B.Fin_AR_FLEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(sCurFiscalYearPrev) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) = '99' AND Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' " & _
                     "GROUP BY CodeType, DataType"
            ' Entry amounts are added as they are and not negated, so historical adjustments and
            ' additions raise the balance. One row comes back for each CodeType and DataType pair
            ' present in period 99 of the previous year, which is at most the four pairs written
            ' by pf_SaveDetail.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' Any CodeType other than INTERESTSUSPEND is counted as principal.
                                If .Rows(iLoop).Item("CodeType") = "INTERESTSUSPEND" Then '// CodeType
                                    ' Within interest suspense, the DataType picks the
                                    ' accumulator. Any value other than QUALIFYING counts as
                                    ' non-qualifying.
                                    If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then  '// DataType
                                        numBFInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    Else
                                        numBFInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    End If
                                Else '// principal
                                    ' Principal rows split the same way. Because the CodeType test
                                    ' above sends every non-INTERESTSUSPEND row here, a PRINCIPAL
                                    ' row and any other CodeType both land in principal.
                                    If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                        numBFPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    Else
                                        numBFPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' The callee adds to these ByRef accumulators and never resets them. Passing the
            ' period 99 totals in therefore yields the combined balance. Zeroing them before the
            ' call would drop the previous-year figures.
            Call gs_RetrievePrincipleInterestPreviousPeriod(sFin_AR_Item_Code, sFiscalMonth, _
                                                     numCurRepaymentPrincipleQualifying, numCurRepaymentPrincipleNonQualifying, numCurRepaymentInterestQualifying, numCurRepaymentInterestNonQualifying, _
                                                     numCurSettlementPrincipleQualifying, numCurSettlementPrincipleNonQualifying, numCurSettlementInterestQualifying, numCurSettlementInterestNonQualifying, _
                                                     numBFPrincipleQualifying, numBFPrincipleNonQualifying, numBFInterestQualifying, numBFInterestNonQualifying)

            ' Each balance b/f adds the previous year's period 99 figures to the current year's
            ' figures for months before sFiscalMonth. Example for qualifying principal, with
            ' sFiscalMonth 4: period 99 repayments of 1,000 give -1,000 and disposals of 200 give
            ' -200. Period 99 entries of 4,000 adjustment plus 1,000 addition give 5,000. Months 1
            ' to 3 repayments of 300 give -300. The box shows 3,500.
            txtPrincipleQualifyingBalBF.Text = clsExtended.FormatNumber(numCurRepaymentPrincipleQualifying + numCurSettlementPrincipleQualifying + numBFPrincipleQualifying, False)
            ' Non-qualifying principal is built the same way. Example: period 99 repayments of 500
            ' give -500, no disposals give 0, and period 99 entries of 2,000 plus months 1 to 3
            ' entries of 300 give 2,300. The box shows 1,800.
            txtPrincipleNonQualifyingBalBF.Text = clsExtended.FormatNumber(numCurRepaymentPrincipleNonQualifying + numCurSettlementPrincipleNonQualifying + numBFPrincipleNonQualifying, False)

            ' Interest balances use the interest halves of the same accumulators. Example: period
            ' 99 interest paid of 150 gives -150 and an interest suspense addition of 400 gives
            ' 400, so the box shows 250.
            txtInterestQualifingBalBF.Text = clsExtended.FormatNumber(numCurRepaymentInterestQualifying + numCurSettlementInterestQualifying + numBFInterestQualifying, False)
            ' The boxes are written only here, after every query and the callee have succeeded, so
            ' they are updated together or not at all.
            txtInterestNonQualifingBalBF.Text = clsExtended.FormatNumber(numCurRepaymentInterestNonQualifying + numCurSettlementInterestNonQualifying + numBFInterestNonQualifying, False)

        Catch ex As Exception
            ' This catch also receives errors rethrown by
            ' gs_RetrievePrincipleInterestPreviousPeriod, so a failure in either method is
            ' reported once and the four boxes stay unchanged.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds current-year totals for months strictly before sFiscalMonth into the accumulators
    ''' passed in. It never assigns them. Payments are negated as in the period 99 queries. Errors
    ''' are passed on to the caller, with whatever was added before the failure left in place.
    ''' </summary>
    Public Sub gs_RetrievePrincipleInterestPreviousPeriod(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, _
                                                    ByRef numBfRepaymentPrincipleQualifying As Double, ByRef numBfRepaymentPrincipleNonQualifying As Double, _
                                                    ByRef numBfRepaymentInterestQualifying As Double, ByRef numBfRepaymentInterestNonQualifying As Double, _
                                                    ByRef numBfSettlementPrincipleQualifying As Double, ByRef numBfSettlementPrincipleNonQualifying As Double, _
                                                    ByRef numBfSettlementInterestQualifying As Double, ByRef numBfSettlementInterestNonQualifying As Double, _
                                                    ByRef numBFPrincipleQualifying As Double, ByRef numBFPrincipleNonQualifying As Double, _
                                                    ByRef numBFInterestQualifying As Double, ByRef numBFInterestNonQualifying As Double)

        Dim strSql As String
        Dim dsTemp As DataSet
        Dim iLoop As Integer

        Try

            ' All three queries cover the current fiscal year only. The previous year comes in
            ' through period 99, added by the caller before this method runs.
            dsTemp = New DataSet

            '// Repayment
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) < '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'LEASERENTAL' " & _
                     "GROUP BY DataType"
            ' The quoted month is converted to int to match the CAST, so the comparison is
            ' numeric. Example: for sFiscalMonth "4", months 1, 2 and 3 are included and month 12
            ' is not. For month 1, nothing matches, and the accumulators keep only the caller's
            ' figures.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            ' Results are added onto the ByRef values with +=. The caller's period 99 figures
            ' therefore survive, and this method's share is added on top.
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    numBfRepaymentPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numBfRepaymentInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numBfRepaymentPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numBfRepaymentInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            '-----------------------------------------------------------------------------------------------------
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) < '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'DISPOSAL' " & _
                     "GROUP BY DataType"
            ' Disposals of the earlier months of the current year, negated like the repayments and
            ' added onto the settlement accumulators.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' The DataType split matches the caller's: QUALIFYING is tested
                                ' explicitly, and every other value is treated as non-qualifying.
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    numBfSettlementPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numBfSettlementInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numBfSettlementPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numBfSettlementInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With


            '// BF
            strSql = "SELECT CodeType, DataType, " & _
                     "ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + ISNULL(SUM(ISNULL(Addition,0)),0) AS BFAmt FROM " & _
                     "Trx_AR_FLEntry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLEntry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLEntry_Code = B.Fin_AR_FLEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) < '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' " & _
                     "GROUP BY CodeType, DataType"
            ' Entries of the earlier months only. The strict < keeps the selected month's own
            ' entry, which is the one being edited, out of its own balance b/f.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' The CodeType routing matches the period 99 loop in
                                ' gs_RetrieveBalBF, so the two sources land in the same four entry
                                ' accumulators.
                                If .Rows(iLoop).Item("CodeType") = "INTERESTSUSPEND" Then '// CodeType
                                    If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then  '// DataType
                                        numBFInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    Else
                                        numBFInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    End If
                                Else '// principal
                                    If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                        numBFPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    Else
                                        numBFPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("BFAmt"))
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' A bare Throw keeps the original exception and stack. The caller's catch then reports
            ' it, and the caller's boxes are never written.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Shows the current year's lease rentals (repayment) and disposals (settlement) for exactly
    ''' sFiscalMonth, negated like the other payment sums. Entry amounts are not included here. The
    ''' boxes are written only when every query succeeds.
    ''' </summary>
    Public Sub gs_RetrieveCurrentPeriodLinkage(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, _
                                    ByRef txtPrincipleQualifyingRepayment As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingRepayment As DrateTix.FMerge_NumberBox, _
                                    ByRef txtPrincipleQualifyingSettlement As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingSettlement As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestQualifyingRepayment As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifyingRepayment As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestQualifyingSettlement As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifyingSettlement As DrateTix.FMerge_NumberBox)

        Dim strSql As String
        Dim dsTemp As DataSet
        Dim iLoop As Integer
        ' These locals start at zero on every call and are assigned to the boxes directly. No
        ' earlier figure is carried in, unlike the ByRef accumulators of the balance b/f.
        Dim numRepaymentPrincipleQualifying, numRepaymentPrincipleNonQualifying, numRepaymentInterestQualifying, numRepaymentInterestNonQualifying As Double
        Dim numSettlementPrincipleQualifying, numSettlementPrincipleNonQualifying, numSettlementInterestQualifying, numSettlementInterestNonQualifying As Double
        Try

            dsTemp = New DataSet

            '// Repayment
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) = '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'LEASERENTAL' " & _
                     "GROUP BY DataType"
            ' The = matches exactly sFiscalMonth of the current year. Example: month 4 shows only
            ' month 4 rentals. The same rows later count in the balance b/f of month 5 through the
            ' < filter.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' The DataType split matches the balance b/f queries, so a
                                ' repayment appears in the same qualifying or non-qualifying
                                ' column in both places.
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    numRepaymentPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numRepaymentInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numRepaymentPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numRepaymentInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            '-----------------------------------------------------------------------------------------------------
            strSql = "SELECT DataType, " & _
                     "ISNULL(SUM(ISNULL(Principle,0)),0) * -1 AS Principle, " & _
                     "ISNULL(SUM(ISNULL(Interest,0)),0) * -1 AS Interest " & _
                     "FROM Trx_AR_FLPayment_Entry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN Trx_AR_FLPayment_Entry_Detail B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "'" & vbTab & _
                     "AND FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      CAST(FiscalMonth AS INT) = '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sFin_AR_Item_Code) & "' AND " & _
                     "      TypeofPayment = 'DISPOSAL' " & _
                     "GROUP BY DataType"
            ' Disposals of exactly the selected month, negated like the repayments, feed the four
            ' settlement boxes.
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)


            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                If .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                    numSettlementPrincipleQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numSettlementInterestQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                Else
                                    numSettlementPrincipleNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Principle"))
                                    numSettlementInterestNonQualifying += IsDBNumberNull(.Rows(iLoop).Item("Interest"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' The boxes receive the negated sums. Example: a qualifying rental with principal 500
            ' in the month gives -500 here before formatting.
            txtPrincipleQualifyingRepayment.Text = clsExtended.FormatNumber(numRepaymentPrincipleQualifying, False)
            txtPrincipleNonQualifyingRepayment.Text = clsExtended.FormatNumber(numRepaymentPrincipleNonQualifying, False)

            ' The settlement boxes come only from DISPOSAL payments and the repayment boxes only
            ' from LEASERENTAL payments. Other payment types never appear on this screen.
            txtPrincipleQualifyingSettlement.Text = clsExtended.FormatNumber(numSettlementPrincipleQualifying, False)
            txtPrincipleNonQualifyingSettlement.Text = clsExtended.FormatNumber(numSettlementPrincipleNonQualifying, False)

            txtInterestQualifyingRepayment.Text = clsExtended.FormatNumber(numRepaymentInterestQualifying, False)
            txtInterestNonQualifyingRepayment.Text = clsExtended.FormatNumber(numRepaymentInterestNonQualifying, False)

            txtInterestQualifyingSettlement.Text = clsExtended.FormatNumber(numSettlementInterestQualifying, False)
            txtInterestNonQualifyingSettlement.Text = clsExtended.FormatNumber(numSettlementInterestNonQualifying, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Checks the screen before saving and stops at the first failure, with the error shown on that
    ''' control. In "YEAR" transaction mode no period is required. When chkFilterOption is
    ''' unchecked, type, main category and subcategory are all required. An asset item is always
    ''' required.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef sFinCode As String, ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                                 ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                 ByRef cboType As DrateTix.FMerge_LookUp, ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                 ByRef cboSubCat As DrateTix.FMerge_LookUp, ByRef cboAssetItem As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim strSql, sAssetItemCode As String

        Try
            ' The result starts as True. Each failing check returns False at once, so only the
            ' first problem found is flagged, and a full pass returns True.
            gf_Validate = True

            ' Cleared first so errors from an earlier attempt do not linger on controls that are
            ' now valid.
            ErrorProvider.Clear()
            dsTemp = New DataSet
            sAssetItemCode = ""

            ' Any mode other than "YEAR" needs a period. In "YEAR" mode an empty period is
            ' accepted.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            ' The hierarchy is required only in unchecked mode, where gf_AssetItemFLOnly filters
            ' the items by subcategory. Checked mode lists items without it, so these lookups may
            ' stay empty.
            If chkFilterOption.Checked = False Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, resourcesError.GetString("InvARAssetType"))
                    Return False
                End If

                If cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    Return False
                End If

                If cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    Return False
                End If
            End If

            ' The item is required in both modes, because the save keys the main row on it.
            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("InvalidAssetItemDesc"))
                Return False
            End If

            '// To check whether Profile is setup
            If clsExtended.gf_DetermineIsARProfileExists = False Then
                ' The missing-profile error is shown on the asset item control. This check runs
                ' only after every required field is present.
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("NoARProfile"))
                Return False
            End If

            ' The item key is read once and reused in the duplicate query below.
            sAssetItemCode = cboAssetItem.Text("Fin_AR_Item_Code")

            ' This looks for another main row with the same company, year, month and item, which
            ' is the key that each entry must hold alone. Unlike the balance queries, FiscalMonth
            ' is compared here as stored text, not cast to int.
            strSql = "SELECT * FROM Trx_AR_FLEntry_Main WITH (NOLOCK) " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "' AND " & _
                     "FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      FiscalMonth = '" & pf_SqlValue(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(sAssetItemCode) & "'"

            ' When editing, the entry itself is excluded so that it does not count as its own
            ' duplicate.
            If sFinCode <> "" Then
                strSql = strSql & " AND  Fin_AR_FLEntry_Code <> '" & pf_SqlValue(sFinCode) & "'"
            End If
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Any returned row is a duplicate. Which row it is does not matter.
                        If .Rows.Count > 0 Then
                            ' The period control is flagged only when periods are in use. The
                            ' asset item control is flagged in both modes.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ' The asset item control is flagged in both modes, so the user always
                            ' sees the duplicate message somewhere.
                            ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' The error handler is called with False here, where most methods pass True. Either
            ' way the screen is reported invalid and the save does not go ahead.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' With bAll False, only the detail rows go. No transaction is opened and no audit row is
    ''' written, because save calls it inside its own transaction before re-inserting details. With
    ''' bAll True, it opens a transaction, writes a Delete audit entry and removes the main row as
    ''' well. An empty sFinCode returns False without touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, _
                                    ByRef sFormName As String) As Boolean

        Dim param As SqlClient.SqlParameter
        Dim sSQLProc, sFiscalYear, sFiscalMonth As String
        Dim sCode, sDescription As String

        Try

            ' The audit fields start as empty strings, so the Delete audit still gets values if
            ' gf_RetrieveExistingCode finds no row.
            sFiscalYear = "" : sFiscalMonth = ""
            sCode = "" : sDescription = ""

            ' This exit comes before any transaction is opened, so there is nothing to roll back.
            ' The function result is never set on this path.
            If sFinCode = "" Then Exit Function

            If bAll Then clsConnection.gf_BeginTrans()

            ' One Int parameter carries the entry code to both delete procedures. sFinCode holds
            ' that code as text.
            param = New SqlClient.SqlParameter("@Fin_AR_FLEntry_Code", SqlDbType.Int)
            param.Value = sFinCode

            ' Detail rows are removed before the main row. The same parameter object is passed to
            ' both procedures.
            sSQLProc = "Finproc_Trx_AR_FLEntry_DetailDelete"
            ' Inside a save, this runs within the transaction that gf_SaveRecord opened, so a
            ' later failure in the save also undoes this delete.
            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQLProc, param)

            If bAll Then
                ' This must run before the main row is deleted, because it reads the year, month,
                ' code and description through that row.
                gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

                ' The Delete audit is written before the main row goes. A failed audit stops the
                ' delete with the detail removal still undone by the rollback.
                If gf_AuditTrialInsert(sFormName, "", "", "", "", _
                                          "", sCode, sDescription, "", "", _
                                          sFiscalYear, sFiscalMonth, "", "Delete", True) = False Then

                    ' Set before the rollback and the exit, so the caller sees False even though
                    ' no exception was raised.
                    gf_DeleteRecord = False
                    clsConnection.gf_RollbackTrans()
                    Exit Function
                End If

                ' The main row goes last, after its details. Deleting it earlier would leave
                ' detail rows pointing at a code with no main row.
                sSQLProc = "Finproc_Trx_AR_FLEntry_MainDelete"
                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQLProc, param)
            End If

            If bAll Then
                ' The commit is paired with the BeginTrans above. Both depend on bAll, so a call
                ' with bAll False never commits the caller's transaction.
                clsConnection.gf_CommitTrans()
            End If

            gf_DeleteRecord = True

        Catch ex As Exception
            ' Only a transaction this method opened is rolled back. When bAll is False, the caller
            ' owns the transaction and rolls it back itself.
            If bAll Then
                clsConnection.gf_RollbackTrans()
            End If

            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Saves one entry in a single transaction. An empty sFinCode inserts a new main row. Otherwise
    ''' the main row is updated and its details are deleted and re-inserted. The order is audit,
    ''' then main row, then the four detail rows. Any False or exception rolls the whole save back.
    ''' Early exits return False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                  ByRef txtInterestQualifyingHisAdj As DrateTix.FMerge_NumberBox, ByRef txtIntrestNonQualifyingHisAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtInterestQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifyingAddition As DrateTix.FMerge_NumberBox, _
                                  ByRef txtPrincipleQualifyingHistAdj As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingHistAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtPrincipleQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingAddition As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Dim strAction As String
        Dim paramCompanyID, paramFiscalYear, paramFiscalMonth, paramFin_AR_Item_Code, paramFin_AR_Trx_ReturnCode As SqlClient.SqlParameter
        Dim sSQLProc As String

        Try
            strAction = ""
            ' The five parameters fill the main procedure's argument list. The fifth changes name
            ' and direction depending on insert or update.
            paramCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            paramFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paramFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            paramFin_AR_Item_Code = New SqlClient.SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            paramFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' The transaction starts before the branch. In an update, the detail delete done by
            ' gf_DeleteRecord with bAll False then belongs to this save.
            clsConnection.gf_BeginTrans()

            ' An empty sFinCode means gf_RetrieveRecord found no entry for this month and item, so
            ' a new main row is created.
            If sFinCode = "" Then
                sSQLProc = "Finproc_Trx_AR_FLEntry_MainInsert"
                ' The insert procedure returns the new entry code through this output parameter.
                ' After execution it replaces the 0 and becomes the key passed to pf_SaveDetail.
                paramFin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                paramFin_AR_Trx_ReturnCode.Value = ""
                paramFin_AR_Trx_ReturnCode.Value = 0 '// set the value as "" to avoid primary key
                strAction = "Insert"
            Else
                sSQLProc = "Finproc_Trx_AR_FLEntry_MainUpdate"
                ' For an update the parameter object is replaced with the existing code as input.
                ' The same slot in the procedure call then carries @Fin_AR_FLEntry_Code instead of
                ' the output code.
                paramFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_FLEntry_Code", SqlDbType.Int)
                ' The existing key goes in as input. After the procedure runs, Value still holds
                ' this code, and pf_SaveDetail attaches the new details to the same main row.
                paramFin_AR_Trx_ReturnCode.Value = sFinCode

                '// when delete with "all is <false>", it only will delete all records which are under same Fin_AR_Trx_ReturnCode
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    ' gf_DeleteRecord with bAll False opens no transaction, so this rollback
                    ' undoes only what this save began. The function result stays unset here.
                    clsConnection.gf_RollbackTrans()
                    Exit Function
                End If
                strAction = "Update"
            End If

            paramCompanyID.Value = gCompanyID
            paramFiscalYear.Value = gCurrentYear
            ' Month and item are read from the lookups' key columns after the branch, so insert
            ' and update send the same values.
            paramFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            paramFin_AR_Item_Code.Value = cboAssetItem.Text("Fin_AR_Item_Code")

            ' The audit row is written before the main procedure runs. A failed audit insert
            ' therefore stops the save with nothing else written.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboAssetItem.Text("Code"), cboAssetItem.Text, _
                               "", "", gCurrentYear, paramFiscalMonth.Value, "", strAction, True) = False Then
                ' A failed audit insert rolls back and exits before the main procedure runs, so on
                ' an update the already deleted details are restored by the rollback.
                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Function
            End If

            ' This single call runs either the insert or the update procedure, chosen above. On
            ' insert, the output parameter holds the new entry code once it returns.
            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQLProc, paramCompanyID, paramFiscalYear, paramFiscalMonth, paramFin_AR_Item_Code, paramFin_AR_Trx_ReturnCode)

            ' The key handed to the details is the new code on insert or sFinCode on update,
            ' because both sit in paramFin_AR_Trx_ReturnCode.Value at this point.
            If pf_SaveDetail(paramFin_AR_Trx_ReturnCode.Value, txtInterestQualifyingHisAdj, txtIntrestNonQualifyingHisAdj, txtInterestQualifyingAddition, txtInterestNonQualifyingAddition, _
                             txtPrincipleQualifyingHistAdj, txtPrincipleNonQualifyingHistAdj, txtPrincipleQualifyingAddition, txtPrincipleNonQualifyingAddition) = False Then
                gf_SaveRecord = False
                ' pf_SaveDetail reports its own error and returns False. The rollback here then
                ' undoes the main row, the audit and any detail rows already inserted.
                clsConnection.gf_RollbackTrans()
                Exit Function
            End If

            ' The commit is reached only when the audit, the main procedure and all four details
            ' have succeeded.
            clsConnection.gf_CommitTrans()

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            ' Any exception, including one from the stored procedure calls, rolls back everything
            ' written in this save before the error is reported.
            clsConnection.gf_RollbackTrans()

            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Always inserts four detail rows, one per CodeType and DataType pair, even when the boxes
    ''' hold zero. gf_RetrieveRecord reads back exactly these four pairs. Reports its own error and
    ''' returns False, leaving the rollback to the caller.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, ByRef txtInterestQualifyingHisAdj As DrateTix.FMerge_NumberBox, ByRef txtIntrestNonQualifyingHisAdj As DrateTix.FMerge_NumberBox, _
                                   ByRef txtInterestQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifyingAddition As DrateTix.FMerge_NumberBox, _
                                   ByRef txtPrincipleQualifyingHistAdj As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingHistAdj As DrateTix.FMerge_NumberBox, _
                                   ByRef txtPrincipleQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingAddition As DrateTix.FMerge_NumberBox) As Boolean

        Dim sSQLProc As String
        Dim paramFin_AR_FLEntry_Code, paramDataType, paramCodeType As SqlClient.SqlParameter
        Dim paramHistoricalAdjustment, paramAddition As SqlClient.SqlParameter
        Dim iLoop As Integer

        Try
            ' The result starts as True and is set to False only in the catch. A failure on any
            ' pass stops the loop, and the later pairs are not inserted.
            pf_SaveDetail = True

            sSQLProc = "Finproc_Trx_AR_FLEntry_DetailInsert"
            paramFin_AR_FLEntry_Code = New SqlClient.SqlParameter("@Fin_AR_FLEntry_Code", SqlDbType.Int)
            paramDataType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            paramCodeType = New SqlClient.SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            paramHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            paramAddition = New SqlClient.SqlParameter("@Addition", SqlDbType.Decimal)

            ' The entry code is set once. Every detail row in the loop goes under the same main
            ' row.
            paramFin_AR_FLEntry_Code.Value = sFinCode

            ' The same parameter objects are reused on each pass; only their values change before
            ' each call.
            For iLoop = 1 To 4
                ' Each pass sets the two key strings read back by gf_RetrieveRecord and the
                ' balance queries, plus the two amounts from the matching boxes.
                Select Case iLoop
                    Case 1 '// Interest Suspense - Qualifying
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "INTERESTSUSPEND"
                        ' The box text goes through IsDBNumberNull before being used as the
                        ' Decimal parameter value, so the procedure receives a number and not raw
                        ' text.
                        paramHistoricalAdjustment.Value = IsDBNumberNull(txtInterestQualifyingHisAdj.Text)
                        paramAddition.Value = IsDBNumberNull(txtInterestQualifyingAddition.Text)

                    Case 2 '// Interest Suspense - Non-Qualifying
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "INTERESTSUSPEND"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(txtIntrestNonQualifyingHisAdj.Text)
                        paramAddition.Value = IsDBNumberNull(txtInterestNonQualifyingAddition.Text)

                    Case 3 '// Principal - Qualifying
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "PRINCIPAL"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(txtPrincipleQualifyingHistAdj.Text)
                        paramAddition.Value = IsDBNumberNull(txtPrincipleQualifyingAddition.Text)

                    Case 4 '// Principal - Non-Qualifying
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "PRINCIPAL"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(txtPrincipleNonQualifyingHistAdj.Text)
                        paramAddition.Value = IsDBNumberNull(txtPrincipleNonQualifyingAddition.Text)
                End Select

                ' This runs once per pass with the current values, inside the caller's
                ' transaction, since this method neither opens nor commits one.
                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQLProc, paramFin_AR_FLEntry_Code, paramDataType, paramCodeType, paramHistoricalAdjustment, paramAddition)
            Next
        Catch ex As Exception
            ' The error is reported here, and False tells gf_SaveRecord to roll back. No rollback
            ' happens in this method.
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, ByRef sDescription As String) As Boolean

        Dim strSql As String
        Dim dsTemp As DataSet

        Try

            dsTemp = New DataSet

            ' Main row and item are joined to get the year, month, item code and description for
            ' the Delete audit. ISNULL maps a null item key to 0, so such a row matches only an
            ' item whose key is 0.
            strSql = "SELECT FiscalYear, FiscalMonth, Code, Description " & _
                     "FROM Trx_AR_FLEntry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                     "     ISNULL(A.Fin_AR_Item_Code, 0) = B.Fin_AR_Item_Code " & _
                     "WHERE A.CompanyID = '" & pf_SqlValue(gCompanyID) & "' AND Fin_AR_FLEntry_Code = '" & pf_SqlValue(sFinCode) & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' With no row found, the ByRef outputs keep the values the caller passed
                        ' in, which are the empty strings set in gf_DeleteRecord.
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
            ' Rethrown so gf_DeleteRecord's catch rolls back its transaction instead of writing an
            ' audit with incomplete data.
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Loads a saved entry into the screen. The lookups are filled in cascade order: type, then
    ''' main categories, then the chosen main category, then subcategories, then the chosen
    ''' subcategory, then asset items. Each list must be loaded before ReturnID can select a value
    ''' in it.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                       ByRef cboAssetType As DrateTix.FMerge_LookUp, ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                       ByRef cboSubCat As DrateTix.FMerge_LookUp, ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                       ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                                       ByRef txtInterestQualifyingHisAdj As DrateTix.FMerge_NumberBox, ByRef txtIntrestNonQualifyingHisAdj As DrateTix.FMerge_NumberBox, _
                                       ByRef txtInterestQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtInterestNonQualifyingAddition As DrateTix.FMerge_NumberBox, _
                                       ByRef txtPrincipleQualifyingHistAdj As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingHistAdj As DrateTix.FMerge_NumberBox, _
                                       ByRef txtPrincipleQualifyingAddition As DrateTix.FMerge_NumberBox, ByRef txtPrincipleNonQualifyingAddition As DrateTix.FMerge_NumberBox) As Boolean

        Dim strSql As String
        Dim dsTemp As DataSet
        Dim iLoop As Integer

        Try
            dsTemp = New DataSet

            ' Gets the period and the full parent chain of the entry's asset item in one row, so
            ' every lookup can be set from a single query.
            strSql = "SELECT FiscalMonth, Fin_AR_AssetType_Code, D.Fin_AR_MainCategory_Code, C.Fin_AR_SubCategory_Code, B.Fin_AR_Item_Code " & _
                     "FROM Trx_AR_FLEntry_Main A WITH (NOLOCK) " & _
                     "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                     "     INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = C.Fin_AR_SubCategory_Code " & _
                     "     INNER JOIN M_AR_MainCategory D WITH (NOLOCK) ON C.Fin_AR_MainCategory_Code = D.Fin_AR_MainCategory_Code " & _
                     "WHERE Fin_AR_FLEntry_Code = '" & pf_SqlValue(sFinCode) & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' With no row, the lookups stay as they are, but the detail query below
                        ' still runs for the same code.
                        If .Rows.Count > 0 Then
                            ' The period is selected on its own. It does not take part in the
                            ' type, category and item cascade.
                            Call cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            Call cboAssetType.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            Call pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            Call cboMainCat.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            Call pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            Call cboSubCat.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            ' The asset item list depends on chkFilterOption and the subcategory
                            ' just selected, so it is rebuilt before the item is chosen.
                            Call gf_AssetItemFLOnly(cboAssetItem, chkFilterOption, cboSubCat)
                            Call cboAssetItem.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Item_Code")), "Fin_AR_Item_Code")
                        End If
                    End With
                End If
            End With

            ' At most four detail rows exist per entry, one per CodeType and DataType pair written
            ' by pf_SaveDetail.
            strSql = "SELECT DataType, CodeType, HistoricalAdjustment, Addition " & _
                     "FROM Trx_AR_FLEntry_Detail WITH (NOLOCK) " & _
                     "WHERE Fin_AR_FLEntry_Code = '" & pf_SqlValue(sFinCode) & "'"
            ' The first DataSet is released before the variable takes the detail result.
            dsTemp.Dispose()
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoop = 0 To .Rows.Count - 1
                                ' Detail rows with any other DataType are ignored. A box with no
                                ' matching row keeps its previous text.
                                If .Rows(iLoop).Item("CodeType") = "INTERESTSUSPEND" Then
                                    If .Rows(iLoop).Item("DataType") = "NONQUALIFYING" Then
                                        txtIntrestNonQualifyingHisAdj.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("HistoricalAdjustment")), False)
                                        txtInterestNonQualifyingAddition.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("Addition")), False)
                                    ElseIf .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                        txtInterestQualifyingHisAdj.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("HistoricalAdjustment")), False)
                                        txtInterestQualifyingAddition.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("Addition")), False)
                                    End If

                                Else
                                    If .Rows(iLoop).Item("DataType") = "NONQUALIFYING" Then
                                        txtPrincipleNonQualifyingHistAdj.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("HistoricalAdjustment")), False)
                                        txtPrincipleNonQualifyingAddition.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("Addition")), False)
                                    ElseIf .Rows(iLoop).Item("DataType") = "QUALIFYING" Then
                                        txtPrincipleQualifyingHistAdj.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("HistoricalAdjustment")), False)
                                        txtPrincipleQualifyingAddition.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(iLoop).Item("Addition")), False)
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' True is returned even when the code matched no row, in which case the screen keeps
            ' its earlier values.
            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Finds an existing entry for the current year, the given month and the selected asset item.
    ''' sFinCode is cleared first, so it stays "" when none exists and the caller treats the entry
    ''' as new. Returns True even when nothing is found.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboAssetItem As DrateTix.FMerge_LookUp) As Boolean

        Dim strSql As String
        Dim dsTemp As DataSet

        Try
            gf_RetrieveRecord = True
            dsTemp = New DataSet
            sFinCode = ""

            ' Here FiscalMonth is compared as text, as in gf_Validate's duplicate check, so the
            ' month string must match the stored form exactly.
            strSql = "SELECT * FROM Trx_AR_FLEntry_Main WITH (NOLOCK) " & _
                     "WHERE CompanyID = '" & pf_SqlValue(gCompanyID) & "' AND " & _
                     "FiscalYear = '" & pf_SqlValue(gCurrentYear) & "' AND " & _
                     "      FiscalMonth = '" & pf_SqlValue(sFiscalMonth) & "' AND " & _
                     "Fin_AR_Item_Code = '" & pf_SqlValue(cboAssetItem.Text("Fin_AR_Item_Code")) & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(strSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If several rows match, the first one returned is used.
                            sFinCode = .Rows(0).Item("Fin_AR_FLEntry_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' On error sFinCode stays "", the empty value set above, and the result is False.
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function


    ''' <summary>
    ''' blnIsSave True checks save rights for "MultiTranx"; False checks delete rights. Any error
    ''' returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            ' The starting True is always overwritten by one of the two branches below. It matters
            ' only if neither call returns.
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                ' Save and delete rights are both checked against the "MultiTranx" form entry for
                ' the user's group, whatever the screen's own form name is.
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTranx", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal without ending
    ''' it.
    ''' </summary>
    Private Function pf_SqlValue(ByVal sValue As String) As String
        ' Every single quote becomes two, so "it's" goes in as "it''s" and the SQL literal still
        ' ends at the closing quote written by the caller.
        Return Replace(sValue, "'", "''")
    End Function
End Class
