Imports DrateTix

''' <summary>
''' Backs an entry form that records per-period figures for one asset item. It builds the summary
''' grid and lookups, loads the item's default classifications, and computes opening and
''' current-period linked amounts from the transfer, disposal, HP and entry tables. It then
''' validates, saves or deletes an entry as one main row plus four detail rows. Every amount is
''' split into qualifying and non-qualifying buckets, and into AP (AD) and non-AP (ACV) code types.
''' gs_RetrieveBalBF sums the previous year's period 99 rows, then passes its running totals ByRef
''' to gs_RetrieveACVADPreviousPeriod, which adds earlier current-year months. Saving runs in one
''' connection transaction covering the detail delete, the audit row, the main procedure and
''' pf_SaveDetail, and any failure rolls all of it back.
''' </summary>
Public Class clsTrxAREntry
    Inherits clsData

    ''' <summary>
    ''' Helper used here only to rebuild the main-category and sub-category lookups from their
    ''' parent (gf_MainCat, gf_SubCat) before a child value is selected in them.
    ''' </summary>
    Dim pclsMARAssetRegister As New clsMARAssetRegister

#Region " Standard Functions ----------------------------------------------------------------"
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

#End Region

#Region " Initialize Form "
    ''' <summary>
    ''' Sets up the list view and header controls when the form opens. The grid is bound to every
    ''' entry of the current company and year, joined to its asset item and to the FINANCINGTYPE
    ''' parameter row, so an entry whose item has no matching parameter is left out by the inner
    ''' joins. Rows are ordered by the month cast to int, so period 2 sorts before period 10, which
    ''' plain text ordering would reverse.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboAssetType As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Try
            Dim dsData As DataSet
            Dim sSQLCmd As String

            ' Populate Summary
            sSQLCmd = "SELECT Fin_AR_Entry_Code, B.Code, B.Description, C.Description AS FinanceType, FiscalMonth " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                      "     INNER JOIN M_SystemParameter C WITH (NOLOCK) ON B.TypeOfFinancingCode = ParameterID " & _
                      "WHERE A.CompanyID = '" & gCompanyID & "'" & vbTab & "AND FiscalYear = '" & gCurrentYear & "' AND " & _
                      "      ParameterType ='FINANCINGTYPE' " & _
                      "ORDER BY CAST(FiscalMonth AS int), B.Code"
            ' The column settings below address the grid by the SELECT aliases. Renaming a column
            ' in the query without updating these lines makes the lookup by name fail at runtime.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dgvSummary.dgvData
                .DataSource = dsData.Tables(0)
                .Refresh()
                ' The entry code stays in the bound table, so a selected row still carries it, but
                ' it is hidden from the user.
                .Columns("Fin_AR_Entry_Code").Visible = False
                .Columns("Code").HeaderText = "Asset Item Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Asset Item Description"
                .Columns("Description").Width = 300
                .Columns("FinanceType").HeaderText = "Type Of Financing"
                .Columns("FinanceType").Width = 150
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' Initialize Header Information
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            ' Only the lookup's query pieces are set here: the asset-type table limited to the
            ' current company, ordered by Code, returning Description. No value is selected in it
            ' at this point.
            With cboAssetType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            ' Populate Combo Boxes
            gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, False, True)
        Catch ex As Exception
            ' Any failure ends setup at that step, so controls configured after the failing
            ' statement are left as they were.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Points the asset-item lookup at the company's items. With the filter option unchecked, the
    ''' list is narrowed to the sub-category currently chosen in cboSubCat, so that lookup must
    ''' already hold a selection. With it checked, every item of the company is offered, and the
    ''' category chain is later filled from the chosen item by the default-value overload of
    ''' gf_IntializeForm.
    ''' </summary>
    Public Function gf_AssetItem(ByRef cboAssetItem As FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef cboSubCat As FMerge_LookUp) As Boolean
        With cboAssetItem
            .ConnectionString = clsConnection.strConnection
            .SetQuerry = "SELECT Fin_AR_Item_Code, Code, Description FROM M_AR_AssetItem WITH (NOLOCK) "
            .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
            If chkFilterOption.Checked = False Then
                ' The condition is appended to a WhereClause rebuilt from the company filter on
                ' each call. Calling again after the checkbox is ticked therefore drops the
                ' sub-category condition rather than keeping it.
                .WhereClause = .WhereClause & " AND Fin_AR_SubCategory_Code = '" & cboSubCat.Text("Fin_AR_SubCategory_Code") & "'"
            End If
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With
    End Function

#End Region

