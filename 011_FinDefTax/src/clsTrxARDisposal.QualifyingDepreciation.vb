' Computes a qualifying accumulated-depreciation total for one item code and fiscal month by
' running a fixed series of aggregate SQL queries against entry, transfer and disposal tables.
' Each query returns one summed figure, which is added to one of five local accumulators. The
' finance type string decides which transfer and disposal queries run. A second group repeats the
' same pattern for the previous financial year's rows with month 99. The accumulators are combined
' only at the end into the ByRef output, and gCurrentYear, strPrevYear and gCompanyID feed the
' year and company filters of every query.
Imports System.Data.SqlClient
Partial Public Class clsTrxARDisposal
    Inherits clsData

    ''' <summary>
    ''' The result comes back only through dTotalQualiADAmt, which is zeroed first and overwritten
    ''' at the end; the other ByRef arguments are read but never reassigned. sTypeOFFinance must
    ''' equal "FINTYPE2" or "FINTYPE3" for the transfer and disposal queries to run. Any other value
    ''' leaves only the two entry-table sums. sFiscalMonth must be numeric text, because SQL Server
    ''' converts the quoted value to int to compare it with CAST(FiscalMonth AS int). Non-numeric
    ''' text makes the query fail, and the exception propagates.
    ''' </summary>
    Public Sub ps_retrieveQualiADAmt(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, ByRef dTotalQualiADAmt As Double)
        Dim strSQL As String
        Dim dsTmp As DataSet
        Dim strPrevYear As String
        ' dOpBalanceAboveZero receives current-year entry sums, dAmtTransferBelowExclCurr
        ' current-year transfers, dAmtTransferBelowCurr current-year disposals up to the month,
        ' dAmtTransferAboveCurr every previous-year figure, and dOpBalancebelowZero the requested
        ' month's disposals. Only the last one is subtracted in the final formula.
        Dim dOpBalancebelowZero, dOpBalanceAboveZero, dAmtTransferBelowCurr, dAmtTransferBelowExclCurr, dAmtTransferAboveCurr As Double

        Try
            dsTmp = New DataSet
            ' strPrevYear is used only by the previous-year queries. Fetching it first means a
            ' failure here aborts the method before any query runs.
            strPrevYear = clsExtended.retrievePreviousFinancialYear()
            dOpBalanceAboveZero = 0
            dAmtTransferBelowExclCurr = 0
            dAmtTransferBelowCurr = 0
            dAmtTransferAboveCurr = 0
            ' Zeroing the ByRef output first means the caller's variable already reads 0 if a
            ' later query throws, even though the exception is then rethrown.
            dTotalQualiADAmt = 0

            dOpBalancebelowZero = 0

            ' Doubling single quotes keeps the item code and month inside their SQL string
            ' literals when they are concatenated into the queries below.
            Dim sItemCode As String = Replace(sFin_AR_Item_Code, "'", "''")
            Dim sMonth As String = Replace(sFiscalMonth, "'", "''")

