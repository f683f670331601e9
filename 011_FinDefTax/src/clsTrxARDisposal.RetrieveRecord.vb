' Loads a saved asset disposal into form controls, and finds a disposal code from a period and an
' item. The first overload runs two queries keyed by the disposal code. A header query walks
' either a direct asset item or a CA item up through its sub-category and main category to the
' asset type. A detail query then fills the qualifying and non-qualifying amount boxes. Each
' cascading lookup is refilled from its parent before its own value is chosen, so the order of
' calls matters. The second overload returns the matching disposal code through sFinCode for the
' current company, year and a given month.
Option Strict Off
Option Explicit On

Imports DrateTix

Partial Public Class clsTrxARDisposal
    Inherits clsData

    ''' <summary>
    ''' Fills every passed control from the disposal identified by sFinCode. It returns True once
    ''' both queries finish, even if neither returns rows, in which case the controls keep whatever
    ''' they held before.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                                      ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                      ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                                      ByRef txtRemarks As DrateTix.FMerge_TextBox, _
                                      ByRef chkClawback As System.Windows.Forms.CheckBox, _
                                      ByRef txtDisposalProceedQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtDisposalProceedNonQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtCostQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtCostNonQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtADQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtADNonQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtTWDV As DrateTix.FMerge_NumberBox, _
                                      ByRef txtNotionalAllowance As DrateTix.FMerge_NumberBox, _
                                      ByRef txtFLCreditor As DrateTix.FMerge_NumberBox, _
                                      ByRef chkClassDisposalItem As  System.Windows.Forms.checkbox) As Boolean
        Try
            Dim dtbReturnedTable As DataTable
            Dim dstReturned As DataSet
            Dim sSQL As String
            Dim i As Integer

            dstReturned = New DataSet

            ' The two UNION ALL branches cover the two ways a disposal row can reference an item.
            ' The first joins on Fin_AR_Item_Code and reports CA item 0. The second joins through
            ' M_AR_CAItem and derives the asset item from the CA item. A row matching both
            ' branches yields two rows, but only row 0 is read below. Single quotes in sFinCode
            ' are doubled so the code stays inside the SQL literal.
            sSQL = ";WITH tblTemp(FiscalMonth, Fin_AR_AssetType_Code, Fin_AR_MainCategory_Code, Fin_AR_SubCategory_Code, Fin_AR_Item_Code, " & _
                    "              Fin_AR_CAItem_Code, Remarks, Clawback, IsDisposalItem) AS " & _
                    "    ( " & _
                    "        SELECT FiscalMonth, Fin_AR_AssetType_Code, D.Fin_AR_MainCategory_Code, C.Fin_AR_SubCategory_Code, B.Fin_AR_Item_Code, " & _
                    "               0, Remarks, Clawback, A.IsDisposalItem " & _
                    "        FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                    "             A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                    "             INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = C.Fin_AR_SubCategory_Code " & _
                    "             INNER JOIN M_AR_MainCategory D WITH (NOLOCK) ON C.Fin_AR_MainCategory_Code = D.Fin_AR_MainCategory_Code " & _
                    "        WHERE Fin_AR_Disposal_Code = '" & Replace(sFinCode, "'", "''") & "' " & _
                    "        UNION ALL " & _
                    "        SELECT FiscalMonth, Fin_AR_AssetType_Code, E.Fin_AR_MainCategory_Code, D.Fin_AR_SubCategory_Code, C.Fin_AR_Item_Code, " & _
                    "               B.Fin_AR_CAItem_Code, Remarks, Clawback, A.IsDisposalItem " & _
                    "        FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                    "             A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code " & _
                    "             INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code " & _
                    "             INNER JOIN M_AR_SubCategory D WITH (NOLOCK) ON C.Fin_AR_SubCategory_Code = D.Fin_AR_SubCategory_Code " & _
                    "             INNER JOIN M_AR_MainCategory E WITH (NOLOCK) ON D.Fin_AR_MainCategory_Code = E.Fin_AR_MainCategory_Code " & _
                    "        WHERE Fin_AR_Disposal_Code = '" & Replace(sFinCode, "'", "''") & "' " & _
                    "    ) SELECT * FROM tblTemp"

            ' The result replaces the empty DataSet created above.
            dstReturned = clsConnection.gf_ExecuteDataset(sSQL)

            With dstReturned
                If .Tables.Count > 0 Then
                    dtbReturnedTable = .Tables(0)
                    With dtbReturnedTable
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                            cboAssetType.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            ' The main category list is rebuilt from the asset type just selected
                            ' before the main category value is chosen. Selecting first would
                            ' search a stale or empty list.
                            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            ' The same dependency applies here: the sub-category list comes from
                            ' the main category selection.
                            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            ' The asset item list depends on both the sub-category and the filter
                            ' checkbox, so both must be set before this call.
                            pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
                            cboAssetItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Item_Code")), "Fin_AR_Item_Code")
                            ' The CA item list is built from the selected asset item. A direct
                            ' asset-item disposal then selects CA item 0 from the first query
                            ' branch.
                            pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                            cboCAItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_CAItem_Code")), "Fin_AR_CAItem_Code")
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0)("Remarks"))
                            chkClawback.Checked = clsExtended.IsDBBitNull(.Rows(0)("Clawback"))
                            chkClassDisposalItem.Checked = clsExtended.IsDBBitNull(.Rows(0)("IsDisposalItem"))
                        End If
                    End With
                End If
            End With

            ' Detail rows are split by DataType. Qualifying rows carry the TWDV, notional
            ' allowance and FL creditor figures; non-qualifying rows supply only proceeds, cost
            ' and accumulated depreciation.
            sSQL = "SELECT DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor " & _
                   "FROM Trx_AR_Disposal_Detail WITH (NOLOCK) WHERE Fin_AR_Disposal_Code = '" & Replace(sFinCode, "'", "''") & "'"

            ' The header DataSet is released before the variable is reused for the detail query.
            dstReturned.Dispose()

            dstReturned = clsConnection.gf_ExecuteDataset(sSQL)
            With dstReturned
                If .Tables.Count > 0 Then
                    dtbReturnedTable = .Tables(0)
                    With dtbReturnedTable
                        If .Rows.Count > 0 Then
                            ' Rows with any other DataType are ignored. If two rows share a type,
                            ' the later row overwrites the boxes.
                            For i = 0 To .Rows.Count - 1
                                If .Rows(i)("DataType") = "NONQUALIFYING" Then
                                    txtDisposalProceedNonQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("DisposalProceed")), False)
                                    txtCostNonQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("Cost")), False)
                                    txtADNonQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("AccumulatedDepreciation")), False)
                                ElseIf .Rows(i)("DataType") = "QUALIFYING" Then
                                    txtDisposalProceedQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("DisposalProceed")), False)
                                    txtCostQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("Cost")), False)
                                    txtADQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("AccumulatedDepreciation")), False)
                                    txtTWDV.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("TWDV")), False)
                                    txtNotionalAllowance.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("NotionAllowance")), False)
                                    txtFLCreditor.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("FLCreditor")), False)
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' Success is reported whether or not any rows were found.
            gf_RetrieveRecord = True

        Catch ex As Exception
            ' Any exception from either query or from filling a control lands here. Controls
            ' already filled before the failure keep their new values.
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the disposal code for the current company and year, the given fiscal month and the
    ''' selected item. The code is passed back through sFinCode, which is empty when nothing
    ''' matches.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef sTypeOFFinance As String, _
                                      ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboCAItem As DrateTix.FMerge_LookUp) As Boolean

        Try
            Dim sSQL As String
            Dim dtbReturnedTable As DataTable
            Dim dstReturned As DataSet

            ' The result is set to True up front, so only the Catch path reports failure; finding
            ' no record still counts as success.
            gf_RetrieveRecord = True
            dstReturned = New DataSet

            ' Cleared first so the caller can detect "no record" by an empty code rather than a
            ' leftover value.
            sFinCode = ""

            ' The company and year come from the globals gCompanyID and gCurrentYear, with quotes
            ' doubled like the month.
            sSQL = "SELECT Fin_AR_Disposal_Code FROM Trx_AR_Disposal_Main WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "'"

            ' For "FINTYPE2" the search uses the CA item code from cboCAItem; any other finance
            ' type, including an empty one, searches on the asset item code from cboAssetItem
            ' instead.
            If sTypeOFFinance = "FINTYPE2" Then
                sSQL = sSQL & " AND Fin_AR_CAItem_Code = '" & Replace(cboCAItem.Text("Fin_AR_CAItem_Code"), "'", "''") & "'"
            Else
                sSQL = sSQL & " AND Fin_AR_Item_Code = '" & Replace(cboAssetItem.Text("Fin_AR_Item_Code"), "'", "''") & "'"
            End If

            dstReturned = clsConnection.gf_ExecuteDataset(sSQL)

            With dstReturned
                If .Tables.Count > 0 Then
                    dtbReturnedTable = .Tables(0)
                    With dtbReturnedTable
                        If .Rows.Count > 0 Then
                            ' If several disposals match, only the first returned row's code is
                            ' used.
                            sFinCode = .Rows(0)("Fin_AR_Disposal_Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

End Class