#Region "Default Values Retrieval"

    ''' <summary>
    ''' Fills the classification controls from the asset item the user picked. One row is read,
    ''' joining the item, sub-category, main category and FINANCINGTYPE parameter. If any of those
    ''' links is missing, no row returns and every control keeps its current value. The asset type
    ''' and category chain are overwritten only when the filter option is checked, because otherwise
    ''' the user chose them first to reach this item.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef cboAssetType As FMerge_LookUp, _
                                     ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, _
                                     ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, ByRef sTypeOFFinance As String, _
                                     ByRef txtTypeFinance As FMerge_TextBox) As Boolean

        Try
            Dim sSQLCmd As String
            Dim dsData As New DataSet()

            sSQLCmd = "SELECT Fin_AR_AssetType_Code, B.Fin_AR_MainCategory_Code, A.Fin_AR_SubCategory_Code, Fin_AR_BizSource_Code, " & _
                      "       Fin_AR_Location_Code, Fin_AR_Department_Code, TypeOfFinancingCode, D.Description AS TypeFinance " & _
                      "FROM M_AR_AssetItem A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code " & _
                      "     INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code " & _
                      "     INNER JOIN M_SystemParameter D WITH (NOLOCK) ON TypeOfFinancingCode = ParameterID " & _
                      "WHERE A.CompanyID = '" & gCompanyID & "' AND ParameterType ='FINANCINGTYPE' AND " & _
                      "      Fin_AR_Item_Code = '" & cboAssetItem.Text("Fin_AR_Item_Code") & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                ' The nested checks tolerate a DataSet with no table or no rows; in that case
                ' nothing is changed.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' The order type, gf_MainCat, main category, gf_SubCat, sub category
                            ' matters. Each helper is handed its parent lookup just after that
                            ' parent's value is set, and each child is selected only after its
                            ' helper has run for the new parent.
                            If chkFilterOption.Checked = True Then
                                cboAssetType.ReturnID(.Rows(0).Item("Fin_AR_AssetType_Code"), "Fin_AR_AssetType_Code")
                                'Main Cat
                                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                                cboMainCat.ReturnID(.Rows(0).Item("Fin_AR_MainCategory_Code"), "Fin_AR_MainCategory_Code")
                                'Sub Cat
                                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                                cboSubCat.ReturnID(.Rows(0).Item("Fin_AR_SubCategory_Code"), "Fin_AR_SubCategory_Code")
                            End If

                            ' These three are set whenever the item row is found, whatever the
                            ' filter option, so picking an item replaces any business source,
                            ' location or department chosen earlier.
                            cboBizSource.ReturnID(.Rows(0).Item("Fin_AR_BizSource_Code"), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(.Rows(0).Item("Fin_AR_Location_Code"), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(.Rows(0).Item("Fin_AR_Department_Code"), "Fin_AR_Department_Code")
                            ' This financing code is handed back to the caller. gs_RetrieveBalBF,
                            ' gs_RetrieveACVADPreviousPeriod, gs_RetrieveCurrentPeriodLinkage and
                            ' ps_retrieveCFQualiAndNon compare it with FINTYPE2 and FINTYPE3 to
                            ' decide whether transfers and disposals are counted and how they are
                            ' matched to the item.
                            sTypeOFFinance = .Rows(0).Item("TypeOfFinancingCode")
                            txtTypeFinance.Text = .Rows(0).Item("TypeFinance")

                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Computes the four opening balances for the chosen item and month: ACV and AD, each split
    ''' into qualifying and non-qualifying. It first sums the previous financial year's period 99
    ''' rows from transfers, disposals, HP entries and this module's own entries into local
    ''' accumulators. It then passes them ByRef to gs_RetrieveACVADPreviousPeriod, which adds the
    ''' current year's months before sFiscalMonth. The text boxes are written only after both steps,
    ''' so an exception in either leaves them showing their old values and is reported once by this
    ''' method's handler.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, _
                                ByRef txtACVQualifyingBalBF As FMerge_NumberBox, ByRef txtACVNonQualifyingBalBF As FMerge_NumberBox, _
                                ByRef txtADQualifingBalBF As FMerge_NumberBox, ByRef txtADNonQualifingBalBF As FMerge_NumberBox)
        Try
            Dim iCount As Integer
            Dim dsData As New DataSet
            Dim sSQLCmd As String
            Dim sLastFinancialYear As String
            Dim numACVQualifyingBFTransfer As Double
            Dim numACVNonQualifyingBFTransfer As Double
            Dim numADQualifyingBFTransfer As Double
            Dim numADNonQualifyingBFTransfer As Double
            Dim numADNonQualifyingBFDispAcq As Double
            Dim numACVNonQualifyingBFDispAcq As Double
            Dim numPrincipleAmt As Double
            Dim numPrincipleAmtNegative As Double
            Dim numADQualifyingBFDispAcq As Double
            Dim numACVQualifyingBFDispAcq As Double
            Dim numADQualifyingBFHCBfAmt As Double
            Dim numADNonQualifyingBFOBfAmt As Double
            Dim numACVQualifyingBFHCBfAmt As Double
            Dim numACVNonQualifyingBFOBfAmt As Double

            ' The previous year from retrievePreviousFinancialYear is used only by the period 99
            ' queries below; current-year rows are gathered later by
            ' gs_RetrieveACVADPreviousPeriod.
            sLastFinancialYear = retrievePreviousFinancialYear()
            ' For FINTYPE2, transfer and disposal rows are tied to CA items, so each query joins
            ' M_AR_CAItem to reach Fin_AR_Item_Code. For FINTYPE3, the same sums are taken from
            ' item-code columns directly. Any other financing code skips transfers and disposals,
            ' leaving those accumulators at zero.
            If sTypeOFFinance = "FINTYPE2" Then
                'Retrieve BF Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' The SQL negates the outgoing side: a transfer whose source CA item maps to this
                ' asset item contributes minus its sum, so 1,200 moved away adds -1,200 to the
                ' transfer totals. GROUP BY DataType returns one row per DataType and none when
                ' nothing matches, which the row-count check handles.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    ' Any DataType other than the exact text QUALIFYING, including
                                    ' NONQUALIFYING or an unexpected value, lands in the
                                    ' non-qualifying buckets. CVAmt feeds the ACV transfer total
                                    ' and APAmt the AD transfer total.
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFTransfer = numACVQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADQualifyingBFTransfer = numADQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numACVNonQualifyingBFTransfer = numACVNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADNonQualifyingBFTransfer = numADNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Incoming transfers join on the destination CA item, keep their sign and add into
                ' the same accumulators as the outgoing query. For example, 1,200 out and 800 in
                ' leave -400.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFTransfer = numACVQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADQualifyingBFTransfer = numADQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numACVNonQualifyingBFTransfer = numACVNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADNonQualifyingBFTransfer = numADNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Disposals are negated in SQL: Cost reduces ACV and AccumulatedDepreciation
                ' reduces AD. The item is reached through the disposal's CA item and
                ' C.Fin_AR_Item_Code.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFDispAcq = numACVQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numADQualifyingBFDispAcq = numADQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numACVNonQualifyingBFDispAcq = numACVNonQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numADNonQualifyingBFDispAcq = numADNonQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With
            End If

            ' These are the same three period 99 sums as the FINTYPE2 branch, without the
            ' M_AR_CAItem join. Transfers match on Fin_From_AR_Item_Code (negated) and
            ' Fin_To_AR_Item_Code (as is), and disposals match on Fin_AR_Item_Code.
            If sTypeOFFinance = "FINTYPE3" Then
                'Retrieve BF Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_From_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFTransfer = numACVQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADQualifyingBFTransfer = numADQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numACVNonQualifyingBFTransfer = numACVNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADNonQualifyingBFTransfer = numADNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_To_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Destination-side transfers for FINTYPE3 keep their sign and add into the shared
                ' transfer totals.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFTransfer = numACVQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADQualifyingBFTransfer = numADQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numACVNonQualifyingBFTransfer = numACVNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numADNonQualifyingBFTransfer = numADNonQualifyingBFTransfer + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' As in the other branch, the negated disposal Cost goes to the ACV disposal
                ' totals and AccumulatedDepreciation to the AD disposal totals.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numACVQualifyingBFDispAcq = numACVQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numADQualifyingBFDispAcq = numADQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numACVNonQualifyingBFDispAcq = numACVNonQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numADNonQualifyingBFDispAcq = numADNonQualifyingBFDispAcq + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With
            End If

            'Retrieve HP Entry and TF
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                      "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                      "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                      "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                      "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType = 'QUALIFYING'"
            ' HP principal is limited to QUALIFYING rows and has no GROUP BY, so exactly one
            ' aggregate row comes back; ISNULL makes it 0 when nothing matches. The amount is
            ' added to qualifying ACV and subtracted from non-qualifying ACV, so 1,000 gives
            ' +1,000 and -1,000. AD is not affected by HP.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then


                            numPrincipleAmt = numPrincipleAmt + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                            numPrincipleAmtNegative = numPrincipleAmtNegative + (IsDBNumberNull(.Rows(0).Item("PrincipleAmt")) * -1)

                        End If
                    End With
                End If
            End With

            'Retrieve AR Entry
            sSQLCmd = "SELECT CodeType, DataType, ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + ISNULL(SUM(ISNULL(Addition,0)),0) + " & _
                        "       ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS BFAmt " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                      "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                      "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                      "GROUP BY CodeType, DataType"
            ' Entry detail totals are HistoricalAdjustment + Addition + AdjImpairment per CodeType
            ' and DataType, the three figures pf_SaveDetail stores on each of its four rows. For
            ' example, a row holding 2,000, 500 and -100 contributes 2,400.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iCount = 0 To .Rows.Count - 1
                                ' The routing mirrors pf_SaveDetail: AP rows feed the AD totals,
                                ' and every other CodeType (CSR as saved by this class) feeds the
                                ' ACV totals.
                                If .Rows(iCount).Item("CodeType") = "AP" Then 'If CodeType is AP (Accumulated Depreciation)
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        numADQualifyingBFHCBfAmt = numADQualifyingBFHCBfAmt + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    Else
                                        numADNonQualifyingBFOBfAmt = numADNonQualifyingBFOBfAmt + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    End If
                                Else 'CodeType is not AP (Cumulative Value)
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        numACVQualifyingBFHCBfAmt = numACVQualifyingBFHCBfAmt + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    Else
                                        numACVNonQualifyingBFOBfAmt = numACVNonQualifyingBFOBfAmt + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' The accumulators go ByRef in a fixed positional order: transfer ACV Q/NQ, transfer
            ' AD Q/NQ, disposal ACV Q/NQ, disposal AD Q/NQ, HP Q/NQ, entry ACV Q/NQ, entry AD
            ' Q/NQ. The callee adds earlier current-year months into them. Because all are Double,
            ' swapping two arguments would silently mix buckets.
            gs_RetrieveACVADPreviousPeriod(sFin_AR_Item_Code, sFiscalMonth, sTypeOFFinance, numACVQualifyingBFTransfer, _
                                           numACVNonQualifyingBFTransfer, numADQualifyingBFTransfer, _
                                           numADNonQualifyingBFTransfer, _
                                           numACVQualifyingBFDispAcq, numACVNonQualifyingBFDispAcq, numADQualifyingBFDispAcq, numADNonQualifyingBFDispAcq, _
                                           numPrincipleAmt, numPrincipleAmtNegative, numACVQualifyingBFHCBfAmt, numACVNonQualifyingBFOBfAmt, numADQualifyingBFHCBfAmt, numADNonQualifyingBFOBfAmt)


            ' Each ACV balance is entry total + HP + transfers + disposals. For example, entries
            ' 5,000, HP 1,000, transfers -200 and disposals -300 give 5,500 qualifying. The
            ' non-qualifying side uses the negated HP figure instead.
            txtACVQualifyingBalBF.Text = FormatNumber(numACVQualifyingBFHCBfAmt + numPrincipleAmt + numACVQualifyingBFTransfer + numACVQualifyingBFDispAcq, False)
            txtACVNonQualifyingBalBF.Text = FormatNumber(numACVNonQualifyingBFOBfAmt + numPrincipleAmtNegative + numACVNonQualifyingBFTransfer + numACVNonQualifyingBFDispAcq, False)

            ' AD balances have no HP term: entry AP total + transfer APAmt + disposal
            ' AccumulatedDepreciation. For example, 3,000 + 0 + (-250) = 2,750.
            txtADQualifingBalBF.Text = FormatNumber(numADQualifyingBFHCBfAmt + numADQualifyingBFTransfer + numADQualifyingBFDispAcq, False)
            txtADNonQualifingBalBF.Text = FormatNumber(numADNonQualifyingBFOBfAmt + numADNonQualifyingBFTransfer + numADNonQualifyingBFDispAcq, False)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the current financial year's figures for months strictly before sFiscalMonth onto the
    ''' accumulators the caller passes in. It never resets them, so the previous year's period 99
    ''' totals from gs_RetrieveBalBF are extended, not replaced. The queries mirror
    ''' gs_RetrieveBalBF's, with FiscalYear = gCurrentYear and the month filter changed to
    ''' less-than.
    ''' </summary>
    Public Sub gs_RetrieveACVADPreviousPeriod(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, _
                                              ByRef numBfTrfACVQualifying As Double, ByRef numBfTrfACVNonQualifying As Double, _
                                              ByRef numBfTrfADQualifying As Double, ByRef numBfTrfADNonQualifying As Double, _
                                              ByRef numBfDispACVQualifying As Double, ByRef numBfDispACVNonQualiFying As Double, _
                                              ByRef numBfDispADQualifying As Double, ByRef numBfDispADNonQualifying As Double, _
                                              ByRef numBFHPACVQualifying As Double, ByRef numBFHPACVNonQualifying As Double, _
                                              ByRef numBFACVQualifying As Double, ByRef numBFACVNonQualifying As Double, _
                                              ByRef numBFADQualifying As Double, ByRef numBFADNonQualifying As Double)
        Dim iCount As Integer
        Dim dsData As New DataSet
        Dim sSQLCmd As String
        Try

            ' For sFiscalMonth '4' the filter keeps months 1, 2 and 3; SQL Server converts the
            ' quoted value to int to compare it with the cast month, so '10' compares numerically.
            ' For the first month nothing is earlier, and every accumulator keeps its incoming
            ' value.
            If sTypeOFFinance = "FINTYPE2" Then
                'Retrieve BF Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Outgoing transfers for earlier months are negated and summed per DataType, using
                ' the same CA item mapping as the FINTYPE2 period 99 queries.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfTrfACVQualifying = numBfTrfACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADQualifying = numBfTrfADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numBfTrfACVNonQualifying = numBfTrfACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADNonQualifying = numBfTrfADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Incoming transfers for earlier months keep their sign and are added into the
                ' same transfer accumulators.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfTrfACVQualifying = numBfTrfACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADQualifying = numBfTrfADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numBfTrfACVNonQualifying = numBfTrfACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADNonQualifying = numBfTrfADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Disposals in earlier months reduce ACV by cost and AD by accumulated
                ' depreciation, both negated in SQL.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfDispACVQualifying = numBfDispACVQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numBfDispADQualifying = numBfDispADQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numBfDispACVNonQualiFying = numBfDispACVNonQualiFying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numBfDispADNonQualifying = numBfDispADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With
            End If

            ' In the FINTYPE3 branch, the item codes on the transfer and disposal rows are matched
            ' directly, under the same earlier-month filter.
            If sTypeOFFinance = "FINTYPE3" Then
                'Retrieve BF Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_From_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Outgoing side for FINTYPE3, negated, matched on Fin_From_AR_Item_Code.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfTrfACVQualifying = numBfTrfACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADQualifying = numBfTrfADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numBfTrfACVNonQualifying = numBfTrfACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADNonQualifying = numBfTrfADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_To_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Incoming side for FINTYPE3, matched on Fin_To_AR_Item_Code and added as is.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfTrfACVQualifying = numBfTrfACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADQualifying = numBfTrfADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numBfTrfACVNonQualifying = numBfTrfACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numBfTrfADNonQualifying = numBfTrfADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve BF Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' FINTYPE3 disposals for earlier months, matched on Fin_AR_Item_Code without the
                ' CA item join.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numBfDispACVQualifying = numBfDispACVQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numBfDispADQualifying = numBfDispADQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numBfDispACVNonQualiFying = numBfDispACVNonQualiFying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numBfDispADNonQualifying = numBfDispADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With
            End If

            'Retrieve HP Entry and TF
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                      "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                      "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                      "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                      "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType = 'QUALIFYING'"
            ' HP principal for earlier months is again moved from non-qualifying to qualifying
            ' ACV, added to one and subtracted from the other.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then


                            numBFHPACVQualifying = numBFHPACVQualifying + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                            numBFHPACVNonQualifying = numBFHPACVNonQualifying + (IsDBNumberNull(.Rows(0).Item("PrincipleAmt")) * -1)

                        End If
                    End With
                End If
            End With

            'Retrieve AR Entry
            sSQLCmd = "SELECT CodeType, DataType, ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                        "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS BFAmt " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                      "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) < '" & sFiscalMonth & "' AND " & _
                      "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                      "GROUP BY CodeType, DataType"
            ' Entry detail for earlier months of this year. Because the filter is strictly less
            ' than the chosen month, an entry already saved for that month is not part of the
            ' opening balances shown beside it.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iCount = 0 To .Rows.Count - 1
                                ' Same AP and non-AP routing as in gs_RetrieveBalBF, adding into
                                ' the caller's entry totals.
                                If .Rows(iCount).Item("CodeType") = "AP" Then 'If CodeType is AP (Accumulated Depreciation)
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        numBFADQualifying = numBFADQualifying + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    Else
                                        numBFADNonQualifying = numBFADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    End If
                                Else 'CodeType is not AP (Cumulative Value)
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        numBFACVQualifying = numBFACVQualifying + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    Else
                                        numBFACVNonQualifying = numBFACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("BFAmt"))
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Rethrowing instead of calling the error handler leaves reporting to
            ' gs_RetrieveBalBF. The failure is shown once, and that method skips writing its
            ' balance boxes.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Fills the ten linked movement boxes for exactly the chosen month of the current year: HP,
    ''' transfers and disposals for ACV, and transfers and disposals for AD, each split qualifying
    ''' and non-qualifying. Unlike the opening-balance routines it starts from local zeros, so each
    ''' call shows only that month's movements, and entry detail rows are not read. For financing
    ''' codes other than FINTYPE2 and FINTYPE3, the eight transfer and disposal boxes show zero.
    ''' </summary>
    Public Sub gs_RetrieveCurrentPeriodLinkage(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, _
                                                ByRef txtACVQualifyingHPInstall As FMerge_NumberBox, ByRef txtACVNonQualifyingHPInstall As FMerge_NumberBox, _
                                                ByRef txtACVQualifyingTransfer As FMerge_NumberBox, ByRef txtACVNonQualifyingTransfer As FMerge_NumberBox, _
                                                ByRef txtACVQualifyingDisp As FMerge_NumberBox, ByRef txtACVNonQualifyingDisp As FMerge_NumberBox, _
                                                ByRef txtADQualifyingTransfer As FMerge_NumberBox, ByRef txtADNonQualifyingTransfer As FMerge_NumberBox, _
                                                ByRef txtADQualifyingDisposal As FMerge_NumberBox, ByRef txtADNonQualifyingDisposal As FMerge_NumberBox)

        Try


            Dim numDispACVQualifying As Double
            Dim numDispACVNonQualifying As Double
            Dim numHPInstalACVQualifying As Double
            Dim numHPInstalACVNonQualifying As Double
            Dim numTransferACVQualifying As Double
            Dim numTransferACVNonQualifying As Double
            Dim numDispADQualifying As Double
            Dim numDispADNonQualifying As Double
            Dim numTransferADQualifying As Double
            Dim numTransferADNonQualifying As Double
            Dim iCount As Integer
            Dim dsData As New DataSet
            Dim sSQLCmd As String

            ' The month match is CAST(FiscalMonth AS int) = sFiscalMonth, so a stored '03' matches
            ' a selected '3'.
            If sTypeOFFinance = "FINTYPE2" Then
                'Retrieve Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' This month's outgoing transfers, negated, for FINTYPE2 via the CA item mapping.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numTransferACVQualifying = numTransferACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADQualifying = numTransferADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numTransferACVNonQualifying = numTransferACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADNonQualifying = numTransferADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' This month's incoming transfers, added as is, so each transfer box holds the net
                ' movement.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numTransferACVQualifying = numTransferACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADQualifying = numTransferADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numTransferACVNonQualifying = numTransferACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADNonQualifying = numTransferADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' This month's disposals, negated, feeding the ACV and AD disposal boxes.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numDispACVQualifying = numDispACVQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numDispADQualifying = numDispADQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numDispACVNonQualifying = numDispACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numDispADNonQualifying = numDispADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With
            End If

            ' FINTYPE3 uses the item-code columns directly for the same three month sums.
            If sTypeOFFinance = "FINTYPE3" Then
                'Retrieve Transfer Inserted Record (Inverse Value)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_From_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Outgoing FINTYPE3 transfers for the month, negated.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numTransferACVQualifying = numTransferACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADQualifying = numTransferADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numTransferACVNonQualifying = numTransferACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADNonQualifying = numTransferADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve Transfer Acquired Record
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt, " & _
                            "ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_To_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' Incoming FINTYPE3 transfers for the month, kept positive.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numTransferACVQualifying = numTransferACVQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADQualifying = numTransferADQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    Else
                                        numTransferACVNonQualifying = numTransferACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("CVAmt"))
                                        numTransferADNonQualifying = numTransferADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("APAmt"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

                'Retrieve Disposal Record (Inverse)
                sSQLCmd = "SELECT DataType, ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost, " & _
                            "       ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                            "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' " & _
                            "GROUP BY DataType"
                ' FINTYPE3 disposals for the month, matched on Fin_AR_Item_Code.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                For iCount = 0 To .Rows.Count - 1
                                    If .Rows(iCount).Item("DataType") = "QUALIFYING" Then
                                        numDispACVQualifying = numDispACVQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numDispADQualifying = numDispADQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    Else
                                        numDispACVNonQualifying = numDispACVNonQualifying + IsDBNumberNull(.Rows(iCount).Item("Cost"))
                                        numDispADNonQualifying = numDispADNonQualifying + IsDBNumberNull(.Rows(iCount).Item("AccumulatedDepreciation"))
                                    End If
                                Next
                            End If
                        End With
                    End If
                End With

            End If

            'Retrieve HP Entry
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                      "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                      "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                      "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                      "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType = 'QUALIFYING'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' There is only one aggregate row, so adding it to a zero local copies
                            ' the month's principal.
                            numHPInstalACVQualifying = numHPInstalACVQualifying + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                            numHPInstalACVNonQualifying = numHPInstalACVNonQualifying + (IsDBNumberNull(.Rows(0).Item("PrincipleAmt")) * -1)

                        End If
                    End With
                End If
            End With

            ' The HP non-qualifying value is the negative of the qualifying one, so the two boxes
            ' always sum to zero.
            txtACVQualifyingHPInstall.Text = FormatNumber(numHPInstalACVQualifying, False)
            txtACVNonQualifyingHPInstall.Text = FormatNumber(numHPInstalACVNonQualifying, False)

            ' Transfer boxes show incoming minus outgoing for the month; a net outflow shows as
            ' negative.
            txtACVQualifyingTransfer.Text = FormatNumber(numTransferACVQualifying, False)
            txtACVNonQualifyingTransfer.Text = FormatNumber(numTransferACVNonQualifying, False)

            ' Disposal figures are negative because the SQL negates them.
            txtACVQualifyingDisp.Text = FormatNumber(numDispACVQualifying, False)
            txtACVNonQualifyingDisp.Text = FormatNumber(numDispACVNonQualifying, False)


            txtADQualifyingTransfer.Text = FormatNumber(numTransferADQualifying, False)
            txtADNonQualifyingTransfer.Text = FormatNumber(numTransferADNonQualifying, False)
            txtADQualifyingDisposal.Text = FormatNumber(numDispADQualifying, False)
            txtADNonQualifyingDisposal.Text = FormatNumber(numDispADNonQualifying, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region

#Region "Validate "
    ''' <summary>
    ''' Checks the form before saving, stopping at the first failure by marking the control on
    ''' ErrorProvider and returning False. The order is: period (unless gTransactionYearType is
    ''' YEAR); asset type, main and sub category when the filter option is unchecked; asset item; an
    ''' AR profile; no duplicate entry; and finally the carry-forward threshold.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef chkFilterOption As CheckBox, _
                                ByRef cboPeriod As FMerge_LookUp, ByRef cboType As FMerge_LookUp, _
                                ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, _
                                ByRef sTypeOFFinance As String, ByRef TabControlDetail As TabControl, _
                                ByRef txtACVQualifyingHistAdj As FMerge_NumberBox, _
                                ByRef txtACVQualifyingAddition As FMerge_NumberBox, ByRef txtACVQualifyingAdjImpair As FMerge_NumberBox, _
                                ByRef txtACVQualifyingBalCF As FMerge_NumberBox) As Boolean
        Dim dsData As DataSet
        Dim sSQLCmd As String
        Dim sItemCode As String
        Dim bRestrictCF As Boolean
        Dim numThresholdAmt As Double
        Dim numQualifyingCF As Double

        Try

            gf_Validate = True
            ' Earlier marks are cleared first, so only the failure found by this pass stays
            ' visible.
            ErrorProvider.Clear()
            dsData = New DataSet

            'Objet Validation
            sItemCode = ""
            ' When the transaction year type is anything but YEAR a period must be chosen; in YEAR
            ' mode the period lookup is not checked here.
            If gTransactionYearType <> "YEAR" Then 'Financial Year = Period
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            ' With the filter option checked, the category chain comes from the chosen item. Only
            ' unchecked mode requires asset type, main and sub category, tested in that order.
            If Not chkFilterOption.Checked Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                    Return False
                ElseIf cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                    Return False
                ElseIf cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, clsError.resourcesError.GetString("InvalidSubCatDesc"))
                    Return False
                End If

            End If

            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                Return False
            End If

            ' A missing AR profile is reported on the asset-item control, as no other control is
            ' involved.
            If Not gf_DetermineIsARProfileExists() Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("NoARProfile"))
                Return False
            End If

            sItemCode = cboAssetItem.Text("Fin_AR_Item_Code")
            ' One entry is allowed per company, year, month text and item. FiscalMonth is compared
            ' as text here, not cast, so the period lookup's value must match the stored text
            ' exactly. When editing, sFinCode excludes the record itself, so resaving an existing
            ' entry passes.
            sSQLCmd = "SELECT * FROM Trx_AR_Entry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & _
                      gCurrentYear & "' AND " & _
                      "      FiscalMonth = '" & cboPeriod.Text("FiscalMonth") & "' AND Fin_AR_Item_Code = '" & sItemCode & "'"
            If sFinCode <> "" Then
                sSQLCmd = sSQLCmd & " AND  Fin_AR_Entry_Code <> '" & sFinCode & "'"
            End If
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' In YEAR mode only the asset item is marked for a duplicate;
                            ' otherwise both the period and the item are marked.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

            'Validate Carry Forward with Threshold Value
            sSQLCmd = "SELECT RestrictCarryForward, ThresholdAmount FROM M_AR_AssetItem WITH (NOLOCK) " & _
                      "WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "'"
            ' If the item row is missing, bRestrictCF stays False and the threshold check is
            ' skipped.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            bRestrictCF = IsDBBitNull(.Rows(0).Item("RestrictCarryForward"))
                            numThresholdAmt = IsDBNumberNull(.Rows(0).Item("ThresholdAmount"))

                        End If
                    End With
                End If
            End With
            ' The check adds the qualifying ACV figures typed on the form to the stored-data total
            ' from ps_retrieveCFQualiAndNon, which leaves out this month's saved entry. Example:
            ' threshold 10,000, stored total 8,000, typed 1,500 + 1,000 + 0 gives 10,500, which
            ' fails. These errors are set on the main window's ErrorProvider and switch the detail
            ' tabs to tabpACV.
            If bRestrictCF Then
                ps_retrieveCFQualiAndNon(cboAssetItem.Text("Fin_AR_Item_Code"), cboPeriod.Text("FiscalMonth"), sTypeOFFinance, numQualifyingCF)
                If IsDBNumberNull(txtACVQualifyingHistAdj.Text) + IsDBNumberNull(txtACVQualifyingAddition.Text) + _
                    IsDBNumberNull(txtACVQualifyingAdjImpair.Text) + numQualifyingCF > numThresholdAmt Then
                    My.Forms.mdiMain.ErrorProvider.SetError(txtACVQualifyingBalCF, clsError.resourcesError.GetString("RestrictQualiCFToThreshold"))
                    TabControlDetail.SelectTab("tabpACV")
                    Return False
                End If


                ' A second, independent test uses the balance already shown in the CF box. The
                ' entry is rejected if either figure exceeds the threshold; a value exactly equal
                ' to it passes.
                If IsDBNumberNull(txtACVQualifyingBalCF.Text) > numThresholdAmt Then
                    My.Forms.mdiMain.ErrorProvider.SetError(txtACVQualifyingBalCF, clsError.resourcesError.GetString("RestrictQualiCFToThreshold"))
                    TabControlDetail.SelectTab("tabpACV")
                    Return False
                End If


            End If

        Catch ex As Exception
            ' Any exception is reported with False as the handler flag and makes validation fail.
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Returns through dTotalCarryForward the qualifying CSR carry-forward for an item, built only
    ''' from stored rows. It sums the previous year's period 99 entries, HP, transfers and
    ''' disposals, plus this year's entries up to retrieveMaxPeriod and this year's HP, transfers
    ''' and disposals, minus the saved entry for sFiscalMonth. That subtraction exists because
    ''' gf_Validate adds the on-screen figures for the same month. Current-year HP, transfer and
    ''' disposal queries have no month filter, so every month of the year counts.
    ''' </summary>
    Public Sub ps_retrieveCFQualiAndNon(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, ByRef dTotalCarryForward As Double)

        Try
            Dim sSQLCmd As String
            Dim dsData As DataSet
            Dim sLastFinancialYear As String
            Dim numCurrentPeriodCFAmt As Double
            Dim numPrevPeriodCFAmt As Double
            Dim numTransferAmtCur As Double
            Dim numDisposalAmtCur As Double
            Dim numAcquisitionAmtCur As Double


            dsData = New DataSet
            sLastFinancialYear = retrievePreviousFinancialYear()

            numPrevPeriodCFAmt = 0
            numAcquisitionAmtCur = 0
            numTransferAmtCur = 0
            numDisposalAmtCur = 0
            numCurrentPeriodCFAmt = 0
            ' The output is zeroed before any query, and the total is assigned only at the end. If
            ' a query fails, the caller gets 0 rather than a partial sum.
            dTotalCarryForward = 0
            'Current Period (Qualifying)

            'Carry Forward
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                      "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                      "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                      "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ' Despite its name, numPrevPeriodCFAmt receives the saved CSR qualifying total for the
            ' chosen month of the current year. It is the amount subtracted in the final formula.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numPrevPeriodCFAmt = numPrevPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            'Retrieve AR HP Entry and TF 
            'Current Period 
            'Higher Purchase Entry
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                        "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                        "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                        "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                        "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                        "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ' Current-year HP principal across all months is added as acquisition; with no GROUP
            ' BY, one aggregate row comes back.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then


                            numAcquisitionAmtCur = numAcquisitionAmtCur + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))


                        End If
                    End With
                End If
            End With

            ' Unlike the balance routines, these queries filter DataType = QUALIFYING in SQL and
            ' read a single aggregate row, because only the qualifying carry-forward is needed.
            If sTypeOFFinance = "FINTYPE2" Then
                'Carry Forward
                'Transfer From Transfer
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numTransferAmtCur = numTransferAmtCur + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                ' Incoming transfers add, and the outgoing ones above subtract, so
                ' numTransferAmtCur is the item's net qualifying transfer for the year.
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numTransferAmtCur = numTransferAmtCur + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                'Disposal
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Disposal cost for the year enters negated, reducing the total.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numDisposalAmtCur = numDisposalAmtCur + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If

            ' The FINTYPE3 block matches item-code columns directly and is otherwise the same as
            ' the FINTYPE2 block.
            If sTypeOFFinance = "FINTYPE3" Then
                'Carry Forward
                'Transfer From Transfer
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_From_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Outgoing FINTYPE3 transfers for the year, negated.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numTransferAmtCur = numTransferAmtCur + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_To_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Incoming FINTYPE3 transfers for the year, positive.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numTransferAmtCur = numTransferAmtCur + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                'Disposal
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' FINTYPE3 disposals for the year, negated.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numDisposalAmtCur = numDisposalAmtCur + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If

            'Previous Period (Qualifying)
            '('Carry Forward)
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                      "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                      "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                      "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ' The previous year's period 99 CSR qualifying total starts numCurrentPeriodCFAmt;
            ' this year's entries are added next.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' retrieveMaxPeriod supplies the upper month. When the chosen month is within that
            ' limit, its saved entry is inside this sum and is removed again by the final
            ' subtraction.
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                      "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                      "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                      "      CAST(FiscalMonth AS int) <= '" & retrieveMaxPeriod("") & "' AND " & _
                      "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                      "      DataType ='QUALIFYING' AND CodeType='CSR'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            'Retrieve HP Entry and TF 
            'Carry Forward
            'Higher Purchase Entry
            sSQLCmd = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                        "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                        "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                        "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                        "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                        "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ' Previous-year period 99 HP principal is added to the same running total.
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then


                            numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))


                        End If
                    End With
                End If
            End With

            ' Previous-year period 99 transfers for FINTYPE2, net of outgoing (negated) and
            ' incoming, go into numCurrentPeriodCFAmt.
            If sTypeOFFinance = "FINTYPE2" Then
                'Carry Forward
                'Transfer From Transfer
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                ' Incoming side of the previous-year transfers, positive.
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'Disposal
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Previous-year period 99 disposals reduce the total.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If

            ' Previous-year period 99 transfers and disposals for FINTYPE3, matched on item-code
            ' columns.
            If sTypeOFFinance = "FINTYPE3" Then
                'Carry Forward
                'Transfer From Transfer
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_From_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With

                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_To_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Incoming FINTYPE3 transfers from the previous year's period 99, positive.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'Disposal
                sSQLCmd = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                            "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                            "WHERE FiscalYear = '" & sLastFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' FINTYPE3 disposals from the previous year's period 99, negated.
                dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                numCurrentPeriodCFAmt = numCurrentPeriodCFAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If

            ' Worked example with no previous-year HP, transfers or disposals: current HP 500,
            ' disposals -300 and net transfers -200. Entries total 6,000 + 2,500, which includes
            ' 1,000 saved for the chosen month, and that 1,000 is subtracted. The result is 500 -
            ' 300 - 200 + 8,500 - 1,000 = 7,500.
            dTotalCarryForward = numAcquisitionAmtCur + numDisposalAmtCur + numTransferAmtCur + numCurrentPeriodCFAmt - numPrevPeriodCFAmt

        Catch ex As Exception
            ' The error is reported but not rethrown, so gf_Validate continues with
            ' dTotalCarryForward at 0.
            gclsError.gf_ErrorHandler(ex, False)

        End Try
    End Sub


#End Region

#Region "Retrieve Asset Item Threshold Amount & Percentage"
    ''' <summary>
    ''' Reads the item's threshold flag, threshold amount and depreciation-rate settings into the
    ''' ByRef outputs. Nothing is reset beforehand, so if no row matches, the outputs keep the
    ''' values the caller passed in.
    ''' </summary>
    Public Sub gs_RetrieveAssetItemThreshold(ByRef sFin_AR_Item_Code As String, ByRef bUseThresholdAmount As Boolean, _
                                             ByRef dThresholdAmt As Double, ByRef dDepreciationRatePercentage As Double, _
                                             ByRef dDepreciationRateDenominator As Double, ByRef dDepreciationRateNumerator As Double)
        Try
            Dim sSQLCmd As String
            Dim dsData As DataSet

            sSQLCmd = "SELECT UseThreshold, ThresholdAmount, DepreciationRatePercentage, " & _
                      "DepreciationRateDenominator, DepreciationRateNumerator " & _
                      "FROM M_AR_AssetItem WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND " & _
                      "Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Values are passed through IsDBBitNull and IsDBNumberNull and copied
                            ' as read, with no range checks.
                            bUseThresholdAmount = IsDBBitNull(.Rows(0).Item("UseThreshold"))
                            dThresholdAmt = IsDBNumberNull(.Rows(0).Item("ThresholdAmount"))
                            dDepreciationRatePercentage = IsDBNumberNull(.Rows(0).Item("DepreciationRatePercentage"))
                            dDepreciationRateDenominator = IsDBNumberNull(.Rows(0).Item("DepreciationRateDenominator"))
                            dDepreciationRateNumerator = IsDBNumberNull(.Rows(0).Item("DepreciationRateNumerator"))
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Sub

#End Region

#Region "Retrieve Minimum Net Book Value Restriction"
    ''' <summary>
    ''' Resolves the item's net-book-value restriction to a code: 1 for QUALIFYING, 2 for
    ''' NONQUALIFYING. It stays 0 when the flag is off, the row is missing or the type text is
    ''' neither. Both outputs are reset first, so a value left from a previous item cannot carry
    ''' over.
    ''' </summary>
    Public Sub gs_RetrieveMinimumNetBookValueRestrictionType(ByRef cboAssetItem As FMerge_LookUp, _
                                                            ByRef iRestricType As Integer, ByRef numRestricAmt As Double)
        Try
            Dim dsData As DataSet
            Dim sSQLCmd As String

            iRestricType = 0
            numRestricAmt = 0
            dsData = New DataSet
            sSQLCmd = "SELECT NetBookValueRestriction, NetBookValueRestrictionType, NetBookValueRestrictionAmt " & _
                      "FROM M_AR_AssetItem WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND " & _
                      "Fin_AR_Item_Code = '" & cboAssetItem.Text("Fin_AR_Item_Code") & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                If IsDBBitNull(.Item("NetBookValueRestriction")) = True Then
                                    If IsDBStrNull(.Item("NetBookValueRestrictionType")) = "QUALIFYING" Then
                                        iRestricType = 1
                                    End If

                                    If IsDBStrNull(.Item("NetBookValueRestrictionType")) = "NONQUALIFYING" Then
                                        iRestricType = 2
                                    End If
                                    ' The amount is read whenever the flag is set, even if the
                                    ' type text matched neither value and iRestricType stayed 0.
                                    numRestricAmt = IsDBNumberNull(.Item("NetBookValueRestrictionAmt"))
                                End If
                            End With
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

#Region " Delete Detail "

    ''' <summary>
    ''' Deletes an entry's details, and when bAll is True also its main row, inside a transaction
    ''' this method owns, writing an audit row between the two deletes. With bAll False only the
    ''' details are removed, and no transaction is begun, committed or rolled back here.
    ''' gf_SaveRecord relies on this to clear old details inside its own transaction. An empty
    ''' sFinCode exits at once with the default False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String
        Dim par_sFinCode As SqlClient.SqlParameter
        Dim sProcName As String

        Try

            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""
            If sFinCode = "" Then Exit Function
            If bAll Then clsConnection.gf_BeginTrans()

            ' The entry code arrives as a string and is placed in an Int parameter; the same
            ' parameter object is passed to both stored procedures.
            par_sFinCode = New SqlClient.SqlParameter("@Fin_AR_Entry_Code", SqlDbType.Int)
            par_sFinCode.Value = sFinCode
            sProcName = "Finproc_Trx_AR_Entry_DetailDelete"
            ' Details go first. The existing year, month, code and description are read before the
            ' main row is deleted, because gf_RetrieveExistingCode joins Trx_AR_Entry_Main and
            ' would find nothing afterwards.
            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sProcName, par_sFinCode)
            If bAll Then

                gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

                ' A failed audit insert also undoes the detail delete, since both run in the
                ' transaction begun above.
                If gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", True) = False Then

                    gf_DeleteRecord = False
                    clsConnection.gf_RollbackTrans()
                    Exit Function
                End If
                sProcName = "Finproc_Trx_AR_Entry_MainDelete"

                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sProcName, par_sFinCode)
            End If
            ' Commit happens only for the transaction begun here; with bAll False the method just
            ' reports success to its caller.
            If bAll Then clsConnection.gf_CommitTrans()
            gf_DeleteRecord = True
        Catch ex As Exception
            ' Only the transaction this call began is rolled back. With bAll False it returns
            ' False and leaves the rollback to gf_SaveRecord.
            If bAll Then clsConnection.gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

