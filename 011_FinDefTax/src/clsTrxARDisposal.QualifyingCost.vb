Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports FMerge.Utility

Partial Public Class clsTrxARDisposal
    Inherits clsData
    ''' <summary>
    ''' Builds the qualifying cost total for one item up to a fiscal month and returns it through
    ''' dTotalQualiCostAmt. Current-year entries, hire-purchase principal, transfers and disposals
    ''' count every month up to and including sFiscalMonth under gCurrentYear. The previous year
    ''' contributes only its month-99 rows. Each query returns one aggregate that is added to a
    ''' local accumulator, and the accumulators are combined once at the end. Only "FINTYPE2" and
    ''' "FINTYPE3" add transfer and disposal figures; any other finance type leaves just the entry
    ''' and principal sums.
    ''' </summary>
    Public Sub ps_retrieveQualiCostAmt(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, ByRef dTotalQualiCostAmt As Double)
        ' Each accumulator is fed by specific queries below. dTotalPrevYrTransferCostAmt and
        ' dTotalPrevYrDisposalCostAmt take current-year transfers and disposals up to the month.
        ' dTotalPrevPrinAmt takes current-year principal. dTotalPrevYrQualiCostAmt takes every
        ' previous-year month-99 figure.
        Dim dTotalPrevYrQualiCostAmt As Double
        Dim dTotalPrevYrTransferCostAmt As Double
        Dim dTotalPrevYrDisposalCostAmt As Double
        Dim dTotalPrevPrinAmt As Double
        Dim dTotalQualiAccCostAmt As Double
        ' This holds the negated disposal cost of the selected month alone, and it is the only
        ' term subtracted in the final total.
        Dim dTotalCurrentYrDepreciationAmt As Double
        ' Any failure here goes to gclsError.gf_ErrorHandler and is rethrown. By then
        ' dTotalQualiCostAmt has already been reset to 0, unless the failure came before that
        ' reset.
        Try
            ' Each query in turn reassigns ds, and only row 0 of table 0 is read from each result.
            Dim ds As New DataSet
            Dim sSQL As String
            ' The previous financial year is used only by the month-99 queries; every other query
            ' filters on gCurrentYear.
            Dim sPrevYr As String = retrievePreviousFinancialYear()
            ' Doubling single quotes lets the item code and month sit inside the quoted literals
            ' of the concatenated SQL text.
            Dim sItemCode As String = Replace(sFin_AR_Item_Code, "'", "''")
            ' The month is compared with CAST(FiscalMonth AS int), so SQL Server converts this
            ' quoted text to int. "03" matches month 3, while non-numeric text makes the query
            ' fail and reach the catch block.
            Dim sMonth As String = Replace(sFiscalMonth, "'", "''")
            dTotalQualiAccCostAmt = 0
            dTotalPrevPrinAmt = 0
            dTotalPrevYrTransferCostAmt = 0
            dTotalPrevYrDisposalCostAmt = 0
            dTotalPrevYrQualiCostAmt = 0
            ' The output is reset before any query and assigned only once, at the end, so partial
            ' sums are never written into it.
            dTotalQualiCostAmt = 0
            dTotalCurrentYrDepreciationAmt = 0
            ' This exact-month disposal sum exists to be subtracted at the end, taking the
            ' selected month back out of the cumulative disposal figure. FINTYPE2 reaches the item
            ' code through M_AR_CAItem via the disposal's CA item code.
            If sTypeOFFinance = "FINTYPE2" Then
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) = '" & sMonth & "'"
                ds = gf_ExecuteDataset(sSQL)
                'disposal adjustment
                With ds
                    ' An aggregate with no GROUP BY returns one row even when nothing matches, and
                    ' the outer ISNULL turns that empty sum into 0. This table and row check,
                    ' repeated after every query, therefore only matters when an empty dataset
                    ' comes back.
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                ' The sum arrives already negated, so a month with 200 of disposal
                                ' cost adds -200 here.
                                dTotalCurrentYrDepreciationAmt = dTotalCurrentYrDepreciationAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            ' FINTYPE3 matches the item code on the disposal rows directly, without the
            ' M_AR_CAItem join. Since sTypeOFFinance holds one value, at most one of these two
            ' branches runs.
            If sTypeOFFinance = "FINTYPE3" Then
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) = '" & sMonth & "'"
                ds = gf_ExecuteDataset(sSQL)
                'disposal adjustment
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalCurrentYrDepreciationAmt = dTotalCurrentYrDepreciationAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            'retrieve qualifying amount
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code" & _
                " WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) <= '" & sMonth & "' AND " & _
                "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND " & _
                "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ' Current-year entries count every month up to and including the selected one, with
            ' only CodeType 'CSR' and DataType 'QUALIFYING', and run for every finance type. The
            ' three column sums are added together in SQL before reaching this accumulator.
            ds = gf_ExecuteDataset(sSQL)
            'quali
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTotalQualiAccCostAmt = dTotalQualiAccCostAmt + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With
            'retrieve principal amount
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code" & _
                "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
            ' Current-year hire-purchase principal up to the month is joined through M_AR_CAItem
            ' for every finance type. The transfer and disposal queries, by contrast, switch their
            ' join style by finance type.
            ds = gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Principal sums keep their stored sign, unlike the negated from-side
                            ' transfers and disposals.
                            dTotalPrevPrinAmt = dTotalPrevPrinAmt + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With
            'retrieve transfer prev yr amount
            If sTypeOFFinance = "FINTYPE2" Then
                ' Transfers out of the item are negated and transfers in are added, so 100 out and
                ' 40 in give -100 + 40 = -60 in dTotalPrevYrTransferCostAmt.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrTransferCostAmt = dTotalPrevYrTransferCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                ' The to side matches transfers whose destination CA item maps to this item, and
                ' its sum keeps its sign.
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrTransferCostAmt = dTotalPrevYrTransferCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve disposal prev yr amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ' Unlike the exact-month query at the top, this disposal cost covers every month
                ' up to and including the selected one. The final subtraction then leaves only
                ' earlier months in the total.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrDisposalCostAmt = dTotalPrevYrDisposalCostAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            If sTypeOFFinance = "FINTYPE3" Then
                'retrieve transfer prev yr amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ' FINTYPE3 matches the transfer's own from and to item codes instead of going
                ' through M_AR_CAItem. The sign rule is the same as for FINTYPE2.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrTransferCostAmt = dTotalPrevYrTransferCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrTransferCostAmt = dTotalPrevYrTransferCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve disposal prev yr amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    " WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & sMonth & "'"
                ' This cumulative disposal cost matches Fin_AR_Item_Code on the disposal rows,
                ' mirroring the exact-month FINTYPE3 query at the top.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrDisposalCostAmt = dTotalPrevYrDisposalCostAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            'retrieve qualifying cost(add) Year N amount
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code" & _
                " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sItemCode & "' AND " & _
                "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ' Previous-year figures come only from rows stored with month 99, so other months of
            ' that year never enter this calculation. Entries, principal, transfers and disposals
            ' from that year all go into dTotalPrevYrQualiCostAmt.
            ds = gf_ExecuteDataset(sSQL)
            'quali
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With
            'retrieve principal amount
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code" & _
                "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
            ' Previous-year principal has no finance-type check and, like the current-year
            ' principal, goes through M_AR_CAItem.
            ds = gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Previous-year principal shares its accumulator with previous-year
                            ' entries, so the final sum cannot tell them apart.
                            dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With
            ' Previous-year transfers and disposals follow the current-year sign rules: the from
            ' side and disposals are negated, and the to side is added as stored.
            If sTypeOFFinance = "FINTYPE2" Then
                'retrieve transfer add amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve transfer to amount -ve amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ' The to-side amount is added with the sign it has in the table.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve disposal transfer cost
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    "      INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ' Both finance types take the disposal Cost column for the previous year, the same
                ' column the current-year disposal queries sum.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            If sTypeOFFinance = "FINTYPE3" Then
                'retrieve transfer add amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_From_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ' FINTYPE3 matches previous-year transfers on their own from and to item codes, as
                ' in the current-year branch.
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve transfer to amount -ve amount
                sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_To_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("CVAmt"))
                            End If
                        End With
                    End If
                End With
                'retrieve disposal transfer cost
                sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code" & _
                    " WHERE FiscalYear = '" & sPrevYr & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sItemCode & "' AND DataType = 'QUALIFYING'"
                ds = gf_ExecuteDataset(sSQL)
                With ds
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dTotalPrevYrQualiCostAmt = dTotalPrevYrQualiCostAmt + IsDBNumberNull(.Rows(0).Item("Cost"))
                            End If
                        End With
                    End If
                End With
            End If
            ' All terms are added as their queries returned them, except that this month's negated
            ' disposal cost is subtracted. For example, disposal cost of 800 up to the month, with
            ' 200 of it in the selected month, gives -800 - (-200) = -600, so only earlier months'
            ' disposals reduce the total.
            dTotalQualiCostAmt = dTotalPrevPrinAmt + dTotalPrevYrDisposalCostAmt + dTotalPrevYrTransferCostAmt + dTotalPrevYrQualiCostAmt + dTotalQualiAccCostAmt - dTotalCurrentYrDepreciationAmt
        Catch ex As Exception
            ' The handler is called with False and the exception is then rethrown, so callers must
            ' handle the failure themselves.
            gclsError.gf_ErrorHandler(ex, False)
            Throw
        End Try
    End Sub
End Class
