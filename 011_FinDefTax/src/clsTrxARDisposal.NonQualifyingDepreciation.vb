' Computes one running amount for a single item up to a given month and returns it through the
' ByRef dTotalNonQualiADAmt, by adding up the results of up to nine aggregate SQL queries over the
' entry, transfer and disposal tables. The result comes from five Double accumulators:
' current-year entries through the month, current-year net transfers through the month,
' current-year disposals through the month, the previous year's month-99 rows, and a subtracted
' sum of disposals in exactly the month. sTypeOFFinance decides how rows are tied to the item:
' "FINTYPE2" goes through M_AR_CAItem, "FINTYPE3" filters item codes on the transaction tables
' themselves, and any other value runs only the two entry queries. Every query filters on
' gCompanyID, and the current-year queries also filter on gCurrentYear, both read as they stand at
' call time. Two small functions at the end check whether the current user group may save, delete
' or batch-process on the "MultiTranx" form.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PELSATRA.Data
Imports PELSATRA.Data.DbConnect

Partial Public Class clsTrxARDisposal
    Inherits clsData

#Region "Function - Data Retrieve"

#Region "ps_retrieveNonQualiADAmt"
    ''' <summary>
    ''' retrieve NonQualifying AD Amount
    ''' </summary>
    Public Sub ps_retrieveNonQualiADAmt(ByRef sFin_AR_Item_Code As String, _
                                        ByRef sFiscalMonth As String, _
                                        ByRef sTypeOFFinance As String, _
                                        ByRef dTotalNonQualiADAmt As Double)
        ' Every query and the final sum sit inside this one Try, so any failing query ends the
        ' whole calculation and none of the later queries run.
        Try
            Dim dsCount As New DataSet
            Dim strSelect As String
            Dim sFiscalYear As String
            ' Only the second half of the method uses this value, for the queries that read the
            ' prior year's month-99 rows; the first half filters on gCurrentYear instead.
            sFiscalYear = clsExtended.retrievePreviousFinancialYear()
            ' dsRetrieveQualiADAmt, dsSaleProceeds, dsAccumulatedDepre2, dsRetrieveNonQualiADAmt1
            ' and dsDispQuali are all Doubles despite the ds prefix, each starting at 0 and filled
            ' by the queries below.
            Dim dsRetrieveQualiADAmt As Double = 0
            Dim dsSaleProceeds As Double = 0
            Dim dsAccumulatedDepre2 As Double = 0
            Dim dsRetrieveNonQualiADAmt1 As Double = 0
            ' The ByRef total is reset before any query runs, so the caller's variable reads 0
            ' rather than an old value if an exception is rethrown before the final assignment.
            dTotalNonQualiADAmt = 0
            Dim dsDispQuali As Double = 0
            ' Single quotes are doubled because the item code and month are spliced into SQL
            ' string literals, so a quote inside the value stays part of the literal instead of
            ' ending it.
            Dim sItemCode As String = Replace(sFin_AR_Item_Code, "'", "''")
            ' Each query compares the quoted month with CAST(FiscalMonth AS int), and SQL Server
            ' converts the quoted text to int for that comparison, so "05" and "5" match the same
            ' rows, while text that cannot convert makes the query throw.
            Dim sMonth As String = Replace(sFiscalMonth, "'", "''")

            ' Disposals in exactly the requested month (=, not <=) of the current year, with the
            ' accumulated depreciation negated in SQL. FINTYPE2 reaches the item through the
            ' disposal header's CA item joined to M_AR_CAItem. The sum is subtracted at the end,
            ' which takes this month back out of dsAccumulatedDepre2.
            If sTypeOFFinance = "FINTYPE2" Then
                '---dispose Quali AD Amount---
                strSelect = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) " & _
                    "AS AccumulatedDepreciation " & _
                    "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON " & _
                    "A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' " & _
                    "AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & _
                    "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) = '" & sMonth & "'"
                ' The aggregate query with ISNULL returns one row even when nothing matches, so a
                ' month with no disposals adds 0. The Tables and Rows checks only guard against an
                ' empty dataset.
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' dsDispQuali is still 0 here, and sTypeOFFinance cannot equal
                                ' both "FINTYPE2" and "FINTYPE3", so at most one of the two
                                ' month-exact blocks ever adds to it.
                                dsDispQuali += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With
            End If

            ' The same month-exact disposal sum for FINTYPE3, but Fin_AR_Item_Code is matched on
            ' the joined disposal tables without M_AR_CAItem, and the filter columns are left
            ' unqualified.
            If sTypeOFFinance = "FINTYPE3" Then
                '---dispose Quali AD Amount---
                strSelect = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) " & _
                    "AS AccumulatedDepreciation " & _
                    "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & _
                    "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) = '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dsDispQuali += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With
            End If

            '---Historical Adjustment---
            '---Addition---
            '---Adjusted Impairment---
            strSelect = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) " & _
                "AS QualifyingAmount " & _
                "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                "CAST(FiscalMonth AS int) <= '" & sMonth & "' AND " & _
                "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND " & _
                "      DataType ='NONQUALIFYING' AND CodeType='AP'"
            ' Current-year entries with CodeType 'AP' up to and including sMonth. Each of
            ' HistoricalAdjustment, Addition and AdjImpairment is wrapped in its own ISNULL and
            ' SUM, so a NULL in one column or an empty column sum does not make the whole
            ' expression NULL. This query runs for every finance type.
            dsCount = clsConnection.gf_ExecuteDataset(strSelect)
            With dsCount
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' This adds with a positive sign; for example, additions of 1,000 and
                            ' an impairment adjustment of -200 through the month give 800.
                            dsRetrieveQualiADAmt += clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' Current-year transfers through the month for FINTYPE2. Rows whose source CA item
            ' maps to the item are negated, and rows whose destination CA item maps to it are
            ' added, so dsSaleProceeds ends up as net inflow. For example, 300 transferred out and
            ' 120 in gives -300 + 120 = -180.
            If sTypeOFFinance = "FINTYPE2" Then
                '---Sale Proceeds---
                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Outgoing side, already negated by the * -1 in the query.
                                dsSaleProceeds += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' Incoming side: the same query without the * -1, joining M_AR_CAItem on
                ' Fin_To_AR_CAItem_Code instead of Fin_From_AR_CAItem_Code.
                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) " & _
                            "AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                            "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dsSaleProceeds += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                '---dispose Quali AD Amount---
                strSelect = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) " & _
                    "AS AccumulatedDepreciation " & _
                    "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON " & _
                    "A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ' Disposals through and including sMonth, which pairs with dsDispQuali so that
                ' only earlier months remain. For example, accumulated depreciation of 100
                ' disposed in month 3 and 50 in month 5 with sMonth 5 gives -150 here and -50 in
                ' dsDispQuali, and -150 - (-50) = -100 reaches the total, which is the month-3
                ' disposal alone.
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dsAccumulatedDepre2 += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With
            End If

            ' FINTYPE3 version of the current-year transfer and disposal sums. It filters
            ' Fin_From_AR_Item_Code and Fin_To_AR_Item_Code on the transfer tables directly
            ' instead of joining M_AR_CAItem, with the same signs as the FINTYPE2 block.
            If sTypeOFFinance = "FINTYPE3" Then
                '---Sale Proceeds---
                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Outgoing transfers from the item, negated in SQL, the same as
                                ' the FINTYPE2 outgoing sum.
                                dsSaleProceeds += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) " & _
                            "AS APAmt " & _
                            "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                            "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                            "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                            "      Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                            "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Incoming transfers to the item, added as they are.
                                dsSaleProceeds += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                '---dispose Quali AD Amount---
                strSelect = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) " & _
                    "AS AccumulatedDepreciation " & _
                    "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Accumulated depreciation disposed through sMonth, negated, and
                                ' later offset by the month-exact sum in dsDispQuali.
                                dsAccumulatedDepre2 += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With
            End If
            '---Historical Adjustment----(Previous Year)
            '---Addition----(Previous Year)
            '---Adjusted Impairment----(Previous Year)
            strSelect = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) " & _
                "AS QualifyingAmount " & _
                "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                "CAST(FiscalMonth AS int) = '99' AND " & _
                "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND " & _
                "      DataType ='NONQUALIFYING' AND CodeType='AP'"
            ' Previous year, only rows whose month casts to 99, using the same three-column entry
            ' sum as the current-year query. This starts dsRetrieveNonQualiADAmt1 and runs for
            ' every finance type; there is no month range here, so sMonth does not affect it.
            dsCount = clsConnection.gf_ExecuteDataset(strSelect)
            With dsCount
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' Previous-year month-99 transfers and disposals for FINTYPE2, all folded into the
            ' single accumulator dsRetrieveNonQualiADAmt1 with the current-year signs: transfers
            ' out negated, transfers in positive, and disposed accumulated depreciation negated.
            If sTypeOFFinance = "FINTYPE2" Then
                '---Disposal in Previous Year---
                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                    "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Outgoing prior-year transfers for FINTYPE2, joined on the source
                                ' CA item.
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                    "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Incoming prior-year transfers, joined on the destination CA
                                ' item.
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSelect = "SELECT ISNULL(SUM(ISNULL(AccumulatedDepreciation,0)) * -1,0) " & _
                    "AS AccumulatedDepreciation " & _
                    "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON " & _
                    "A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                    "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Prior-year disposals for FINTYPE2 add negated
                                ' AccumulatedDepreciation to the same accumulator as the entries
                                ' and transfers.
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("AccumulatedDepreciation"))
                            End If
                        End With
                    End If
                End With
            End If

            ' FINTYPE3 prior-year block: transfers are matched on the item codes stored on the
            ' transfer tables, and the disposal query sums Cost rather than
            ' AccumulatedDepreciation.
            If sTypeOFFinance = "FINTYPE3" Then
                '---Sale Proceeds---
                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)) * -1,0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                    "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                strSelect = "SELECT ISNULL(SUM(ISNULL(APAmt,0)),0) " & _
                    "AS APAmt " & _
                    "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                    "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("APAmt"))
                            End If
                        End With
                    End If
                End With

                ' Negated Cost of month-99 disposals of the item in the previous year, with no
                ' join to M_AR_CAItem.
                strSelect = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) " & _
                   "AS Cost " & _
                   "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                   "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                   "WHERE FiscalYear = '" & sFiscalYear & "' AND " & _
                   "CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                   "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'NONQUALIFYING'"
                dsCount = clsConnection.gf_ExecuteDataset(strSelect)
                With dsCount
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' Last addition to dsRetrieveNonQualiADAmt1; after this point
                                ' every accumulator holds its final value.
                                dsRetrieveNonQualiADAmt1 += clsExtended.IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            ' Signs are applied inside the queries, so only dsDispQuali is subtracted here. For
            ' example, entries 800, net transfers -180, disposals through the month -150, a
            ' prior-year total of 2,000 and month disposals of -50 give 800 - 180 - 150 + 2,000 +
            ' 50 = 2,520. For a finance type other than the two handled ones, dsSaleProceeds,
            ' dsAccumulatedDepre2 and dsDispQuali stay 0, leaving only the two entry sums.
            dTotalNonQualiADAmt = dsAccumulatedDepre2 + _
                                    dsSaleProceeds + _
                                    dsRetrieveNonQualiADAmt1 + _
                                    dsRetrieveQualiADAmt - _
                                    dsDispQuali

        Catch ex As Exception
            ' Errors are rethrown, so a failed query does not pass for a real total.
            gclsError.gf_ErrorHandler(ex, False)
            Throw
        End Try
    End Sub
#End Region

#End Region


#Region "Function - Local Function"

    ''' <summary>
    ''' Returns whether UserGroupId's group may save (blnIsSave True) or delete (blnIsSave False) on
    ''' the "MultiTranx" form, using whatever gf_ValidateAllowSaveForm or gf_ValidateAllowDeleteForm
    ''' returns. blnIsSave is passed ByRef but is only read.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = _
                    gf_ValidateAllowSaveForm("MultiTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = _
                    gf_ValidateAllowDeleteForm("MultiTranx", UserGroupId)
            End If
        Catch ex As Exception
            ' The exception is handed to the error handler with False and is not rethrown. The
            ' function then returns False, so a failed lookup looks the same to the caller as a
            ' refusal.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern for batch processing: the group's process right on "MultiTranx" comes from
    ''' gf_ValidateAllowProcessForm.
    ''' </summary>
    Public Function gf_ValidateBatchProcessUserSecurities() As Boolean
        Try
            gf_ValidateBatchProcessUserSecurities = True

            gf_ValidateBatchProcessUserSecurities = _
                gf_ValidateAllowProcessForm("MultiTranx", UserGroupId)
        Catch ex As Exception
            ' As in gf_ValidateUserSecurities, an exception is passed to the handler and
            ' swallowed, and False is returned in place of the lookup result.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateBatchProcessUserSecurities = False
        End Try
    End Function

#End Region

End Class