#End Region

#Region " Save Record"

    ''' <summary>
    ''' Saves one entry atomically. It begins a transaction, chooses the insert or update procedure
    ''' by whether sFinCode is empty, writes an audit row, and runs the main procedure and then
    ''' pf_SaveDetail for the four detail rows. Any False result or exception rolls everything back,
    ''' including the detail delete done for updates. On insert, the new entry code is read from the
    ''' output parameter; sFinCode itself is not changed.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, _
                                    ByRef txtADQualifyingHisAdj As FMerge_NumberBox, ByRef txtADQualifyingCharrgePeriod As FMerge_NumberBox, _
                                    ByRef txtADQualifyingAdjImpair As FMerge_NumberBox, ByRef txtADNonQualifyingHisAdj As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingCharrgePeriod As FMerge_NumberBox, ByRef txtADNonQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef txtACVQualifyingHistAdj As FMerge_NumberBox, ByRef txtACVQualifyingAddition As FMerge_NumberBox, _
                                    ByRef txtACVQualifyingAdjImpair As FMerge_NumberBox, ByRef txtACVNonQualifyingHistAdj As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingAddition As FMerge_NumberBox, ByRef txtACVNonQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef sFormName As String) As Boolean

        Dim sProcName As String
        Dim par_sCompanyID As SqlClient.SqlParameter
        Dim par_sFiscalYear As SqlClient.SqlParameter
        Dim par_sFiscalMonth As SqlClient.SqlParameter
        Dim par_sFinItemCode As SqlClient.SqlParameter
        Dim par_sFinCodeReturn As SqlClient.SqlParameter
        Dim sFunction As String

        Try

            sFunction = ""
            par_sCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            par_sFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            par_sFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            par_sFinItemCode = New SqlClient.SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            par_sFinCodeReturn = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)
            ' Everything from here to the commit shares this transaction, including the nested
            ' detail delete and detail inserts.
            clsConnection.gf_BeginTrans()
            ' New record: @Fin_AR_Trx_ReturnCode is marked Output, and the insert procedure fills
            ' it with the new entry code.
            If sFinCode = "" Then
                sProcName = "Finproc_Trx_AR_Entry_MainInsert"
                par_sFinCodeReturn.Direction = ParameterDirection.Output
                par_sFinCodeReturn.Value = ""
                par_sFinCodeReturn.Value = 0
                sFunction = "Insert"
            Else
                ' Update: the return-code variable is rebound to an input @Fin_AR_Entry_Code
                ' holding the existing code, so the detail insert later uses the same key.
                sProcName = "Finproc_Trx_AR_Entry_MainUpdate"
                par_sFinCodeReturn = New SqlClient.SqlParameter("@Fin_AR_Entry_Code", SqlDbType.Int)
                par_sFinCodeReturn.Value = sFinCode
                ' Old detail rows are removed through the bAll False path, inside this
                ' transaction, before new ones are inserted, so an entry never ends up with two
                ' sets.
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    clsConnection.gf_RollbackTrans()
                    Exit Function

                End If
                sFunction = "Update"

            End If

            ' The header takes company and year from globals and the month and item from the
            ' lookups.
            par_sCompanyID.Value = gCompanyID
            par_sFiscalYear.Value = gCurrentYear
            par_sFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            par_sFinItemCode.Value = cboAssetItem.Text("Fin_AR_Item_Code")
            ' The audit row records the item's Code column with the lookup's displayed text as
            ' description, and Insert or Update as the action. A failure here aborts before the
            ' main procedure runs.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboAssetItem.Text("Code"), cboAssetItem.Text, "", "", gCurrentYear, par_sFiscalMonth.Value, "", sFunction, True) = False Then

                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Function

            End If

            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sProcName, par_sCompanyID, _
                                                    par_sFiscalYear, par_sFiscalMonth, par_sFinItemCode, par_sFinCodeReturn)

            ' par_sFinCodeReturn.Value is read only after the main procedure has run, because for
            ' inserts that is when the output value is set.
            If pf_SaveDetail(par_sFinCodeReturn.Value, txtADQualifyingHisAdj, txtADQualifyingCharrgePeriod, txtADQualifyingAdjImpair, _
                               txtADNonQualifyingHisAdj, txtADNonQualifyingCharrgePeriod, txtADNonQualifyingAdjImpair, _
                                txtACVQualifyingHistAdj, txtACVQualifyingAddition, txtACVQualifyingAdjImpair, _
                                txtACVNonQualifyingHistAdj, txtACVNonQualifyingAddition, txtACVNonQualifyingAdjImpair) = False Then

                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Function
            End If

            clsConnection.gf_CommitTrans()
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            ' Rolls back whatever had completed, such as the detail delete or the main row.
            clsConnection.gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

