' Backs the asset disposal screen. It loads the disposal summary grid and the lookup setup, fills
' linked fields when an asset item or CA item is picked, and validates a disposal entry before it
' is saved. The working methods are overloads that take form controls ByRef and write into them
' directly. Every query is scoped by the global gCompanyID, and most are also scoped by
' gCurrentYear. The second overload returns the financing type code through sTypeOFFinance. The
' main gf_Validate overload then branches on that code ("FINTYPE2" for CA items, "FINTYPE3" for
' asset items), so the item lookup must run before validation.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports DrateTix

#End Region

Partial Public Class clsTrxARDisposal
    Inherits clsData

#Region " Declaration "

    ''' <summary>
    ''' Used by the second gf_IntializeForm overload to reload the main category and sub category
    ''' lookups from their parent selection.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private pclsTrxAREntry As New clsTrxAREntry
    Private pclsTrxARCAEntry As New clsTrxARCAEntry

#End Region

#Region " Override Functions "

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

#Region " User Defined Functions "

    ''' <summary>
    ''' Fills the summary grid with this company's disposals for the current fiscal year, then
    ''' prepares the period controls and the asset type lookup.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                                                ByRef txtYear As DrateTix.FMerge_TextBox, _
                                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                                ByRef lblPeriod As Label, _
                                                ByRef cboAssetType As DrateTix.FMerge_LookUp) As Boolean
        Try
            ' The first half of the union takes disposals linked directly to an asset item and
            ' leaves the CA columns blank. The second half takes disposals linked to a CA item and
            ' reaches the asset item through that CA item. UNION ALL keeps a disposal row in both
            ' halves if both of its codes join. FiscalMonth is cast for sorting, so month 2 sorts
            ' before month 10 instead of after it as text would.
            Dim qstrRetrieve As String = ";WITH tblTemp(Fin_AR_Disposal_Code, AssetItemCode, AssetItem, CAItemCode, CAItem, FinanceType, FiscalMonth) " & _
                                        "AS " & _
                                        "    ( " & _
                                        "        SELECT Fin_AR_Disposal_Code, Code, B.Description, '', '', C.Description, FiscalMonth " & _
                                        "        FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                                        "             A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                                        "             INNER JOIN M_SystemParameter C WITH (NOLOCK) ON B.TypeOfFinancingCode = ParameterID " & _
                                        "        WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                                        "              ParameterType ='FINANCINGTYPE' " & _
                                        "        UNION ALL " & _
                                        "        SELECT Fin_AR_Disposal_Code, C.Code, C.Description, B.Code, B.Description, D.Description, FiscalMonth " & _
                                        "        FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                                        "             A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code " & _
                                        "             INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code " & _
                                        "             INNER JOIN M_SystemParameter D WITH (NOLOCK) ON TypeOfFinancingCode = ParameterID " & _
                                        "        WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                                        "              ParameterType ='FINANCINGTYPE' " & _
                                        "    ) " & _
                                        "SELECT * FROM tblTemp ORDER BY CAST(FiscalMonth as int), AssetItemCode, CAItemCode"

            ' The grid binds to the first table of the result. The column names used below must
            ' match the CTE's column list.
            Dim dsDefault As DataSet = clsConnection.gf_ExecuteDataset(qstrRetrieve)
            With dgvSummary
                With .dgvData
                    .DataSource = dsDefault.Tables(0)
                    .Refresh()

                    ' The key column is hidden rather than dropped, so it stays in the bound table
                    ' alongside the visible columns.
                    .Columns("Fin_AR_Disposal_Code").Visible = False

                    ' A column that is missing by this name returns Nothing here, and the
                    ' resulting exception goes to the error handler below.
                    .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                    .Columns("AssetItemCode").Width = 120
                    .Columns("AssetItem").HeaderText = "Asset Item Description"
                    .Columns("AssetItem").Width = 150
                    .Columns("CAItemCode").HeaderText = "CA Item Code"
                    .Columns("CAItemCode").Width = 120
                    .Columns("CAItem").HeaderText = "CA Item Description"
                    .Columns("CAItem").Width = 150
                    .Columns("FinanceType").HeaderText = "Type Of Financing"
                    .Columns("FinanceType").Width = 120
                    .Columns("FiscalMonth").HeaderText = "Period"
                    .Columns("FiscalMonth").Width = 85

                End With
            End With

            'to intialize form field(General)
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            ' The lookup is given its query in parts, filtered to the current company and ordered
            ' by code, and returns the Description column.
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
    ''' Looks up the selected asset item's asset type, categories and financing type. When
    ''' chkFilterOption is checked, it also fills the three category lookups from those values. If
    ''' no row matches, nothing is changed and sTypeOFFinance keeps whatever value it had before.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                              ByRef chkFilterOption As System.Windows.Forms.CheckBox, _
                              ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                              ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                              ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                              ByRef sTypeOFFinance As String, _
                              ByRef txtTypeFinance As DrateTix.FMerge_TextBox) As Boolean

        Try
            Dim dsDefault As DataSet
            Dim qstrRetrieve As String
            dsDefault = New DataSet
            'query for  AR
            qstrRetrieve = "SELECT Fin_AR_AssetType_Code, B.Fin_AR_MainCategory_Code, A.Fin_AR_SubCategory_Code, TypeOfFinancingCode, " & _
                            "       D.Description AS TypeFinance " & _
                            "FROM M_AR_AssetItem A WITH (NOLOCK) INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code " & _
                            "     INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code " & _
                            "     INNER JOIN M_SystemParameter D WITH (NOLOCK) ON TypeOfFinancingCode = ParameterID" & _
                            " WHERE A.CompanyID = '" & gCompanyID & "' AND ParameterType ='FINANCINGTYPE' AND " & _
                            "      Fin_AR_Item_Code = '" & Replace(cboAssetItem.Text("Fin_AR_Item_Code"), "'", "''") & "'"

            ' The sub category supplies the main category code, and the parameter join supplies
            ' the financing description. Single quotes in the item code are doubled so the value
            ' stays inside its SQL string literal.
            dsDefault = clsConnection.gf_ExecuteDataset(qstrRetrieve)

            With dsDefault
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' The cascade order matters: each child list is reloaded from its
                            ' parent before its value is selected, because selecting first would
                            ' search the old list.
                            If chkFilterOption.Checked = True Then
                                'Asset type
                                cboAssetType.ReturnID(CStr(.Rows(0)("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                                'Main Category
                                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                                ' Selecting the main category only works after gf_MainCat has
                                ' reloaded this list for the asset type chosen just above.
                                cboMainCat.ReturnID(CStr(.Rows(0)("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                                'Sub Category
                                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                                cboSubCat.ReturnID(CStr(.Rows(0)("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            End If

                            'Type Of Financing Code
                            sTypeOFFinance = CType(.Rows(0)("TypeOfFinancingCode"), String)
                            ' The description is only displayed; the code stored in sTypeOFFinance
                            ' is the value that gf_Validate tests.
                            txtTypeFinance.Text = CStr(.Rows(0)("TypeFinance"))

                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function


    ''' <summary>
    ''' Shows the purchase date of the selected CA item, using SQL Server style 106 (day,
    ''' abbreviated month, four-digit year) trimmed of padding. Any exception is discarded without
    ''' calling the error handler.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                  ByRef txtDatePurchase As DrateTix.FMerge_TextBox) As Boolean
        'Added New parameter to get Date of Purchase

        Try
            Dim dsDefault As DataSet
            Dim qstrRetrieve As String
            dsDefault = New DataSet
            'query for  AR
            qstrRetrieve = "SELECT RTRIM(LTRIM(CONVERT(CHAR(25), DateOfPurchase, 106))) AS DateOfPurchase " & _
                           "FROM M_AR_CAItem WITH (NOLOCK) " & _
                           "WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_CAItem_Code = '" & Replace(cboCAItem.Text("Fin_AR_CAItem_Code"), "'", "''") & "'"

            dsDefault = clsConnection.gf_ExecuteDataset(qstrRetrieve)

            With dsDefault
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A NULL DateOfPurchase makes CStr throw on DBNull; the empty Catch
                            ' then leaves the text box unchanged.
                            txtDatePurchase.Text = CStr(.Rows(0)("DateOfPurchase"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
        End Try

    End Function

    'to validate with capital allowance claimed field 
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                    ByRef chkFilterOption As CheckBox, _
                                    ByRef cboPeriod As FMerge_LookUp, _
                                    ByRef cboType As FMerge_LookUp, ByRef cboMainCat As FMerge_LookUp, _
                                    ByRef cboSubCat As FMerge_LookUp, _
                                    ByRef cboAssetItem As FMerge_LookUp, ByRef cboCAItem As FMerge_LookUp, _
                                    ByRef txtADQualifying As FMerge_NumberBox, _
                                    ByRef txtCostQualifying As FMerge_NumberBox, ByRef txtADNonQualifying As FMerge_NumberBox, ByRef txtCostNonQualifying As FMerge_NumberBox, _
                                    ByRef sTypeOFFinance As String, _
                                    ByRef txtTWDV As FMerge_NumberBox, ByRef txtCapitalAllowanceClaimed As FMerge_NumberBox, _
                                    ByRef txtFLCreditor As FMerge_NumberBox, ByRef txtCostTotal As FMerge_NumberBox) As Boolean
        ' Each check marks its control and returns False at once, so at most one failing check is
        ' reported per call. The order is: period, categories, item, duplicate disposal, cost
        ' rules, then limits drawn from stored balances.
        Dim bValid As Boolean = True
        Try
            ' The FINTYPE2 cost and TWDV errors further down go to My.Forms.mdiMain.ErrorProvider,
            ' so this Clear resets them only when the caller passes that same provider.
            ErrorProvider.Clear()
            Dim dsDefault As DataSet
            dsDefault = New DataSet
            ' Stays 0 until ps_retrieveCurrentPeriodQualiAndNon sets it; the qualifying cost check
            ' compares against whatever value it then holds.
            Dim dCostAllowed As Double
            'For checking Entry
            Dim sCAItemCode As String = ""
            ' These codes remain empty unless set below; sCAItemCode is filled only for FINTYPE2.
            Dim sAssetItemCode As String = ""
            Dim sSQLStmt As String = ""

            'Checking Period
            If gTransactionYearType <> "YEAR" Then
                ' A period is required only when the transaction year type is not "YEAR". The
                ' duplicate query still reads the period's FiscalMonth in every mode.
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    bValid = False
                    Return bValid
                End If
            End If

            ' When the filter option is checked, the category fields were filled from the asset
            ' item, so they are not required here.
            If chkFilterOption.Checked = False Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                    bValid = False
                    Return bValid

                ElseIf cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                    bValid = False
                    Return bValid

                ElseIf cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, clsError.resourcesError.GetString("InvalidSubCatDesc"))
                    bValid = False
                    Return bValid
                End If
            End If


            'This validation is only for restricting user to enter another ca item price for non-qualifying item 
            'because we don't have entry for non-qualifying item at Capital Allowance Entry form
            'so user must enter non-qualifying item price at Asset Disposal form.

            'For Asset Item

            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                bValid = False
                Return bValid

            Else
                ' Stores the item's code column rather than its displayed text; the later balance
                ' lookups use this code.
                sAssetItemCode = cboAssetItem.Text("Fin_AR_Item_Code")
            End If


            'For CA Item - Profit & Loss or Creditor
            If sTypeOFFinance = "FINTYPE2" Then
                ' A CA item is required only for FINTYPE2. For other financing types sCAItemCode
                ' stays empty.
                If cboCAItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidCAItemDesc"))
                    bValid = False
                    Return bValid
                Else
                    sCAItemCode = cboCAItem.Text("Fin_AR_CAItem_Code")
                End If

            End If


            'This validation is to prevent the duplicate records.
            sSQLStmt = "SELECT * FROM Trx_AR_Disposal_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND " & _
                        "FiscalYear = '" & gCurrentYear & "' AND " & _
                        "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "'"

            ' The duplicate key is company, year and month, plus the CA item for FINTYPE2 or the
            ' asset item for FINTYPE3. For any other type, any disposal in the same month counts
            ' as a duplicate.
            If sTypeOFFinance = "FINTYPE2" Then
                sSQLStmt += " AND Fin_AR_CAItem_Code = '" & Replace(cboCAItem.Text("Fin_AR_CAItem_Code"), "'", "''") & "'"
            End If

            If sTypeOFFinance = "FINTYPE3" Then
                sSQLStmt += " AND Fin_AR_Item_Code = '" & Replace(cboAssetItem.Text("Fin_AR_Item_Code"), "'", "''") & "'"
            End If

            ' When editing an existing disposal, that record is excluded so it does not match
            ' itself. A new entry passes an empty code and is checked against every row.
            If sFinCode <> "" Then
                sSQLStmt += " AND Fin_AR_Disposal_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dsDefault = clsConnection.gf_ExecuteDataset(sSQLStmt)

            With dsDefault
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The marker goes on the control that identifies the clash. If none of
                            ' these branches applies, no control is marked, but validation still
                            ' fails.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            If sTypeOFFinance = "FINTYPE2" Then
                                ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            If sTypeOFFinance = "FINTYPE3" Then
                                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            bValid = False
                            Return bValid

                        End If
                    End With
                End If
            End With

            'To Check Validation According To Balance B/F
            If gf_Validate(ErrorProvider, txtCostQualifying, txtCostNonQualifying, txtCostTotal) = False Then
                ' Reached when the short overload fails. That overload clears the provider again
                ' and checks that the costs are non-zero and not negative.
                bValid = False
                Return bValid
            End If

            ' Accumulated depreciation cannot exceed the matching cost. For example, AD 1,200
            ' against a qualifying cost of 1,000 fails, while AD 1,000 passes.
            If clsExtended.IsDBNumberNull(txtADQualifying.Text) > clsExtended.IsDBNumberNull(txtCostQualifying.Text) Then
                ErrorProvider.SetError(txtADQualifying, clsError.resourcesError.GetString("InvalidValue"))
                bValid = False
                Return bValid
            End If

            If clsExtended.IsDBNumberNull(txtADNonQualifying.Text) > clsExtended.IsDBNumberNull(txtCostNonQualifying.Text) Then
                ErrorProvider.SetError(txtADNonQualifying, clsError.resourcesError.GetString("InvalidValue"))
                bValid = False
                Return bValid
            End If

            If sTypeOFFinance = "FINTYPE3" Then
                ' For asset-item financing, the creditor amount is capped by the qualifying cost.
                If clsExtended.IsDBNumberNull(txtFLCreditor.Text) > clsExtended.IsDBNumberNull(txtCostQualifying.Text) Then
                    ErrorProvider.SetError(txtFLCreditor, clsError.resourcesError.GetString("InvalidFLCrs"))
                    bValid = False
                    Return bValid
                End If
            End If

            'To Check Validation According To Current Period Qualifying And Non-Qualifying
            ps_retrieveCurrentPeriodQualiAndNon(sTypeOFFinance, sAssetItemCode, sCAItemCode, _
            cboPeriod.Text("FiscalMonth"), dCostAllowed)

            ' The qualifying cost may not exceed the allowed amount for this item and period. If
            ' dCostAllowed is still 0, any positive qualifying cost fails this check.
            If clsExtended.IsDBNumberNull(txtCostQualifying.Text) > dCostAllowed Then
                ErrorProvider.SetError(txtCostQualifying, clsError.resourcesError.GetString("RestrictDisposalToCost"))
                bValid = False
                Return bValid
            End If

            'For CA Item - Profit & Loss or Creditor
            If sTypeOFFinance = "FINTYPE2" Then
                ' A negative capital allowance claimed is rejected. Zero is allowed.
                If clsExtended.IsDBNumberNull(txtCapitalAllowanceClaimed.Text) < 0 Then
                    ErrorProvider.SetError(txtCapitalAllowanceClaimed, clsError.resourcesError.GetString("NegValueValidation4"))
                    bValid = False
                    Return bValid
                End If


                Dim dCost As Double
                Dim dTWDV As Double
                ' Fetches the CA item's cost and TWDV for the selected month, which serve as the
                ' upper limits for the two checks below.
                ps_RetrieveValidatedCAAmt(sCAItemCode, cboPeriod.Text("FiscalMonth"), dTWDV, dCost)

                ' For example, a qualifying cost of 5,000 against a stored CA cost of 4,000 fails.
                ' These errors are set on the main form's provider, not the one passed in.
                If clsExtended.IsDBNumberNull(txtCostQualifying.Text) > dCost Then
                    My.Forms.mdiMain.ErrorProvider.SetError(txtCostQualifying, clsError.resourcesError.GetString("RestrictDisposalToCostCA"))
                    bValid = False
                    Return bValid
                End If

                ' The TWDV entered cannot exceed the TWDV retrieved for this CA item.
                If clsExtended.IsDBNumberNull(txtTWDV.Text) > dTWDV Then
                    My.Forms.mdiMain.ErrorProvider.SetError(txtTWDV, clsError.resourcesError.GetString("RestrictTWDVToBalCF"))
                    bValid = False
                    Return bValid
                End If

            End If
            'For Asset Item
            If sTypeOFFinance = "FINTYPE3" Then
            End If

        Catch ex As Exception
            ' Any exception is reported through the error handler and makes validation fail.
            gclsError.gf_ErrorHandler(ex, False)
            bValid = False
        End Try

        Return bValid

    End Function

    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                   ByRef txtCostQualifying As FMerge_NumberBox, ByRef txtCostNonQualifying As FMerge_NumberBox, _
                                   ByRef txtCostTotal As FMerge_NumberBox) As Boolean
        'For Asset Disposal
        Dim bValid As Boolean = True
        ' Checks the disposal cost fields on their own. It is called from the main overload but
        ' can also be used by itself.
        Try
            ' Clears only the provider passed in. The errors set below go to the main form's
            ' provider instead.
            ErrorProvider.Clear()

            'To Check Disposal Cost-Q, Non-Q,and Total Cost
            If clsExtended.IsDBNumberNull(txtCostQualifying.Text) = 0 And clsExtended.IsDBNumberNull(txtCostNonQualifying.Text) = 0 Then
                ' Both costs zero fails the check. For example, qualifying 0 with non-qualifying
                ' 500 passes it.
                My.Forms.mdiMain.ErrorProvider.SetError(txtCostTotal, clsError.resourcesError.GetString("DisposalCostQualiNon"))
                bValid = False
                Return bValid
            End If

            If clsExtended.IsDBNumberNull(txtCostTotal.Text) < 0 Then
                ' A total below zero is rejected even when both parts are non-zero.
                My.Forms.mdiMain.ErrorProvider.SetError(txtCostTotal, clsError.resourcesError.GetString("DispTotalCost"))
                bValid = False
                Return bValid
            End If

            If clsExtended.IsDBNumberNull(txtCostQualifying.Text) < 0 Then
                ' A negative qualifying cost is flagged, with the marker shown on the total box.
                My.Forms.mdiMain.ErrorProvider.SetError(txtCostTotal, clsError.resourcesError.GetString("DispQualiCost"))
                bValid = False
                Return bValid
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            bValid = False
        End Try

        Return bValid

    End Function

#End Region

End Class
