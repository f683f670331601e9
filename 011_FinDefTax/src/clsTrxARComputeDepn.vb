' Sets up the lookups, validation, grid loading and batch posting for a depreciation run on asset
' items, all filtered by company and the chosen asset type, main category and sub category. The
' form first calls gf_IntializeForm, then gf_MainCat and gf_SubCat so each lookup narrows to the
' level above it unless that level's "all" box is ticked. gf_Validate checks the same boxes and
' lookups. gf_RetrieveQualiyingAndNon then fills the grid and adds a "Select" tick column, which
' gf_ProcessDepn reads to send the ticked items to the database in batches of 500 inside one
' transaction. ps_RetrieveQualinNonQualiAmt fetches one item's movement amounts through output
' parameters and sums them.
#Region "Imports"
Imports DrateTix
Imports System.Data.SqlClient
Imports FinDefTax.clsARExtended

#End Region

Public Class clsTrxARComputeDepn
    Inherits clsData

#Region "Function/Methods/Subroutines"

    ''' <summary>
    ''' The base-class overrides below have empty bodies, so the Boolean ones return False and
    ''' gf_RetrieveRecord returns Nothing; the form's work goes through the overloads further down.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overloads Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overloads Overrides Function gf_Validate() As Boolean
    End Function

    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_IntializeForm
    '' Purpose                        : Initialize Form Load
    '' Changes                        : OverLoad
    ''---------------------------------------------------------------------------------------------
    Public Overloads Function gf_IntializeForm(ByRef txtYear As FMerge_TextBox, _
                                               ByRef cboPeriod As FMerge_LookUp, _
                                               ByRef lblPeriod As Label, _
                                               ByRef cboAssetType As FMerge_LookUp) As Boolean
        ' Returns True only when both the period setup and the asset type lookup setup finish; on
        ' an exception the error handler is called and the default False is returned.
        Try
            'Initialize Period
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            ' Each lookup query lists the key column first, then Code and Description; ReturnValue
            ' makes the lookup show Description, while Text("column") is used elsewhere to read
            ' the key of the chosen row.
            With cboAssetType
                .ConnectionString = strConnection

                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType " & _
                             "WITH (NOLOCK)"
                ' Single quotes in the company ID are doubled so the value stays inside the SQL
                ' string literal, e.g. A'B becomes 'A''B'.
                .WhereClause = "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            gf_IntializeForm = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_MainCat
    '' Purpose                        : Initialize Main Category LookUp
    ''---------------------------------------------------------------------------------------------
    Public Sub gf_MainCat(ByRef chkAllAssetType As CheckBox, _
                          ByRef cboAssetType As FMerge_LookUp, _
                          ByRef cboMainCat As FMerge_LookUp)

        ' Must run after the asset type lookup has a selection, because its key is read here when
        ' the "all asset types" box is not ticked.
        With cboMainCat
            .ConnectionString = strConnection

            .SetQuerry = "SELECT Fin_AR_MainCategory_Code, Code, Description FROM M_AR_MainCategory " & _
                         "WITH (NOLOCK) "

            .WhereClause = "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

            If Not chkAllAssetType.Checked Then
                ' Narrows main categories to the chosen asset type; with the box ticked, every
                ' main category of the company is listed.
                .WhereClause = .WhereClause & " AND Fin_AR_AssetType_Code = '" & Replace(cboAssetType.Text("Fin_AR_AssetType_Code"), "'", "''") & "'"
            End If

            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With
    End Sub

    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_SubCat
    '' Purpose                        : Initialize Sub Category LookUp
    ''---------------------------------------------------------------------------------------------
    Public Sub gf_SubCat(ByRef chkAllAssetType As CheckBox, _
                         ByRef cboAssetType As FMerge_LookUp, _
                         ByRef chkallMainCat As CheckBox, _
                         ByRef cboMainCat As FMerge_LookUp, _
                         ByRef cboSubCat As FMerge_LookUp)

        ' Should be called again whenever the asset type or main category changes, since both
        ' selections are baked into the WHERE clause when it runs.
        With cboSubCat
            .ConnectionString = strConnection

            .SetQuerry = "SELECT Fin_AR_SubCategory_Code, Code, Description FROM M_AR_SubCategory " & _
                         "WITH (NOLOCK) "
            ' Sub categories carry no company or asset type column of their own here, so the query
            ' joins up through the main category to the asset type, and the filters below go
            ' through aliases A and B.
            .SetQuerry = "SELECT Fin_AR_SubCategory_Code, C.Code, C.Description " & _
                         "FROM M_AR_AssetsType A WITH (NOLOCK) INNER JOIN M_AR_MainCategory B " & _
                         "WITH (NOLOCK) ON " & _
                         "     A.Fin_AR_AssetType_Code = B.Fin_AR_AssetType_Code " & _
                         "     INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON " & _
                         "B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code "


            ' The company filter sits on the asset type table A, so a sub category is listed only
            ' if its chain reaches an asset type of this company.
            .WhereClause = "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

            If Not chkAllAssetType.Checked Then
                .WhereClause = .WhereClause & " AND A.Fin_AR_AssetType_Code = '" & Replace(cboAssetType.Text("Fin_AR_AssetType_Code"), "'", "''") & "'"
            End If

            If Not chkallMainCat.Checked Then
                .WhereClause = .WhereClause & " AND B.Fin_AR_MainCategory_Code = '" & Replace(cboMainCat.Text("Fin_AR_MainCategory_Code"), "'", "''") & "'"
            End If

            .OrderBy = "ORDER BY C.Code"
            .ReturnValue = "Description"
        End With

    End Sub

    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_Validate
    '' Purpose                        : To validate call from Form
    ''---------------------------------------------------------------------------------------------
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                          ByRef blnShowErr As Boolean, _
                                          ByRef cboPeriod As FMerge_LookUp, _
                                          ByRef chkAllAssetType As CheckBox, _
                                          ByRef cboType As FMerge_LookUp, _
                                          ByRef chkallMainCat As CheckBox, _
                                          ByRef cboMainCat As FMerge_LookUp, _
                                          ByRef chkallSubCat As CheckBox, _
                                          ByRef cboSubCat As FMerge_LookUp) As Boolean
        ' Starts as True and only a failed check turns it to False, returning at the first
        ' failure, so at most one control gets an error marker per call.
        Try
            gf_Validate = True

            ' Clears markers left by an earlier call before any new one is set.
            ErrorProvider.Clear()

            'Period Validation
            If blnShowErr Then
                ' The period is required only when blnShowErr is True and the transaction year
                ' type is not "YEAR"; with blnShowErr False the period is never checked.
                If gTransactionYearType <> "YEAR" Then
                    If cboPeriod.Text.Trim = "" Then
                        ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                        gf_Validate = False
                        Exit Function
                    End If
                End If
            End If

            ' Each filter is checked only when its "all" box is unticked; an empty lookup then
            ' fails the check whether or not blnShowErr is set, but the marker is shown only when
            ' it is.
            If Not chkAllAssetType.Checked Then
                If cboType.Text.Trim = "" Then
                    If blnShowErr Then ErrorProvider.SetError(cboType, resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If Not chkallMainCat.Checked Then
                If cboMainCat.Text.Trim = "" Then
                    If blnShowErr Then ErrorProvider.SetError(cboMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If Not chkallSubCat.Checked Then
                If cboSubCat.Text.Trim = "" Then
                    If blnShowErr Then ErrorProvider.SetError(cboSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' Reaching this line means every check passed, so True is returned.
            Exit Function

        Catch ex As Exception
            ' An exception is reported without being treated as passing: the result is forced to
            ' False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function


    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_RetrieveQualiyingAndNon
    '' Purpose                        : To retrieve the asset items for the computation of depreciation
    ''---------------------------------------------------------------------------------------------
    Public Shadows Function gf_RetrieveQualiyingAndNon(ByRef chkAllAssetType As CheckBox, _
                                                       ByRef cboAssetType As FMerge_LookUp, _
                                                       ByRef chkallMainCat As CheckBox, _
                                                       ByRef cboMainCat As FMerge_LookUp, _
                                                       ByRef chkallSubCat As CheckBox, _
                                                       ByRef cboSubCat As FMerge_LookUp, _
                                                       ByRef dgvComputationOfDep As FMerge_DataGridViewEntry) As Boolean
        ' Returns True once the grid is bound and laid out; on an exception the handler is called
        ' and the default False is returned.
        Try

            ' The parameters carry the current year, the company and the three filter codes to the
            ' selection procedure.
            Dim dsComputationOfDep As New DataSet
            Dim sqlYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim sqlCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim sqlAssetTypeCode As New SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.Int)
            Dim sqlMainCatCode As New SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.Int)
            Dim sqlSubCatCode As New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            Dim strProcName As String = "Finproc_Trx_AR_ComputationDepreciation_Select"

            sqlYear.Value = gCurrentYear
            sqlCompanyID.Value = gCompanyID

            ' When a level's "all" box is ticked, 0 is passed for its code instead of a selected
            ' key.
            If chkAllAssetType.Checked = True Then
                sqlAssetTypeCode.Value = 0
            Else
                ' Text("column") returns the key of the chosen lookup row, which is assigned to an
                ' Int parameter.
                sqlAssetTypeCode.Value = cboAssetType.Text("Fin_AR_AssetType_Code")
            End If

            If chkallMainCat.Checked = True Then
                sqlMainCatCode.Value = 0
            Else
                sqlMainCatCode.Value = cboMainCat.Text("Fin_AR_MainCategory_Code")
            End If

            If chkallSubCat.Checked = True Then
                sqlSubCatCode.Value = 0
            Else
                sqlSubCatCode.Value = cboSubCat.Text("Fin_AR_SubCategory_Code")
            End If

            ''Execute Query
            dsComputationOfDep = gf_ExecuteStoredProcedureDataSet( _
                                                               CommandType.StoredProcedure, strProcName, _
                                                               sqlYear, _
                                                               sqlCompanyID, _
                                                               sqlAssetTypeCode, _
                                                               sqlMainCatCode, _
                                                               sqlSubCatCode)

            'Create a "Select" Column
            Dim dgvCmdSelect As New DataGridViewCheckBoxColumn
            ' This unbound tick column is what gf_ProcessDepn reads; its name "Select" must match
            ' the name used there.
            With dgvCmdSelect
                .HeaderText = "Select"
                .Name = "Select"
                .ThreeState = False
                .ReadOnly = False
                .FalseValue = False
                .TrueValue = True
            End With

            With dgvComputationOfDep
                'Clear Data From DataGridView
                ' No current cell is left on the rows about to go: Mono's grid otherwise looks it up
                ' among rows it has already dropped while the columns are cleared.
                .CurrentCell = Nothing
                ' All old columns, including any earlier "Select" column, are dropped so a reload
                ' does not add a second tick column.
                .Columns.Clear()
                ' The grid is hidden while it is rebound and its columns are reshaped, and shown
                ' again at the end.
                .Visible = False
                ' Only the first table of the result is shown; the column names used below must
                ' come from that procedure's result set.
                .DataSource = dsComputationOfDep.Tables(0)
                .Refresh()

                ' The item key and financing code stay in the grid hidden, because gf_ProcessDepn
                ' reads Fin_AR_Item_Code from each ticked row.
                .Columns("Fin_AR_Item_Code").Visible = False
                .Columns("TypeOfFinancingCode").Visible = False

                ' The descriptive columns are read-only so that only the tick column can be
                ' edited.
                .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                .Columns("AssetItemCode").ReadOnly = True

                .Columns("AssetItem").HeaderText = "Asset Item"
                .Columns("AssetItem").ReadOnly = True

                .Columns("FinanceType").HeaderText = "Type of Financing"
                .Columns("FinanceType").ReadOnly = True

                ' Added after binding, so the tick column is appended after the bound columns.
                .Columns.Add(dgvCmdSelect)
                ' The grid itself stays editable so the tick boxes can be changed while the
                ' read-only data columns stay locked.
                .ReadOnly = False
                .Visible = True
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            End With

            ' This success path returns before the Catch block.
            gf_RetrieveQualiyingAndNon = True
            Exit Function

        Catch ex As Exception
            'Throw Error to ErrorHandler
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''---------------------------------------------------------------------------------------------
    '' Name                           : gf_ProcessDepn
    '' Purpose                        : To Process Depreciation
    ''---------------------------------------------------------------------------------------------
    Public Function gf_ProcessDepn(ByRef cboPeriod As FMerge_LookUp, _
                                   ByRef dgvComputationOfDep As FMerge_DataGridViewEntry, _
                                   ByRef ProgressBar As ProgressBar, _
                                   ByRef sFormName As String) As Boolean
        ' The result starts as True and is set to False when no item is ticked, the audit insert
        ' fails or an exception occurs.
        Try
            gf_ProcessDepn = True
            ' The fiscal month is read from the selected period row and is used both for the audit
            ' entry and for the procedure call.
            Dim sFiscalPeriod As String = cboPeriod.Text("FiscalMonth")
            Dim sFin_AR_Item_Code As String = "0"
            Dim i, j As Integer
            Dim intNoOfAssetSelect As Integer

            ' A first pass only counts ticked rows; the count sets both the number of batches and
            ' the progress bar range.
            With dgvComputationOfDep
                If .Rows.Count > 0 Then
                    For i = 0 To .RowCount - 1
                        If .Rows(i).Cells("Select").Value = True Then
                            intNoOfAssetSelect = intNoOfAssetSelect + 1
                        End If
                    Next i
                End If
            End With

            'Make Sure at least 1 item is selected before processing
            If intNoOfAssetSelect = 0 Then
                ' Nothing is written when no row is ticked: no audit entry, no transaction.
                gf_ProcessDepn = False
                gclsError.gf_ErrorHandler("NoAssetItemSelect", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                Exit Function
            End If

            Dim strProcName As String
            'Insert To Audit Trail
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", gCurrentYear, sFiscalPeriod, "", "Process", False) = False Then
                gf_ProcessDepn = False
                Exit Function
            End If
            strProcName = "Movement_AR_ComputeDepreciation"

            Dim sqlYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim sqlPeriod As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim sqlCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NChar, 20)
            ' Holds the batch's item codes as one comma-separated string, which is why it is a
            ' wide NVarChar and not an Int.
            Dim sqlFin_AR_Item_Code As New SqlParameter("@Fin_AR_Item_Code", SqlDbType.NVarChar, 4000)
            Dim sqlIsRptData As New SqlParameter("@IsRptData", SqlDbType.Bit)
            Dim sqlUserName As New SqlParameter("@UserName", SqlDbType.NVarChar, 255)
            Dim sqlIsYTD As New SqlParameter("@IsYTD", SqlDbType.Bit)


            sqlYear.Value = gCurrentYear
            sqlPeriod.Value = sFiscalPeriod
            sqlCompanyID.Value = gCompanyID
            sqlIsRptData.Value = False
            sqlUserName.Value = gLoginName
            sqlIsYTD.Value = False

            ' The batch count is the ticked count divided by 500, plus 0.5, rounded. For 1200
            ' ticked rows 2.4 + 0.5 = 2.9 gives 3 batches; for 750 rows 1.5 + 0.5 = 2.0 gives 2.
            ' For exactly 500 rows 1.5 rounds to 2, so the second pass finds no rows and is
            ' skipped.
            Dim intLoopCount As Decimal = intNoOfAssetSelect / 500
            Dim iLoop As Integer = CInt(Math.Round(Convert.ToDouble(intLoopCount) + 0.5, 0))
            Dim intCount As Integer = 0
            Dim intStartRow As Integer = 0
            Dim dblPercentage As Decimal = 0
            ' The bar gets one step now and one per batch, so after the loop it has used all iLoop
            ' + 1 steps.
            ProgressBar.Maximum = iLoop + 1
            ProgressBar.Increment(1)
            ' DoEvents lets the form repaint the progress bar during the long run.
            System.Windows.Forms.Application.DoEvents()

            ' Every batch runs in one transaction, committed only after the last batch; an
            ' exception in any batch rolls back all batches.
            gf_BeginTrans()

            ' Each pass resumes the scan at intStartRow and gathers ticked rows until the running
            ' total reaches i * 500.
            For i = 1 To iLoop Step 1
                ' Each batch string starts with "0" and gains "," plus a code per ticked row, e.g.
                ' "0,15,22".
                sFin_AR_Item_Code = "0"
                With dgvComputationOfDep
                    If .Rows.Count > 0 Then
                        For j = intStartRow To .RowCount - 1
                            If .Rows(j).Cells("Select").Value = True Then
                                dblPercentage = 0
                                sFin_AR_Item_Code = sFin_AR_Item_Code & "," & IsDBStrNull(.Rows(j).Cells("Fin_AR_Item_Code").Value)
                                intCount = intCount + 1
                                ' intCount runs over all batches, so it reaches i * 500 exactly at
                                ' the 500th ticked row of pass i; e.g. in pass 2 the loop stops at
                                ' the 1000th ticked row.
                                dblPercentage = intCount / (i * 500)
                                If dblPercentage = 1 Then
                                    Exit For
                                End If
                            End If
                        Next j
                        ' After an early stop the next pass starts on the row after the last one
                        ' taken. If the scan ran to the end, j is already RowCount, so later
                        ' passes scan nothing.
                        intStartRow = j + 1
                    End If
                End With
                ' A string still equal to "0" means the pass found no ticked rows, so no call is
                ' made for it.
                If sFin_AR_Item_Code <> "0" Then
                    sqlFin_AR_Item_Code.Value = sFin_AR_Item_Code
                    ' The same parameter objects are reused for each batch; only the item code
                    ' string changes between calls.
                    gf_ExecuteStoredProcedure(True, _
                                              CommandType.StoredProcedure, strProcName, _
                                              sqlYear, _
                                              sqlPeriod, _
                                              sqlCompanyID, _
                                              sqlFin_AR_Item_Code, _
                                              sqlIsRptData, _
                                              sqlUserName, _
                                              sqlIsYTD)
                End If
                ProgressBar.Increment(1)
                System.Windows.Forms.Application.DoEvents()
            Next

            ' The commit is reached only when every batch finished without an exception.
            gf_CommitTrans()

            Exit Function

        Catch ex As Exception
            'Throw Error to ErrorHandler
            gf_RollbackTrans()
            ' The transaction is rolled back before the error is reported, so any batch already
            ' sent is undone.
            gf_ProcessDepn = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''---------------------------------------------------------------------------------------------
    '' Name                           : ps_RetrieveQualinNonQualiAmt
    '' Purpose                        : To Retrieve Qualifying & Non qualifying Amt
    ''---------------------------------------------------------------------------------------------
    Public Sub ps_RetrieveQualinNonQualiAmt(ByRef sFiscalPeriod As String, _
                                            ByRef sFin_AR_Item_Code As String, _
                                            ByRef sDataType As String, _
                                            ByRef sCodeType As String, _
                                            ByRef numHistoricalAdjustment As Double, _
                                            ByRef numBroughtForward As Double, _
                                            ByRef numAddition As Double, _
                                            ByRef numHP As Double, _
                                            ByRef numTransfer As Double, _
                                            ByRef numDisposal As Double, _
                                            ByRef numAdj As Double, _
                                            ByRef numBalanceCF As Double)
        ' Returns nothing itself; results go back through the ByRef numeric arguments. On an
        ' exception the error is reported, and arguments not yet assigned keep their incoming
        ' values.
        Try
            Dim strProcName As String = "Movement_AR_Trx_ComputationDepreciation_Select"
            Dim sqlCurrentYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim sqlFiscalPeroid As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim sqlCompanyId As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            ' The item code arrives as a string but is bound to an Int parameter, so it has to
            ' hold a whole number.
            Dim sqlFinARItemCode As New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            Dim sqlTypeMode As New SqlParameter("@sDataType", SqlDbType.NVarChar, 20)
            Dim sqlCodeType As New SqlParameter("@sCodeType", SqlDbType.NVarChar, 20)
            ' The seven amounts are output parameters with precision 22 and scale 7; the procedure
            ' fills them and the code reads them back after the call.
            Dim sqlHistoricalAdjustment As New SqlParameter("@nHistoricalAdjustment", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlBroughtForward As New SqlParameter("@nBroughtForward", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlAddition As New SqlParameter("@nAddition", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlHP As New SqlParameter("@nHP", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlTransfer As New SqlParameter("@nTransfer", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlDisposal As New SqlParameter("@nDisposal", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            Dim sqlAdj As New SqlParameter("@nAdj", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}

            sqlCurrentYear.Value = gCurrentYear
            sqlFiscalPeroid.Value = sFiscalPeriod
            sqlCompanyId.Value = gCompanyID
            sqlFinARItemCode.Value = sFin_AR_Item_Code
            sqlTypeMode.Value = sDataType
            sqlCodeType.Value = sCodeType

            sqlHistoricalAdjustment.Direction = ParameterDirection.Output
            sqlBroughtForward.Direction = ParameterDirection.Output
            sqlAddition.Direction = ParameterDirection.Output
            sqlHP.Direction = ParameterDirection.Output
            sqlTransfer.Direction = ParameterDirection.Output
            sqlDisposal.Direction = ParameterDirection.Output
            sqlAdj.Direction = ParameterDirection.Output

            ' Year and company come from the session globals, while period, item, data type and
            ' code type come from the caller.
            Call gf_ExecuteStoredProcedure( _
                    CommandType.StoredProcedure, strProcName, _
                    sqlCurrentYear, _
                    sqlFiscalPeroid, _
                    sqlCompanyId, _
                    sqlFinARItemCode, _
                    sqlTypeMode, _
                    sqlCodeType, _
                    sqlHistoricalAdjustment, _
                    sqlBroughtForward, _
                    sqlAddition, _
                    sqlHP, _
                    sqlTransfer, _
                    sqlDisposal, _
                    sqlAdj)

            ' Each output is passed through IsDBNumberNull before it is copied into its ByRef
            ' argument.
            numHistoricalAdjustment = IsDBNumberNull(sqlHistoricalAdjustment.Value)
            numBroughtForward = IsDBNumberNull(sqlBroughtForward.Value)
            numAddition = IsDBNumberNull(sqlAddition.Value)
            numHP = IsDBNumberNull(sqlHP.Value)
            numTransfer = IsDBNumberNull(sqlTransfer.Value)
            numDisposal = IsDBNumberNull(sqlDisposal.Value)
            numAdj = IsDBNumberNull(sqlAdj.Value)

            ' The carried-forward balance is the plain sum of all seven amounts, so signs come
            ' from the procedure: e.g. 1000 brought forward + 200 addition + (-50) disposal,
            ' others 0, gives 1150.
            numBalanceCF = numHistoricalAdjustment + _
                           numBroughtForward + _
                           numAddition + _
                           numHP + _
                           numTransfer + _
                           numDisposal + _
                           numAdj
        Catch ex As Exception
            ' The error is reported and not rethrown, so the caller gets no signal that the
            ' amounts were not refreshed.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

End Class