#End Region

#Region " Save Detail"

    ''' <summary>
    ''' Writes the four detail rows for an entry, one procedure call each: QUALIFYING/AP,
    ''' NONQUALIFYING/AP, QUALIFYING/CSR and NONQUALIFYING/CSR. Each row stores three figures, and
    ''' the AD charge-for-period box goes into the Addition column. These are the columns the
    ''' balance and carry-forward queries sum. It runs in the caller's transaction and on error
    ''' returns False, so gf_SaveRecord can roll back rows already inserted.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, ByRef txtADQualifyingHisAdj As FMerge_NumberBox, _
                                    ByRef txtADQualifyingCharrgePeriod As FMerge_NumberBox, ByRef txtADQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingHisAdj As FMerge_NumberBox, ByRef txtADNonQualifyingCharrgePeriod As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingAdjImpair As FMerge_NumberBox, ByRef txtACVQualifyingHistAdj As FMerge_NumberBox, _
                                    ByRef txtACVQualifyingAddition As FMerge_NumberBox, ByRef txtACVQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingHistAdj As FMerge_NumberBox, ByRef txtACVNonQualifyingAddition As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingAdjImpair As FMerge_NumberBox) As Boolean

        Dim sSQLCmd As String
        Dim par_sFinCode As SqlClient.SqlParameter
        Dim par_sTypeCode As SqlClient.SqlParameter
        Dim par_sCodeType As SqlClient.SqlParameter
        Dim par_sHistAdj As SqlClient.SqlParameter
        Dim par_sAddition As SqlClient.SqlParameter
        Dim par_sAdjImpair As SqlClient.SqlParameter
        Dim iCount As Integer

        Try

            pf_SaveDetail = True

            sSQLCmd = "Finproc_Trx_AR_Entry_DetailInsert"
            par_sFinCode = New SqlClient.SqlParameter("@Fin_AR_Entry_Code", SqlDbType.Int)
            par_sTypeCode = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            par_sCodeType = New SqlClient.SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            par_sHistAdj = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            par_sAddition = New SqlClient.SqlParameter("@Addition", SqlDbType.Decimal)
            par_sAdjImpair = New SqlClient.SqlParameter("@AdjImpairment", SqlDbType.Decimal)
            par_sFinCode.Value = sFinCode

            ' The parameter objects are created once and only their values change per pass. Each
            ' Case must set all five varying values, or the previous pass's values would be sent
            ' again.
            For iCount = 1 To 4
                Select Case iCount
                    Case 1
                        par_sTypeCode.Value = "QUALIFYING"
                        par_sCodeType.Value = "AP"
                        par_sHistAdj.Value = IsDBNumberNull(txtADQualifyingHisAdj.Text)
                        par_sAddition.Value = IsDBNumberNull(txtADQualifyingCharrgePeriod.Text)
                        par_sAdjImpair.Value = IsDBNumberNull(txtADQualifyingAdjImpair.Text)
                    Case 2
                        par_sTypeCode.Value = "NONQUALIFYING"
                        par_sCodeType.Value = "AP"
                        par_sHistAdj.Value = IsDBNumberNull(txtADNonQualifyingHisAdj.Text)
                        par_sAddition.Value = IsDBNumberNull(txtADNonQualifyingCharrgePeriod.Text)
                        par_sAdjImpair.Value = IsDBNumberNull(txtADNonQualifyingAdjImpair.Text)
                    Case 3
                        par_sTypeCode.Value = "QUALIFYING"
                        par_sCodeType.Value = "CSR"
                        par_sHistAdj.Value = IsDBNumberNull(txtACVQualifyingHistAdj.Text)
                        par_sAddition.Value = IsDBNumberNull(txtACVQualifyingAddition.Text)
                        par_sAdjImpair.Value = IsDBNumberNull(txtACVQualifyingAdjImpair.Text)
                    Case 4
                        par_sTypeCode.Value = "NONQUALIFYING"
                        par_sCodeType.Value = "CSR"
                        par_sHistAdj.Value = IsDBNumberNull(txtACVNonQualifyingHistAdj.Text)
                        par_sAddition.Value = IsDBNumberNull(txtACVNonQualifyingAddition.Text)
                        par_sAdjImpair.Value = IsDBNumberNull(txtACVNonQualifyingAdjImpair.Text)
                End Select

                ' Each pass sends the same six parameters: the entry code, which stays fixed, and
                ' the five values set in this Case.
                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQLCmd, par_sFinCode, _
                                                        par_sTypeCode, par_sCodeType, par_sHistAdj, par_sAddition, par_sAdjImpair)

            Next
        Catch ex As Exception
            pf_SaveDetail = False

            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function
