Imports System.Data.SqlClient

''' <summary>
''' Maintains hire-purchase entries in Trx_AR_HPEntry_Main, one header per company, fiscal year,
''' period and CA item, each with a QUALIFYING and a NONQUALIFYING detail row. It fills the summary
''' grid and lookups, validates form input, saves or deletes entries inside a connection-level
''' transaction, and reloads an entry into the form's cascading lookups and amount boxes. Every
''' query is scoped by the globals gCompanyID and gCurrentYear, and all database work goes through
''' clsConnection, whose open transaction is shared between methods. The form is expected to call
''' gf_Validate before gf_SaveRecord; gf_Validate calls ps_retrieveToCFQualiAndNon to total the
''' carry-forward checked against the asset item's threshold. gf_SaveRecord calls gf_DeleteRecord
''' with bAll False, so the old detail rows are removed inside the save's own transaction before new
''' ones are written.
''' </summary>
Public Class clsTrxARHirePurchase : Inherits clsData

#Region "Class Object"


    ''' <summary>
    ''' Used only by the control-based gf_RetrieveRecord overload, to reload the main and sub
    ''' category lists after an entry's asset type and main category are chosen.
    ''' </summary>
    Dim pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Reloads the asset item list from the selected sub category and filter checkbox when an
    ''' existing entry is shown.
    ''' </summary>
    Dim pclsMARCAItem As New clsMARCAItem
    ''' <summary>
    ''' Reloads the CA item list from the selected asset item when an existing entry is shown.
    ''' </summary>
    Dim pclsTrxARCAEntry As New clsTrxARCAEntry

#End Region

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

#Region "Custom Function"

    ''' <summary>
    ''' Binds the summary grid to every entry of the current company and year, sets up the period
    ''' controls, and configures the asset type lookup's query pieces.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                      ByRef txtYear As DrateTix.FMerge_TextBox, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef lblPeriod As Label, _
                                      ByRef cboAssetType As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim sSQL As String
            Dim ds As DataSet
            ' Casting FiscalMonth to int makes periods sort by number rather than as text, so
            ' period 10 comes after 9 instead of between 1 and 2; ties are then ordered by asset
            ' item code and CA item code.
            sSQL = "SELECT Fin_AR_HPEntry_Code, C.Code AS AssetItemCode, C.Description AS AssetItem, " & _
                    "B.Code, B.Description, FiscalMonth FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code " & _
                    "     INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code " & _
                    "WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' " & _
                    "ORDER BY CAST(FiscalMonth AS int), C.Code, B.Code"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()
                ' The entry code column stays in the bound table and is only hidden, so the grid's
                ' rows still carry each entry's key.
                .Columns("Fin_AR_HPEntry_Code").Visible = False
                .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                .Columns("AssetItemCode").Width = 100
                .Columns("AssetItem").HeaderText = "Asset Item Description"
                .Columns("AssetItem").Width = 200

                ' Code and Description come from M_AR_CAItem (alias B), while the AssetItem
                ' columns come from M_AR_AssetItem (alias C).
                .Columns("Code").HeaderText = "CA Item Code"
                .Columns("Code").Width = 100
                .Columns("Description").HeaderText = "CA Item Description"
                .Columns("Description").Width = 200
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With
            ' Year box, period lookup and period label are set up by the shared AR helper rather
            ' than here.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            ' The lookup builds its list from the query, WHERE and ORDER BY parts given here,
            ' limited to the current company and ordered by code, and returns the Description
            ' column as its value.
            With cboAssetType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
        Catch ex As Exception
            ' Errors go to the shared handler with the flag True.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks the form in a fixed order and stops at the first rule that fails, through Exit Try:
    ''' period, the three category lookups, asset item, CA item, duplicate entry, then the
    ''' carry-forward threshold. Returns True only if every check passes, and False on any failure
    ''' or exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef chkFilterOption As CheckBox, _
                                    ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                    ByRef cboType As DrateTix.FMerge_LookUp, _
                                    ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                    ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                    ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                    ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                    ByRef txtPrincipleQualifying As DrateTix.FMerge_NumberBox) As Boolean
        Dim blnValid As Boolean
        Try
            Dim blnIsCFRestricted As Boolean
            Dim dThresholdAmount As Double
            Dim dCFQualifying As Double
            blnValid = True
            Dim sSQL As String
            ' Clears marks from the previous validation so that only the rule that fails this time
            ' is flagged.
            ErrorProvider.Clear()
            Dim ds As New DataSet
            Dim sFin_AR_Item_Code As String = ""
            Dim sFin_AR_CAItem_Code As String = ""
            ' A period is required only when the transaction year type is not "YEAR".
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    blnValid = False
                    Exit Try
                End If
            End If
            ' When the filter option is ticked, the asset type, main category and sub category
            ' checks are skipped entirely. The asset item and CA item are still required either
            ' way.
            If chkFilterOption.Checked <> True Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                    blnValid = False
                    Exit Try
                ElseIf cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                    blnValid = False
                    Exit Try
                ElseIf cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, clsError.resourcesError.GetString("InvalidSubCatDesc"))
                    blnValid = False
                    Exit Try
                End If
            End If
            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                blnValid = False
                Exit Try
            Else
                ' The item code read here drives the threshold lookup and the carry-forward total
                ' further down.
                sFin_AR_Item_Code = cboAssetItem.Text("Fin_AR_Item_Code")
            End If
            If cboCAItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidCAItemDesc"))
                blnValid = False
                Exit Try
            Else
                ' The CA item code is the duplicate key, together with company, year and period.
                sFin_AR_CAItem_Code = cboCAItem.Text("Fin_AR_CAItem_Code")
            End If

            ' validates if asset item is already exists
            sSQL = "SELECT * FROM Trx_AR_HPEntry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                      "      FiscalMonth = '" & cboPeriod.Text("FiscalMonth") & "' AND Fin_AR_CAItem_Code = '" & sFin_AR_CAItem_Code & "'"
            If sFinCode <> "" Then
                sSQL = sSQL & " AND  Fin_AR_HPEntry_Code <> '" & sFinCode & "'"
            End If
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' In YEAR mode the period is not user-chosen, so only the CA item
                            ' lookup is flagged; otherwise both the period and the CA item are
                            ' marked.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboCAItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            blnValid = False
                            Exit Try
                        End If
                    End With

                End If
            End With

            ' validates if CF exceeds the threshold amount if restrict carryforward is configured as "YES" at asset item level for 'Qualifying'
            sSQL = "SELECT RestrictCarryForward, ThresholdAmount FROM M_AR_AssetItem WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            blnIsCFRestricted = clsExtended.IsDBBitNull(.Rows(0).Item("RestrictCarryForward"))
                            dThresholdAmount = clsExtended.IsDBNumberNull(.Rows(0).Item("ThresholdAmount"))
                        End If
                    End With
                End If
            End With

            ' Example: entered qualifying principal 30,000 plus carry-forward 80,000 gives
            ' 110,000, which is above a threshold of 100,000, so validation fails. A total exactly
            ' equal to the threshold passes, because the comparison is strict.
            If blnIsCFRestricted = True Then
                ' dCFQualifying is filled through the ByRef argument; if that routine hits an
                ' exception it stays 0, and only the entered amount is compared.
                ps_retrieveToCFQualiAndNon(sFin_AR_CAItem_Code, sFin_AR_Item_Code, cboPeriod.Text("FiscalMonth"), dCFQualifying)
                If clsExtended.IsDBNumberNull(txtPrincipleQualifying.Text) + dCFQualifying > dThresholdAmount Then
                    mdiMain.ErrorProvider.SetError(txtPrincipleQualifying, clsError.resourcesError.GetString("RestrictQualiCFToThreshold"))
                    mdiMain.ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("RestrictQualiCFToThreshold"))
                    blnValid = False
                    Exit Try
                End If
            End If
        Catch ex As Exception
            ' The flag False is passed to the handler here, unlike the True used by the save and
            ' delete routines; any exception also makes validation fail.
            gclsError.gf_ErrorHandler(ex, False)
            blnValid = False
        End Try
        Return blnValid
    End Function

    ''' <summary>
    ''' Computes the asset item's QUALIFYING carry-forward into the ByRef dTotalCarryForward from
    ''' eight summed queries, plus one more for the given period and CA item that is subtracted at
    ''' the end. All queries but that one are filtered by asset item, so they cover every CA item
    ''' under it.
    ''' </summary>
    Private Sub ps_retrieveToCFQualiAndNon(ByRef sFin_AR_CAItem_Code As String, ByRef sFin_AR_Item_Code As String, _
                                           ByRef sFiscalMonth As String, ByRef dTotalCarryForward As Double)
        Try
            Dim ds As New DataSet
            Dim sSQL As String
            ' The prior-year figures below all come from this year combined with the fixed
            ' FiscalMonth value 99.
            Dim sPreviousFinancialYear As String = clsExtended.retrievePreviousFinancialYear()
            Dim dCFAmount As Double = 0
            Dim dCurrentAmount As Double = 0
            Dim dTransferAmount As Double = 0
            Dim dClosingAmount As Double = 0
            Dim dAddAdjAmount As Double = 0
            ' Reset up front, because the total is assigned only at the very end; if any query
            ' throws, the caller receives 0.
            dTotalCarryForward = 0

            ' getting current year total purchase (qualifying amount)
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                    "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_CAItem_Code = '" & sFin_AR_CAItem_Code & "' AND " & _
                    "      DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' SUM over no rows still returns a single row, and ISNULL turns its
                            ' NULL into 0, so an empty result adds 0.
                            dCFAmount = dCFAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            ' getting CA entry (uploading, historical adjustment and max period addition)
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dCurrentAmount = dCurrentAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            ' getting from CA Transfer
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTransferAmount = dTransferAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                        End If
                    End With
                End If
            End With
            ' Transfers into the item are joined on the destination CA item, so a transfer between
            ' two CA items of the same asset item nets to zero across these two queries.
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dTransferAmount = dTransferAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                        End If
                    End With
                End If
            End With

            ' get from Disposal
            sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dClosingAmount = dClosingAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("Cost"))
                        End If
                    End With
                End If
            End With

            ' re-compute the history items
            ' getting FY CA entry
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                    "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                    "WHERE FiscalYear = '" & sPreviousFinancialYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                    "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                    "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' get current year CA entry
            sSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                    "       ISNULL(SUM(ISNULL(Addition,0)),0) + ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount FROM Trx_AR_Entry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                    "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                    "      CAST(FiscalMonth AS int) = '" & clsExtended.retrieveMaxPeriod("") & "' AND " & _
                    "      CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                    "      DataType ='QUALIFYING' AND CodeType='CSR'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("QualifyingAmount"))
                        End If
                    End With
                End If
            End With

            ' getting from Previous Fin year
            sSQL = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sPreviousFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                    "      Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("PrincipleAmt"))
                        End If
                    End With
                End If
            End With

            ' getting from CA Transfer
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sPreviousFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                    "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                    "      DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                        End If
                    End With
                End If
            End With
            sSQL = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt FROM Trx_AR_Transfer_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sPreviousFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                    "      A.CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                    "      DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("CVAmt"))
                        End If
                    End With
                End If
            End With

            ' getting from Disposal
            sSQL = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost FROM Trx_AR_Disposal_Main A WITH (NOLOCK) " & _
                    "INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                    "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                    "WHERE FiscalYear = '" & sPreviousFinancialYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                    "      A.CompanyID = '" & gCompanyID & "' AND C.Fin_AR_Item_Code = '" & sFin_AR_Item_Code & "' AND " & _
                    "      DataType = 'QUALIFYING'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dAddAdjAmount = dAddAdjAmount + clsExtended.IsDBNumberNull(.Rows(0).Item("Cost"))
                        End If
                    End With
                End If
            End With

            ' total = current year amount + disposal amount + transfer amount + add/adj amount - current period amount
            dTotalCarryForward = dCurrentAmount + dClosingAmount + dTransferAmount + dAddAdjAmount - dCFAmount
        Catch ex As Exception
            ' Exceptions are reported with the flag False; they are not rethrown.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' With bAll True, this deletes the whole entry in its own transaction: detail rows, audit row,
    ''' then header. With bAll False, it removes only the detail rows and opens no transaction, so
    ''' the work joins whatever transaction the caller already has open. An empty code does nothing
    ''' and leaves the function at its default False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        Try
            Dim sFiscalYear As String = ""
            Dim sFiscalMonth As String = ""
            Dim sCode As String = ""
            Dim sDescription As String = ""
            If sFinCode = "" Then
                Exit Try
            End If

            Dim sStoreProcedure As String
            Dim sParam As SqlParameter
            If bAll = True Then
                clsConnection.gf_BeginTrans()
            End If
            ' The string code goes into an Int parameter, and ADO.NET converts it when the command
            ' runs; a non-numeric code raises, and the Catch below handles it.
            sParam = New SqlParameter("@Fin_AR_HPEntry_Code", SqlDbType.Int)
            sParam.Value = sFinCode

            ' Detail rows go first, in both modes, so a full delete never leaves detail rows under
            ' a header that has been removed.
            sStoreProcedure = "Finproc_Trx_AR_HPEntry_DetailDelete"
            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sStoreProcedure, New SqlClient.SqlParameter() {sParam})

            If bAll = True Then
                ' Header data is read before the header is deleted, because the audit row needs
                ' its year, month, CA item code and description. That routine rethrows, so a
                ' failure here reaches the Catch and rolls back.
                Call gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)
                ' Perform audit trail for the deletion
                If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", True) Then
                    gf_DeleteRecord = False
                    clsConnection.gf_RollbackTrans()
                    Exit Try
                End If
                sStoreProcedure = "Finproc_Trx_AR_HPEntry_MainDelete"
                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sStoreProcedure, New SqlClient.SqlParameter() {sParam})
            End If
            If bAll = True Then
                clsConnection.gf_CommitTrans()
            End If
            Return True
        Catch ex As Exception
            ' The rollback happens only when this call owns the transaction. In bAll False mode
            ' the exception is handled here and False is returned, and the calling save rolls back
            ' its own transaction.
            If bAll = True Then
                clsConnection.gf_RollbackTrans()
            End If
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates the header, then writes both detail rows, all in one transaction. The
    ''' audit row is written before the header procedure runs, and any failure, whether audit,
    ''' detail delete, detail insert or an exception, rolls everything back.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                    ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                    ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                    ByRef txtPrincipleQualifying As DrateTix.FMerge_NumberBox, _
                                    ByRef txtPrincipleNonQualifying As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestSuspenseQuali As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestSuspenseNonQuali As DrateTix.FMerge_NumberBox, _
                                    ByRef sFormName As String) As Boolean
        Try
            Dim sStoreProcedure As String
            Dim sAction As String = ""
            Dim pCompanyID As SqlParameter
            Dim pFiscalYear As SqlParameter
            Dim pFiscalMonth As SqlParameter
            Dim pFin_AR_CAItem_Code As SqlParameter
            Dim pFin_AR_HPEntry_Code As SqlParameter
            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pFin_AR_CAItem_Code = New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            ' On insert this is an output parameter named for the returned code; on update it is
            ' replaced by an input parameter carrying the existing code.
            pFin_AR_HPEntry_Code = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' begin transaction
            clsConnection.gf_BeginTrans()

            ' save empty record
            If sFinCode = "" Then
                sStoreProcedure = "Finproc_Trx_AR_HPEntry_MainInsert"
                ' Output direction lets the insert procedure hand back the new header code, which
                ' is read after execution as the key for the detail rows.
                pFin_AR_HPEntry_Code.Direction = ParameterDirection.Output
                pFin_AR_HPEntry_Code.Value = ""
                pFin_AR_HPEntry_Code.Value = 0
                sAction = "Insert"
            Else
                sStoreProcedure = "Finproc_Trx_AR_HPEntry_MainUpdate"
                pFin_AR_HPEntry_Code = New SqlClient.SqlParameter("@Fin_AR_HPEntry_Code", SqlDbType.Int)
                pFin_AR_HPEntry_Code.Value = sFinCode
                ' Old detail rows are deleted inside this transaction before new ones are
                ' inserted, so an update always ends with exactly the two freshly written rows, or
                ' with the original rows if anything rolls back.
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    ' rollback transaction
                    clsConnection.gf_RollbackTrans()
                    Exit Try
                End If
                sAction = "Update"
            End If

            ' asigning value
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = gCurrentYear
            pFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            pFin_AR_CAItem_Code.Value = cboCAItem.Text("Fin_AR_CAItem_Code")

            ' Perform Audit Trail
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", _
                                        "", "", "", cboCAItem.Text("Code"), cboCAItem.Text, "", "", gCurrentYear, pFiscalMonth.Value, "", sAction, True) = False Then
                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Try
            End If
            ' The same five-parameter array is passed to both procedures; only the name and
            ' direction of the last parameter differ between insert and update.
            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sStoreProcedure, New SqlClient.SqlParameter() {pCompanyID, pFiscalYear, pFiscalMonth, pFin_AR_CAItem_Code, pFin_AR_HPEntry_Code})

            ' save detail
            If pf_SaveDetail(pFin_AR_HPEntry_Code.Value, txtPrincipleQualifying, txtPrincipleNonQualifying, _
                              txtInterestSuspenseQuali, txtInterestSuspenseNonQuali) = False Then
                ' rollback transaction for any database updates
                gf_SaveRecord = False
                clsConnection.gf_RollbackTrans()
                Exit Try
            End If

            ' commit transaction when all updates are successful
            clsConnection.gf_CommitTrans()
            Return True

        Catch ex As Exception
            ' rollback transaction
            gf_SaveRecord = False

            ' Any exception after BeginTrans lands here, so the transaction is always closed
            ' before the error is reported.
            clsConnection.gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes two rows for the header code, QUALIFYING then NONQUALIFYING, reusing the same
    ''' parameter objects and changing only their values on each pass. It catches its own errors and
    ''' returns False, leaving the rollback to gf_SaveRecord.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, _
                                    ByRef txtPrincipleQualifying As DrateTix.FMerge_NumberBox, _
                                    ByRef txtPrincipleNonQualifying As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestSuspenseQuali As DrateTix.FMerge_NumberBox, _
                                    ByRef txtInterestSuspenseNonQuali As DrateTix.FMerge_NumberBox) As Boolean
        Try
            pf_SaveDetail = True
            Dim sStoreProcedure As String = "Finproc_Trx_AR_HPEntry_DetailInsert"
            Dim pFin_AR_HPEntry_Code As SqlParameter
            Dim pDataType As SqlParameter
            Dim pPrincipleAmount As SqlParameter
            Dim pInterestSuspense As SqlParameter

            pFin_AR_HPEntry_Code = New SqlClient.SqlParameter("@Fin_AR_HPEntry_Code", SqlDbType.Int)
            pDataType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            pPrincipleAmount = New SqlClient.SqlParameter("@PrincipleAmt", SqlDbType.Decimal)
            pInterestSuspense = New SqlClient.SqlParameter("@InterestSuspenceAmt", SqlDbType.Decimal)

            ' One header code is shared by both rows, so it is set once, outside the loop.
            pFin_AR_HPEntry_Code.Value = sFinCode

            For intCount As Integer = 1 To 2
                Select Case intCount
                    Case 1
                        ' These DataType strings must match the literals that the carry-forward
                        ' sums and gf_RetrieveRecord filter on.
                        pDataType.Value = "QUALIFYING"
                        pPrincipleAmount.Value = clsExtended.IsDBNumberNull(txtPrincipleQualifying.Text)
                        pInterestSuspense.Value = clsExtended.IsDBNumberNull(txtInterestSuspenseQuali.Text)
                    Case 2
                        pDataType.Value = "NONQUALIFYING"
                        pPrincipleAmount.Value = clsExtended.IsDBNumberNull(txtPrincipleNonQualifying.Text)
                        pInterestSuspense.Value = clsExtended.IsDBNumberNull(txtInterestSuspenseNonQuali.Text)
                End Select
                ' Each pass executes the procedure once, so a successful call always adds exactly
                ' two detail rows.
                clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sStoreProcedure, New SqlClient.SqlParameter() {pFin_AR_HPEntry_Code, pDataType, pPrincipleAmount, pInterestSuspense})
            Next
        Catch ex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Fills the ByRef year, month, CA item code and description for one entry, for use in the
    ''' audit record. If no row matches, the caller's values are left as they were.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim sSQL As String

            ' ISNULL maps a header with no CA item to 0, so such a header matches only a CA item
            ' whose code is 0.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                    "INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                    "     ISNULL(A.Fin_AR_CAItem_Code,0) = B.Fin_AR_CAItem_Code " & _
                    "WHERE A.CompanyID = '" & gCompanyID & "' AND Fin_AR_HPEntry_Code = '" & sFinCode & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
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
            ' Rethrowing, rather than handling here, lets gf_DeleteRecord's Catch roll back its
            ' transaction.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads one entry into the form. The header query climbs CA item, asset item, sub category and
    ''' main category to recover every lookup's key, and the detail query fills the four amount
    ''' boxes.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                                      ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                      ByRef chkFilterOption As CheckBox, _
                                      ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                      ByRef txtPrincipleQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtPrincipleNonQualifying As DrateTix.FMerge_NumberBox, _
                                      ByRef txtInterestSuspenseQuali As DrateTix.FMerge_NumberBox, _
                                      ByRef txtInterestSuspenseNonQuali As DrateTix.FMerge_NumberBox) As Boolean
        Try
            Dim sSQL As String
            Dim ds As New DataSet
            sSQL = "SELECT FiscalMonth, Fin_AR_AssetType_Code, E.Fin_AR_MainCategory_Code, D.Fin_AR_SubCategory_Code, C.Fin_AR_Item_Code, " & _
                       "       B.Fin_AR_CAItem_Code FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) " & _
                       "INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = B.Fin_AR_CAItem_Code " & _
                       "     INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON B.Fin_AR_Item_Code = C.Fin_AR_Item_Code " & _
                       "     INNER JOIN M_AR_SubCategory D WITH (NOLOCK) ON C.Fin_AR_SubCategory_Code = D.Fin_AR_SubCategory_Code " & _
                       "     INNER JOIN M_AR_MainCategory E WITH (NOLOCK) ON D.Fin_AR_MainCategory_Code = E.Fin_AR_MainCategory_Code " & _
                       "WHERE Fin_AR_HPEntry_Code = '" & sFinCode & "'"

            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Lookups are set parent first. Each child list is reloaded from its
                            ' parent's selection before the child's saved key is selected, so the
                            ' key is looked up in the right list.
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboAssetType.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            ' The main category list depends on the asset type just selected, so
                            ' it must be rebuilt before the stored main category can be chosen.
                            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            ' The asset item list also depends on the filter checkbox as it
                            ' currently stands.
                            pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
                            cboAssetItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_Item_Code")), "Fin_AR_Item_Code")
                            pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                            cboCAItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_CAItem_Code")), "Fin_AR_CAItem_Code")
                        End If
                    End With
                End If
            End With

            ' Detail rows are matched by DataType. Rows of any other type are ignored, and if one
            ' type is missing, its two boxes keep whatever text they already held.
            sSQL = "SELECT DataType, PrincipleAmt, InterestSuspenceAmt FROM Trx_AR_HPEntry_Detail WITH (NOLOCK) WHERE Fin_AR_HPEntry_Code = '" & sFinCode & "'"
            ds.Dispose()
            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For intCount As Integer = 0 To .Rows.Count - 1
                                If .Rows(intCount).Item("DataType") = "NONQUALIFYING" Then
                                    ' Both amounts pass through the null-to-number helper before
                                    ' formatting.
                                    txtPrincipleNonQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("PrincipleAmt")), False)
                                    txtInterestSuspenseNonQuali.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("InterestSuspenceAmt")), False)
                                ElseIf .Rows(intCount).Item("DataType") = "QUALIFYING" Then
                                    txtPrincipleQualifying.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("PrincipleAmt")), False)
                                    txtInterestSuspenseQuali.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(intCount).Item("InterestSuspenceAmt")), False)
                                End If
                            Next
                        End If
                    End With
                End If
            End With
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the code of the entry for the current company and year, the given period and the
    ''' selected CA item — the same key as the duplicate check. It returns "" when there is none, so
    ''' the caller can treat the input as a new entry.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboCAItem As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim sSQL As String
            Dim ds As New DataSet
            gf_RetrieveRecord = True
            ' Cleared first, so a missing row or a failed query never leaves an earlier code in
            ' the caller's variable.
            sFinCode = ""
            sSQL = "SELECT Fin_AR_HPEntry_Code FROM Trx_AR_HPEntry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND " & _
                    "FiscalYear = '" & gCurrentYear & "' AND       FiscalMonth = '" & sFiscalMonth & "' AND " & _
                    "Fin_AR_CAItem_Code = '" & cboCAItem.Text("Fin_AR_CAItem_Code") & "'"

            ds = clsConnection.gf_ExecuteDataset(sSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is used; the duplicate rule in
                            ' gf_Validate keeps this key to a single entry.
                            sFinCode = .Rows(0).Item("Fin_AR_HPEntry_Code")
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
    ''' blnIsSave True checks save permission and False checks delete permission, both for the
    ''' "MultiTranx" form key and the current UserGroupId.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                Return gf_ValidateAllowSaveForm("MultiTranx", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("MultiTranx", UserGroupId)
            End If
        Catch ex As Exception
            ' An exception denies the action by returning False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

#End Region

End Class
