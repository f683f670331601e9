' Computes one non-qualifying cost balance for an item code up to a given fiscal month, as part of
' the partial class clsTrxARDisposal. ps_retrieveNonQualiCostAmt builds a series of SQL aggregate
' queries over the entry, HPEntry, transfer and disposal tables, runs each through
' gf_ExecuteDataset, and adds each one-row result into one of several local buckets. Current-year
' rows are taken up to and including the requested month, and previous-year rows only where the
' month is 99. The finance type decides which transfer and disposal queries run. lf_SqlString
' escapes the caller's strings before they are joined into the SQL text, and the buckets reach the
' ByRef output only in the final formula.
Imports FMS.Connection
Imports System.text

Partial Public Class clsTrxARDisposal : Inherits clsData

#Region " BAL-II Functions "

#Region "Print"

    ''' <summary>
    ''' Returns its result through dTotalNonQualiCostAmt; the three string parameters are only read,
    ''' never written back. The scope comes from sFin_AR_Item_Code and sFiscalMonth plus the
    ''' module-level gCurrentYear and gCompanyID. Transfers and disposals are counted only when
    ''' sTypeOFFinance matches "FINTYPE2" or "FINTYPE3". Any other value, Nothing included, skips
    ''' every Select block, so the total is just the current-year and previous-year entry and
    ''' HPEntry amounts.
    ''' </summary>
    Public Sub ps_retrieveNonQualiCostAmt(ByRef sFin_AR_Item_Code As String, ByRef sFiscalMonth As String, ByRef sTypeOFFinance As String, _
                                          ByRef dTotalNonQualiCostAmt As Double)
        Try
            Dim sSQL As String
            Dim dsCostAmt As New DataSet
            ' Fetched once up front and used only by the previous-year queries, which also require
            ' month 99.
            Dim sPrevFinYear As String = clsExtended.retrievePreviousFinancialYear

            ' Each bucket holds one kind of amount so the final formula can combine them.
            ' dTrfrAmt2 holds only the current-month disposal and is subtracted at the end; every
            ' other bucket is added. dTotalNonQualiCostAmt1 gathers all previous-year amounts.
            Dim dTotalNonQualiCostAmt1, dEntryCarryforwardAmt1, dTrfrAmt1, dTrfrAmt2, dDisposeAmt1, dHPEntryCarryforwardAmt1 As Double
            dEntryCarryforwardAmt1 = 0
            dHPEntryCarryforwardAmt1 = 0
            dTrfrAmt1 = 0
            dDisposeAmt1 = 0
            dTotalNonQualiCostAmt1 = 0
            ' The output is cleared before any query runs. If a later query throws, the caller's
            ' variable holds 0 and not a value left from an earlier call.
            dTotalNonQualiCostAmt = 0
            dTrfrAmt2 = 0


            ' This first Select reads only the current month's disposal cost, stored negated in
            ' dTrfrAmt2. Because it is subtracted at the end, this month's disposals cancel out of
            ' the cumulative dDisposeAmt1 computed further down.
            Select Case sTypeOFFinance
                Case "FINTYPE2"
                    ' FINTYPE2 reaches the item through M_AR_CAItem: the disposal header carries a
                    ' CAItem code, and the join maps it to C.Fin_AR_Item_Code. The month test here
                    ' is an equality, unlike the <= used by the cumulative queries. SQL Server
                    ' converts the quoted literal to int to compare it with the cast, so "05" and
                    ' "5" both match month 5. A non-numeric month raises a conversion error, which
                    ' lands in the Catch.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                          "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                          "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                          "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code  " & _
                          "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                          "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                          "      C.Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                          "      CAST(FiscalMonth AS int) = '" & lf_SqlString(sFiscalMonth) & "'"

                    ' The outer ISNULL turns the NULL that SUM gives over zero rows into 0, so the
                    ' aggregate still returns a single row. If no table or row comes back, the
                    ' checks below leave the bucket at 0.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    ' The value is added, not assigned, but dTrfrAmt2 starts at 0
                                    ' and only one Case runs, so it ends up holding exactly this
                                    ' query's value.
                                    dTrfrAmt2 = dTrfrAmt2 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With

                    '18.10.2010
                Case "FINTYPE3"
                    ' FINTYPE3 has no M_AR_CAItem join. It filters on the unqualified
                    ' Fin_AR_Item_Code and CompanyID columns of the joined disposal tables, with
                    ' the same single-month equality.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) = '" & lf_SqlString(sFiscalMonth) & "'"

                    ' This has the same one-row handling as the FINTYPE2 branch. The result is
                    ' negated by the query itself, so positive costs make dTrfrAmt2 negative.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTrfrAmt2 = dTrfrAmt2 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With
                    '18.10.2010
            End Select

            '------------------[ Current year entries ]-------------------------------
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                   "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                   "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                   "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                   "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "' AND " & _
                   "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND " & _
                   "      DataType ='NONQUALIFYING' AND CodeType='CSR'"

            ' This runs for every finance type. It covers current-year entry rows with CodeType
            ' CSR and DataType NONQUALIFYING for every month up to and including sFiscalMonth. The
            ' query adds the separate sums of HistoricalAdjustment, Addition and AdjImpairment,
            ' each made 0 when empty. The result keeps its sign in dEntryCarryforwardAmt1.
            dsCostAmt = gf_ExecuteDataset(sSQL)
            With dsCostAmt
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dEntryCarryforwardAmt1 = dEntryCarryforwardAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("QualifyingAmount"))
                        End If
                    End With
                End If
            End With


            ' HPEntry principal is summed over the same month range and negated, so positive
            ' PrincipleAmt rows lower the total. The header's CAItem code is joined to
            ' M_AR_CAItem, while the item-code test is unqualified.
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) * -1 AS PrincipleAmt " & _
                    "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'QUALIFYING' AND " & _
                    "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

            ' This runs for every finance type; the negated principal goes into
            ' dHPEntryCarryforwardAmt1.
            dsCostAmt = gf_ExecuteDataset(sSQL)
            With dsCostAmt
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dHPEntryCarryforwardAmt1 = dHPEntryCarryforwardAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            '---------------------[for transfer]--------------------------------------------------
            Select Case sTypeOFFinance
                ' FINTYPE2 counts transfers from both sides into dTrfrAmt1. Transfers whose From
                ' CAItem maps to the item are negated, and those whose To CAItem maps to it are
                ' added. For example, 300 moved out and 120 moved in up to the month gives -300 +
                ' 120 = -180.
                Case "FINTYPE2"
                    ' The join condition uses Fin_From_AR_CAItem_Code, so only transfers leaving a
                    ' CAItem of this item match here.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTrfrAmt1 = dTrfrAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    ' This has the same filters as the outgoing query but joins on
                    ' Fin_To_AR_CAItem_Code and is not negated, so incoming transfers raise the
                    ' balance.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTrfrAmt1 = dTrfrAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    '---------------[for disposal--------------------------------------------
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      C.Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    ' Cumulative disposal cost up to and including sFiscalMonth is negated into
                    ' dDisposeAmt1. Example: costs of 100 in month 3 and 40 in month 5, with
                    ' sFiscalMonth 5, give dDisposeAmt1 = -140 and dTrfrAmt2 = -40. The final
                    ' formula then adds -140 - (-40) = -100, so only the month 3 disposal lowers
                    ' the total.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dDisposeAmt1 = dDisposeAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With
                    '18.10.2010
                Case "FINTYPE3"
                    ' FINTYPE3 repeats the three cumulative queries without M_AR_CAItem. Outgoing
                    ' transfers are matched on Fin_From_AR_Item_Code straight from the transfer
                    ' tables.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_From_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTrfrAmt1 = dTrfrAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    ' On the incoming side, Fin_To_AR_Item_Code is matched and the sum keeps its
                    ' positive sign. It is added to the same dTrfrAmt1 as the outgoing side.
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_To_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTrfrAmt1 = dTrfrAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    '---------------[for disposal--------------------------------------------
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING' AND " & _
                           "      CAST(FiscalMonth AS int) <= '" & lf_SqlString(sFiscalMonth) & "'"

                    ' FINTYPE3 cumulative disposals land in dDisposeAmt1 on the same terms as
                    ' FINTYPE2. The current-month cancellation through dTrfrAmt2 therefore works
                    ' the same way for both types.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dDisposeAmt1 = dDisposeAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With
                    '18.10.2010
            End Select

            '--------------------[ Previous Year entries ]---------------------------------------
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                   "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                   "FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                   "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                   "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                   "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND " & _
                   "      DataType ='NONQUALIFYING' AND CodeType='CSR'"

            ' Previous-year amounts come only from rows in sPrevFinYear whose month casts to 99.
            ' sFiscalMonth plays no part here, so the same figure is added whatever month is
            ' requested. Every previous-year query adds into dTotalNonQualiCostAmt1 with the same
            ' sign as its current-year counterpart.
            dsCostAmt = gf_ExecuteDataset(sSQL)
            With dsCostAmt
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) * -1 AS PrincipleAmt " & _
                    "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                    "A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'QUALIFYING'"

            ' The previous-year HPEntry principal is negated like the current-year query and added
            ' to the previous-year bucket.
            dsCostAmt = gf_ExecuteDataset(sSQL)
            With dsCostAmt
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            '---------------------[for transfer]--------------------------------------------------
            Select Case sTypeOFFinance
                ' Previous-year transfers and disposals follow the finance type as in the
                ' current-year block. No current-month exclusion applies here, so previous-year
                ' disposals are counted in full.
                Case "FINTYPE2"
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' This is the outgoing previous-year transfer, negated through the From CAItem
                    ' join.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' This is the incoming previous-year transfer, kept positive through the To
                    ' CAItem join.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    '---------------------[for disposal]------------------------------------------------------
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code  " & _
                           "    INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      C.Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' The previous-year disposal cost is negated and counted in full, with no
                    ' dTrfrAmt2-style offset.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With
                    '18.10.2010
                Case "FINTYPE3"
                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_From_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' This is the FINTYPE3 previous-year outgoing transfer, matched on
                    ' Fin_From_AR_Item_Code and negated.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_To_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' This is the FINTYPE3 previous-year incoming transfer, matched on
                    ' Fin_To_AR_Item_Code and kept positive.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("CVAmt"))
                                End If
                            End With
                        End If
                    End With

                    '---------------------[for disposal]------------------------------------------------
                    sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                           "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "WHERE FiscalYear = '" & sPrevFinYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & lf_SqlString(sFin_AR_Item_Code) & "' AND DataType = 'NONQUALIFYING'"

                    ' This is the FINTYPE3 previous-year disposal, negated and added to
                    ' dTotalNonQualiCostAmt1.
                    dsCostAmt = gf_ExecuteDataset(sSQL)
                    With dsCostAmt
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    dTotalNonQualiCostAmt1 = dTotalNonQualiCostAmt1 + clsExtended.IsDBNumberNull(.Rows(0)("Cost"))
                                End If
                            End With
                        End If
                    End With
                    '18.10.2010
            End Select

            ' Every bucket is added except dTrfrAmt2, which is subtracted. Example: current
            ' entries 1000, HPEntry -200, transfers -180, disposals -140, current-month disposal
            ' -40 and previous year 500. The sum is -200 - 140 - 180 + 500 + 1000 + 40 = 1020.
            dTotalNonQualiCostAmt = dHPEntryCarryforwardAmt1 + dDisposeAmt1 + dTrfrAmt1 + dTotalNonQualiCostAmt1 + dEntryCarryforwardAmt1 - dTrfrAmt2

        Catch ex As Exception
            ' The exception is passed to the shared handler and then rethrown, so the caller can
            ' tell a failure from a real total.
            gclsError.gf_ErrorHandler(ex, False)
            ' A bare Throw rethrows the same exception object with its original stack trace kept.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a caller value stays one string literal inside the quoted SQL;
    ''' for example a'b becomes a''b. Nothing is returned unchanged, and VB's &amp; operator treats
    ''' it as an empty string, so it becomes an empty literal in the query.
    ''' </summary>
    Private Shared Function lf_SqlString(ByVal sValue As String) As String
        If sValue Is Nothing Then Return sValue
        Return sValue.Replace("'", "''")
    End Function
#End Region

#End Region

End Class