#End Region

#Region "Retrieve Existing Code"
    ''' <summary>
    ''' Looks up the year, month, item code and description of an entry so gf_DeleteRecord can write
    ''' them to the audit trail. If the entry is not found, the ByRef outputs keep their incoming
    ''' values. Exceptions are rethrown so the delete rolls back.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim dsData As DataSet
        Dim sSQLCmd As String

        Try
            dsData = New DataSet
            sSQLCmd = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                      "WHERE A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Entry_Code = '" & sFinCode & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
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

#End Region

#Region "Retrieve Record"
    ''' <summary>
    ''' Loads a saved entry into the form. The header query resolves the item, sub-category, main
    ''' category and asset type through inner joins. The lookups are then set top-down, each child
    ''' rebuilt from its parent before its value is selected, and gf_AssetItem applies the
    ''' sub-category filter unless the filter option is checked. Detail rows are matched to boxes by
    ''' CodeType and DataType, and a box whose row is absent keeps its previous contents.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboAssetType As FMerge_LookUp, _
                                    ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, _
                                    ByRef chkFilterOption As CheckBox, ByRef txtADQualifyingHisAdj As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingHisAdj As FMerge_NumberBox, ByRef txtADQualifyingCharrgePeriod As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingCharrgePeriod As FMerge_NumberBox, ByRef txtADQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef txtADNonQualifyingAdjImpair As FMerge_NumberBox, ByRef txtACVQualifyingHistAdj As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingHistAdj As FMerge_NumberBox, ByRef txtACVQualifyingAddition As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingAddition As FMerge_NumberBox, ByRef txtACVQualifyingAdjImpair As FMerge_NumberBox, _
                                    ByRef txtACVNonQualifyingAdjImpair As FMerge_NumberBox) As Boolean

        Dim iCount As Integer
        Dim dsData As DataSet
        Dim sSQLCmd As String

        Try
            dsData = New DataSet
            sSQLCmd = "SELECT FiscalMonth, Fin_AR_AssetType_Code, D.Fin_AR_MainCategory_Code, C.Fin_AR_SubCategory_Code, " & _
                        "B.Fin_AR_Item_Code " & _
                      "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                      "     INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = C.Fin_AR_SubCategory_Code " & _
                      "     INNER JOIN M_AR_MainCategory D WITH (NOLOCK) ON C.Fin_AR_MainCategory_Code = D.Fin_AR_MainCategory_Code " & _
                      "WHERE Fin_AR_Entry_Code = '" & sFinCode & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is independent of the category chain and is selected
                            ' first.
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboAssetType.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            'Main Cat
                            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            'Sub Cat
                            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            ' gf_AssetItem rebuilds the item lookup's query from the sub-category
                            ' just selected. It must run after cboSubCat is set and before the
                            ' item is selected.
                            gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
                            cboAssetItem.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Item_Code")), "Fin_AR_Item_Code")

                        End If
                    End With
                End If
            End With

            sSQLCmd = "SELECT DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment FROM Trx_AR_Entry_Detail WITH (NOLOCK) " & _
                      "WHERE Fin_AR_Entry_Code = '" & sFinCode & "'"
            ' The header DataSet is disposed before the variable is pointed at the detail results.
            dsData.Dispose()
            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iCount = 0 To .Rows.Count - 1
                                ' AP rows fill the AD boxes and others fill the ACV boxes. A
                                ' DataType that is neither text is ignored, unlike the balance
                                ' queries, which treat it as non-qualifying.
                                If .Rows(iCount).Item("CodeType") = "AP" Then 'If CodeType is AP (Accumulated Depreciation)

                                    If .Rows(iCount).Item("DataType") = "NONQUALIFYING" Then 'If QualifyingType is Non-Qualifying
                                        ' For AP rows the Addition column holds the
                                        ' charge-for-period figure, as pf_SaveDetail stored it.
                                        txtADNonQualifyingHisAdj.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("HistoricalAdjustment")), False)
                                        txtADNonQualifyingCharrgePeriod.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("Addition")), False)
                                        txtADNonQualifyingAdjImpair.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("AdjImpairment")), False)
                                    ElseIf .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        txtADQualifyingHisAdj.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("HistoricalAdjustment")), False)
                                        txtADQualifyingCharrgePeriod.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("Addition")), False)
                                        txtADQualifyingAdjImpair.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("AdjImpairment")), False)
                                    End If

                                Else 'CodeType is not AP (Cumulative Value)
                                    If .Rows(iCount).Item("DataType") = "NONQUALIFYING" Then 'If QualifyingType is Non-Qualifying
                                        txtACVNonQualifyingHistAdj.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("HistoricalAdjustment")), False)
                                        txtACVNonQualifyingAddition.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("Addition")), False)
                                        txtACVNonQualifyingAdjImpair.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("AdjImpairment")), False)
                                    ElseIf .Rows(iCount).Item("DataType") = "QUALIFYING" Then 'If QualifyingType is Qualifying
                                        txtACVQualifyingHistAdj.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("HistoricalAdjustment")), False)
                                        txtACVQualifyingAddition.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("Addition")), False)
                                        txtACVQualifyingAdjImpair.Text = FormatNumber(IsDBNumberNull(.Rows(iCount).Item("AdjImpairment")), False)
                                    End If
                                End If

                            Next
                        End If
                    End With
                End If
            End With

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the entry code, if any, for the current company, year, given month text and selected
    ''' item. sFinCode is cleared first, so an empty result means no entry; the function returns
    ''' True then too, and False only on an exception. The month is compared as text, as in
    ''' gf_Validate's duplicate check.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboAssetItem As FMerge_LookUp) As Boolean

        Dim dsData As DataSet
        Dim sSQLCmd As String

        Try
            gf_RetrieveRecord = True

            dsData = New DataSet
            sFinCode = ""
            sSQLCmd = "SELECT * FROM Trx_AR_Entry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & _
                      gCurrentYear & "' AND " & _
                     "      FiscalMonth = '" & sFiscalMonth & "' AND Fin_AR_Item_Code = '" & cboAssetItem.Text("Fin_AR_Item_Code") & "'"

            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is read; gf_Validate rejects a save that would
                            ' create a second entry with the same key.
                            sFinCode = .Rows(0).Item("Fin_AR_Entry_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

#End Region

#Region " Validate User Securities"

    ''' <summary>
    ''' Checks the user group's right to save (blnIsSave True) or delete under the MultiTranx key.
    ''' The result comes straight from clsData, and an exception yields False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiTranx", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("MultiTranx", clsData.UserGroupId)
            End If

            Exit Function
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

#End Region

End Class