#Region "Below Zero"

            ' Only disposals posted in exactly the requested month are summed here (= rather than
            ' <=). They are also inside the <= disposal sum further down, and because this value
            ' is subtracted at the end, the two cancel. For example, with disposals of 100 in
            ' month 3 and 40 in month 5 and sMonth 5, the later sum gives -140 and this one -40.
            ' The total then gets -140 - (-40) = -100, so the requested month's disposals are left
            ' out.
            If sTypeOFFinance = "FINTYPE2" Then
                ' For FINTYPE2, disposal rows carry a CA item code, so the join to M_AR_CAItem
                ' links them to the requested item code. The SUM is negated, and the outer ISNULL
                ' turns an empty match into 0. An aggregate without GROUP BY always returns one
                ' row, so the row checks below find a value.
                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) = '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                ' If the returned DataSet has no table or no row, the accumulator keeps its
                ' previous value and the method carries on.
                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' dOpBalancebelowZero starts at 0 and only one of the two type
                                ' branches can run, so += acts here as a plain assignment.
                                dOpBalancebelowZero += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If

            ' FINTYPE3 uses the same disposal sum but filters Fin_AR_Item_Code on the disposal
            ' tables directly, without the M_AR_CAItem join.
            If sTypeOFFinance = "FINTYPE3" Then
                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) = '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dOpBalancebelowZero += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If


            ' Runs for every finance type. It sums current-year AP entries for months up to and
            ' including sMonth, adding historical adjustment, addition and impairment adjustment
            ' as positive values. Each SUM has its own ISNULL, so a column with no matching values
            ' adds 0 instead of turning the whole expression NULL.
            strSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                    "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount" & _
                    " FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) <= '" & sMonth & "' AND" & _
                    "       CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND" & _
                    "       DataType ='QUALIFYING' AND CodeType='AP'"

            dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

            With dsTmp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dOpBalanceAboveZero += clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' FINTYPE2 transfers are matched through M_AR_CAItem. Outgoing transfers join on the
            ' from CA item and are negated, while incoming ones join on the to CA item and stay
            ' positive. Moving 50 out and 20 in therefore nets -30 in dAmtTransferBelowExclCurr.
            If sTypeOFFinance = "FINTYPE2" Then
                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferBelowExclCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' This is the incoming side for FINTYPE2: joining on the to CA item code without
                ' negation makes transfers into this item raise the total.
                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferBelowExclCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' Sums current-year disposals through sMonth, negated. This includes the requested
                ' month, which the earlier equality query offsets.
                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Both the FINTYPE2 and FINTYPE3 disposal sums land in
                                ' dAmtTransferBelowCurr; only one branch runs per call.
                                dAmtTransferBelowCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If

            ' FINTYPE3 repeats the three FINTYPE2 queries but filters on item codes stored on the
            ' transfer and disposal rows themselves, instead of joining through M_AR_CAItem.
            If sTypeOFFinance = "FINTYPE3" Then
                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferBelowExclCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' FINTYPE3 incoming transfers match Fin_To_AR_Item_Code and are added positively.
                ' This mirrors the query above, which negates Fin_From_AR_Item_Code matches.
                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferBelowExclCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND" & _
                         "       CAST(FiscalMonth AS int) <= '" & sMonth & "'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferBelowCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If

#End Region

 
            '' --------------------------------------- ABOVE ZERO TRX ------------------------------------- ''

            strSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                     "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount" & _
                     " FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON" & _
                     "      A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code" & _
                     " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) = '99' AND" & _
                     "       CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND" & _
                     "       DataType ='QUALIFYING' AND CodeType='AP'"

            ' Previous-year entry amounts come only from rows whose FiscalMonth casts to 99, with
            ' no dependence on sMonth. This part of the total is therefore the same for every
            ' month of the current year.
            dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

            With dsTmp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With


            ' Previous-year month-99 transfers and disposals follow the same sign rules as the
            ' current-year FINTYPE2 queries: outgoing transfers and disposals are negative and
            ' incoming transfers positive. All three results go into dAmtTransferAboveCurr
            ' together with the entry sum.
            If sTypeOFFinance = "FINTYPE2" Then

                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' Previous-year disposals are negated like the current-year ones, but no equality
                ' query offsets them, so they reduce the final total in full.
                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If

            ' This is the FINTYPE3 counterpart of the previous-year queries, again filtering on
            ' item codes held on the transfer and disposal rows rather than going through
            ' M_AR_CAItem.
            If sTypeOFFinance = "FINTYPE3" Then

                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSQL = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) AS APAmt" & _
                         " FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With


                strSQL = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) AS AccumulatedDepreciation" & _
                         " FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON" & _
                         "      A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                         " WHERE FiscalYear = '" & strPrevYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND" & _
                         "       Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"

                dsTmp = clsConnection.gf_ExecuteDataset(strSQL)

                With dsTmp
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dAmtTransferAboveCurr += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With

            End If
            ' Worked example: current-year entries of 1,000 through the month, previous-year
            ' month-99 figures netting 500, current-year transfers netting -30, and disposals
            ' through the month of -140, of which -40 fall in the month itself. The result is -140
            ' + (-30) + 500 + 1,000 - (-40) = 1,370.
            dTotalQualiADAmt = dAmtTransferBelowCurr + dAmtTransferBelowExclCurr + dAmtTransferAboveCurr + dOpBalanceAboveZero - dOpBalancebelowZero

        Catch ex As Exception
            ' The exception is handled here and then rethrown, so callers can tell a failed
            ' lookup from a total of 0.
            gclsError.gf_ErrorHandler(ex, False)
            ' Throw without an argument rethrows the same exception object with its original stack
            ' trace.
            Throw
        End Try
    End Sub


End Class
