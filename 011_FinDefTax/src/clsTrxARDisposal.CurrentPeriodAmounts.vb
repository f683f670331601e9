' Works out carry-forward totals for an item as of a given fiscal month and returns them through
' ByRef arguments. ps_retrieveCurrentPeriodQualiAndNon builds one total in Visual Basic. It runs a
' series of single-row SUM queries over the entry, HPEntry, transfer and disposal tables, both for
' the current year up to that month and for the previous financial year's month 99 rows, and the
' finance type decides which transfer and disposal queries run. ps_RetrieveValidatedCAAmt instead
' passes company, year, month, CA item code and transaction type to a stored procedure and reads
' back two output parameters. Both methods take company, year and transaction type from the
' globals gCompanyID, gCurrentYear and gTransactionYearType, so these must be set before either is
' called. Every exception goes to gclsError.gf_ErrorHandler with False and is not rethrown, so the
' caller sees only what the ByRef outputs held when the failure happened.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class clsTrxARDisposal
    Inherits clsData


    ''' <summary>
    ''' Returns through dTotalCurrentPeriodCarryForward the sum of four running totals minus the
    ''' selected month's disposal deduction. Only "FINTYPE2" and "FINTYPE3" turn on the transfer and
    ''' disposal queries. Any other value of sTypeOFFinance still runs the HPEntry and entry queries
    ''' and leaves the transfer, disposal and deduction parts at zero. The other ByRef arguments are
    ''' only read, never assigned.
    ''' </summary>
    Private Sub ps_retrieveCurrentPeriodQualiAndNon(ByRef sTypeOFFinance As String, ByRef sFin_AR_Item_Code As String, ByRef sFin_AR_CAItem_Code As String, ByRef sFiscalMonth As String, ByRef dTotalCurrentPeriodCarryForward As Double)

        ' Each gf_ExecuteDataset call below replaces this DataSet, so each result is added into
        ' its local total before the next query overwrites it.
        Dim ds As New DataSet
        Dim sSQL As String

        ' All queries run inside one Try, so the first failure skips every later query and also
        ' the final assignment of the total.
        Try
            '********************************************bring forward from current year-current month column************************************************
            Dim sprevFinancialYear As String = clsExtended.retrievePreviousFinancialYear()
            ' Single quotes are doubled in each argument that is placed inside a quoted SQL
            ' literal, so a quote in the value stays part of the string.
            Dim sItemCodeSQL As String = Replace(sFin_AR_Item_Code, "'", "''")
            Dim sCAItemCodeSQL As String = Replace(sFin_AR_CAItem_Code, "'", "''")
            Dim sFiscalMonthSQL As String = Replace(sFiscalMonth, "'", "''")
            ' dDeduction_Current holds the negated disposal cost of the selected month only and is
            ' subtracted at the end. The three carry-forward locals and the previous-period total
            ' are all added.
            Dim dDeduction_Current As Double = 0.0
            Dim dCarryForward_Qualifying As Double = 0.0
            Dim dCarryForward_NonQualifying As Double = 0.0
            Dim dCarryForward_Cost As Double = 0.0
            Dim dgetPrevCarryForwardAmt_QualifyingAmount As Double = 0.0
            ' This reset runs before any query, so if a later query throws, the caller gets 0
            ' instead of its old value. The real total is assigned only as the last step of the
            ' Try.
            dTotalCurrentPeriodCarryForward = 0.0

            ' For FINTYPE2 the month's disposals are matched on the CA item code argument itself,
            ' while the FINTYPE3 block below matches on Fin_AR_Item_Code.
            If sTypeOFFinance = "FINTYPE2" Then
                ' SUM over no matching rows is NULL, and the outer ISNULL turns it into 0, so the
                ' query still returns one row. The * -1 makes the cost negative. The quoted month
                ' is converted to int by SQL Server, so the comparison is numeric and sFiscalMonth
                ' must be numeric text.
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                                        "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                                        "     Fin_AR_CAItem_Code = '" & sCAItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                                        "     CAST(FiscalMonth AS int) = '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                ' The table and row checks cover an empty result. Because the aggregate always
                ' yields one row, only row 0 is read.
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' With disposal cost 200 in the selected month, this leaves -200
                                ' here.
                                dDeduction_Current = dDeduction_Current + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If

            ' The same single-month deduction for FINTYPE3, using the same filter as the FINTYPE3
            ' cumulative disposal query further down, so the two cancel exactly for this month.
            If sTypeOFFinance = "FINTYPE3" Then
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                                  "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                                  "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                                  "     CAST(FiscalMonth AS int) = '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dDeduction_Current = dDeduction_Current + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If

            '---------------------------------------------------------------------------------------- carry forward section ----------------------------------------------------------------------------------

            '-----------------------------------qualifying ------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------------------non qualifying --------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------------------transfer cost in -------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------------------transfer cost out -------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------------------disposal cost in -------------------------------------------------------------------------------------------------------------------------------------------------


            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                            "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"

            ' Runs for every finance type. It sums PrincipleAmt of HPEntry rows in the current
            ' year up to and including the selected month. The item code is reached through the
            ' join to M_AR_CAItem, so every CA item under the item contributes.
            ds = gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' HPEntry principal keeps its sign and adds to the carry forward.
                            dCarryForward_Qualifying = dCarryForward_Qualifying + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            '///////////////////////////////////////////////////////////////////////////////////////////////////////////////CARRY FORWARD TRANSFER//////////////////////////////////////////////////////////////////////////////////////

            If sTypeOFFinance = "FINTYPE2" Then
                ' Transfers out are the rows whose source CA item belongs to the item, negated so
                ' they reduce the total. With CVAmt 50 out and 30 in up to the month, this query
                ' adds -50 and the next one adds 30, leaving 20 in dCarryForward_NonQualifying.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                             "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_NonQualifying = dCarryForward_NonQualifying + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With


                ' Transfers in are joined on the destination CA item and stay positive. A transfer
                ' between two CA items of the same item is counted by both queries and nets to
                ' zero.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                             "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_NonQualifying = dCarryForward_NonQualifying + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With

                ' Cumulative disposal cost of the item up to and including the selected month,
                ' negated. The selected month's part for sFin_AR_CAItem_Code is taken back out
                ' when dDeduction_Current is subtracted at the end.
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                               "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                               "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                               "     C.Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                               "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_Cost = dCarryForward_Cost + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If

            ' For FINTYPE3 the transfer tables carry the item codes directly in
            ' Fin_From_AR_Item_Code and Fin_To_AR_Item_Code, so no join to M_AR_CAItem is made.
            ' Transfers out are negated.
            If sTypeOFFinance = "FINTYPE3" Then
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             " WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND  " & _
                             "     Fin_From_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                             "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_NonQualifying = dCarryForward_NonQualifying + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With


                ' Transfers into the item under FINTYPE3 stay positive and go into the same total
                ' as the transfers out.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           " WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_To_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                             "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_NonQualifying = dCarryForward_NonQualifying + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With

                ' FINTYPE3 disposals up to the month, negated. With cost 100 in month 3 and 200 in
                ' month 5, a month 5 run puts -300 here and -200 in dDeduction_Current, so only
                ' -100 reaches the result.
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                               "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                               "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING' AND " & _
                               "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dCarryForward_Cost = dCarryForward_Cost + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If


            '////////////////////////////////////////////////////////////////////////////PREVIOUS YEAR SECTION/////////////////////////////////////////////////////////////////////////////////////////////////

            '-----------------------previous carry forward qualifying------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward non qualifying------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward transfer cost in------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward transfer cost out------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward disposal cost------------------------------------------------------------------------------------------------------------------------------------------------------

            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                                 "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                               "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                               "     CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND " & _
                               "     DataType ='QUALIFYING' AND CodeType='CSR'"

            ' Previous-year part: HistoricalAdjustment, Addition and AdjImpairment of QUALIFYING
            ' CSR entries filed under month 99 of the previous financial year. Each column is
            ' summed and null-checked on its own, so a NULL in one column does not drop the other
            ' columns of that row.
            ds = gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            'here don't need retrieve deduction
                            dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' Current-year entries up to the selected month use the same three-column sum. They
            ' are added into the previous-period total, not into a separate current-year local,
            ' and they run for every finance type.
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                    "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                       "     CAST(FiscalMonth AS int) <= '" & sFiscalMonthSQL & "' AND " & _
                       "     CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND " & _
                       "     DataType ='QUALIFYING' AND CodeType='CSR'"

            ds = gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            'here don't need retrieve deduction
                            dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With
            '-----------------------previous carry forward non qualifying------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward transfer cost in------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carry forward transfer cost out------------------------------------------------------------------------------------------------------------------------------------------------------
            '-----------------------previous carrt forward disposal cost------------------------------------------------------------------------------------------------------------------------------------------------------

            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                                                "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                                                "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                                                "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

            ' HPEntry principal from the previous year's month 99 rows, again reached through
            ' M_AR_CAItem and added for every finance type.
            ds = gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            'here don't need retrieve deduction
                            dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With


            '///////////////////////////////////////////////////////////////////////////////////////////////////////////////PREVIOUS CARRY FORWARD TRANSFER//////////////////////////////////////////////////////////////////////////////////////

            If sTypeOFFinance = "FINTYPE2" Then
                ' FINTYPE2 previous-year transfers out (negated), transfers in and disposal cost
                ' (negated). These use the same joins as the current-year block but only month 99
                ' rows, and all three go into dgetPrevCarryForwardAmt_QualifyingAmount.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With


                ' Previous-year transfers in stay positive, so a transfer between two CA items of
                ' the same item cancels against the query above.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With

                ' This previous-year disposal cost is not offset by dDeduction_Current, which only
                ' covers the current year's selected month.
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                               "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                               "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                               "     C.Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"


                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If

            ' FINTYPE3 previous-year counterpart, filtering on the item code columns directly
            ' instead of through M_AR_CAItem.
            If sTypeOFFinance = "FINTYPE3" Then
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                             " WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND CompanyID = '" & gCompanyID & "' AND  " & _
                             "     Fin_From_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With


                ' Previous-year transfers into the item under FINTYPE3, kept positive.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                             "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           " WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND CompanyID = '" & gCompanyID & "' AND " & _
                             "     Fin_To_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("CVAmt"))


                            End If
                        End With
                    End If
                End With

                ' Previous-year disposals under FINTYPE3, negated and matched on Fin_AR_Item_Code
                ' without the join.
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                               "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code WHERE FiscalYear = '" & sprevFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND CompanyID = '" & gCompanyID & "' AND " & _
                               "     Fin_AR_Item_Code = '" & sItemCodeSQL & "' AND DataType = 'QUALIFYING'"

                ds = gf_ExecuteDataset(sSQL)

                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dgetPrevCarryForwardAmt_QualifyingAmount = dgetPrevCarryForwardAmt_QualifyingAmount + IsDBNumberNull(.Rows(0).Item("Cost"))


                            End If
                        End With
                    End If
                End With
            End If


            ' Example for month 5: HPEntry principal 1,000, transfers net 20, disposals -300 (100
            ' in month 3, 200 in month 5), previous-period total 5,000 and deduction -200. The
            ' result is (1,000 - 300 + 20 + 5,000) - (-200) = 5,920, so only the month 3 disposal
            ' reduces it.
            dTotalCurrentPeriodCarryForward = (dCarryForward_Qualifying + dCarryForward_Cost + dCarryForward_NonQualifying + dgetPrevCarryForwardAmt_QualifyingAmount) - (dDeduction_Current)

        Catch ex As Exception
            ' The error is reported without rethrowing. If a query failed,
            ' dTotalCurrentPeriodCarryForward keeps the 0 set before the queries.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the two carry-forward figures for one CA item and month from
    ''' Finproc_Trx_AR_Disposal_ValidatedCARetrieve instead of computing them in code. The values
    ''' are passed as SqlParameter objects, not concatenated into SQL text, so no quote doubling is
    ''' needed.
    ''' </summary>
    Public Sub ps_RetrieveValidatedCAAmt(ByRef sFin_AR_CAItem_Code As String, ByRef sFiscalMonth As String,
                                        ByRef dTotalResidualCarryForward As Double, ByRef dTotalExpenditureCarryForward As Double)

        Dim sSQL As String
        Dim paraCompanyID As SqlParameter
        Dim paraYear As SqlParameter
        Dim paraMonth As SqlParameter
        Dim paraCA As SqlParameter
        Dim paraTransType As SqlParameter
        Dim paraResBF As SqlParameter
        Dim paraQlyBF As SqlParameter

        Try

            ' The name is run as a stored procedure, because CommandType.StoredProcedure is passed
            ' with it below.
            sSQL = "Finproc_Trx_AR_Disposal_ValidatedCARetrieve"

            paraCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            paraYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            paraMonth = New SqlParameter("@sMonth", SqlDbType.NVarChar, 20)
            ' Declared as Int while the argument is a String. ADO.NET converts the value when the
            ' command runs, so non-numeric text throws and ends up in the Catch.
            paraCA = New SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            paraTransType = New SqlParameter("@sTransactionType", SqlDbType.NVarChar, 20)
            ' Both outputs are Float, which matches the Double arguments they are copied into.
            paraResBF = New SqlParameter("@sResBF", SqlDbType.Float)
            paraQlyBF = New SqlParameter("@sQlyBF", SqlDbType.Float)

            ' Company and year come from globals, and only the month and CA item come from the
            ' arguments.
            paraCompanyID.Value = gCompanyID
            paraYear.Value = gCurrentYear
            paraMonth.Value = sFiscalMonth
            paraCA.Value = sFin_AR_CAItem_Code
            ' The transaction type also comes from the global gTransactionYearType, not from an
            ' argument.
            paraTransType.Value = gTransactionYearType

            ' These two are marked Output so the procedure's values can be read back from the same
            ' objects after the call. The other five stay Input, the default direction.
            paraResBF.Direction = ParameterDirection.Output
            paraQlyBF.Direction = ParameterDirection.Output

            ' The output parameters are listed last here, and their values are read only after
            ' this call returns.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQL, paraCompanyID, paraYear, paraMonth, paraCA,
                                       paraTransType, paraResBF, paraQlyBF)

            ' Value is an Object, and assigning it to Double converts it. A NULL output arrives as
            ' DBNull, the conversion throws, and the Catch runs. The outputs not yet assigned then
            ' keep the caller's values.
            dTotalResidualCarryForward = paraResBF.Value
            dTotalExpenditureCarryForward = paraQlyBF.Value

        Catch ex As Exception
            ' Reported without rethrowing, as in the method above, so the caller cannot tell a
            ' failure from a real result.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub
End Class
