''' <summary>
''' Brings an existing SQL Server database up to the deferred-tax schema in separate steps. The
''' steps create missing tables from SQL scripts stored in the project resources, add and resize
''' columns, rebuild primary and foreign keys around changed columns, drop named indexes and
''' statistics, and drop obsolete columns. Every step checks first through clsExtended and then runs
''' its DDL through clsConnection, so a rerun skips work already done. A step that finishes advances
''' the Fin_DeferTaxPatch form's progress bar by one and pumps messages with DoEvents. Later steps
''' add columns to tables that gf_CreateNewTable creates, so that step has to run first.
''' </summary>
Public Class clsFinDeferTaxPatch_Table


    ''' <summary>
    ''' Creates each missing table by running the resource script whose name matches the table. It
    ''' then seeds capital-allowance rates for Trx_AR_RateOfCapitalAllowance, but only in the run
    ''' that creates that table. The form parameter is used only to move its progress bar. Tables
    ''' are created in the order written, and a later script may rely on an earlier table already
    ''' existing. For example, the rate seeding reads M_AR_CAItem and M_AR_RateOfCapitalAllowance,
    ''' which are both created further up.
    ''' </summary>
    Public Function gf_CreateNewTable(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            ' i walks the company rows and j walks the fiscal-year rows in the rate-seeding loops
            ' near the end. Neither counter is used anywhere else.
            Dim i, j As Integer
            ' The result starts as True. A statement that fails (gf_ExecuteSQL shows its error and
            ' returns False) or an exception ends the method with False and skips every table
            ' after it.
            gf_CreateNewTable = True
            ' One string is reused for every statement. Each block overwrites it before execution,
            ' so nothing carries over from one table to the next.
            Dim SqlStr As String = ""
            'M_AR_AssetItem
            If clsExtended.CheckIsNewTableExits("M_AR_AssetItem") = False Then
                ' My.Resources.M_AR_AssetItem holds the whole CREATE script as text. To change
                ' this table's definition for new databases, edit that resource, not this line.
                SqlStr = My.Resources.M_AR_AssetItem
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_AssetsType
            If clsExtended.CheckIsNewTableExits("M_AR_AssetsType") = False Then
                SqlStr = My.Resources.M_AR_AssetsType
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_BizSource
            If clsExtended.CheckIsNewTableExits("M_AR_BizSource") = False Then
                SqlStr = My.Resources.M_AR_BizSource
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_Department
            If clsExtended.CheckIsNewTableExits("M_AR_Department") = False Then
                SqlStr = My.Resources.M_AR_Department
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_Location
            If clsExtended.CheckIsNewTableExits("M_AR_Location") = False Then
                SqlStr = My.Resources.M_AR_Location
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_MainCategory
            If clsExtended.CheckIsNewTableExits("M_AR_MainCategory") = False Then
                SqlStr = My.Resources.M_AR_MainCategory
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_Profile
            If clsExtended.CheckIsNewTableExits("M_AR_Profile") = False Then
                SqlStr = My.Resources.M_AR_Profile
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_RateOfCapitalAllowance
            If clsExtended.CheckIsNewTableExits("M_AR_RateOfCapitalAllowance") = False Then
                ' M_AR_RateOfCapitalAllowance supplies InitialAllowanceRate and
                ' AnnualAllowanceRate by Fin_Class_Code to the seeding insert further down. It
                ' must exist before that insert runs.
                SqlStr = My.Resources.M_AR_RateOfCapitalAllowance
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            'M_AR_SubCategory
            If clsExtended.CheckIsNewTableExits("M_AR_SubCategory") = False Then
                SqlStr = My.Resources.M_AR_SubCategory
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            ' M_AR_CAItem is created here and read later, both to decide which companies get
            ' seeded rates and as the source of item codes for those rates. gf_CreateNewColumn
            ' also adds IsDisposalItem to this table.
            If clsExtended.CheckIsNewTableExits("M_AR_CAItem") = False Then
                SqlStr = My.Resources.M_AR_CAItem
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_CAEntry_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_CAEntry_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_CAEntry_Main") = False Then
                SqlStr = My.Resources.Trx_AR_CAEntry_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Disposal_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_Disposal_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Disposal_Main") = False Then
                SqlStr = My.Resources.Trx_AR_Disposal_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Entry_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_Entry_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Entry_Main") = False Then
                SqlStr = My.Resources.Trx_AR_Entry_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_HPEntry_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_HPEntry_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_HPEntry_Main") = False Then
                SqlStr = My.Resources.Trx_AR_HPEntry_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Transfer_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_Transfer_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_Transfer_Main") = False Then
                SqlStr = My.Resources.Trx_AR_Transfer_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If


            ' M_SystemAccCode and M_AR_AccCode are created in this step. gf_CreateNewColumn later
            ' adds the Setup* flag and percentage columns to M_AR_AccCode.
            If clsExtended.CheckIsNewTableExits("M_SystemAccCode") = False Then
                SqlStr = My.Resources.M_SystemAccCode
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("M_AR_AccCode") = False Then
                SqlStr = My.Resources.M_AR_AccCode
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_PLBeforeTax") = False Then
                SqlStr = My.Resources.Trx_AR_PLBeforeTax
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            ' Trx_AR_NonDeductableExpensesPD gets several more columns in gf_CreateNewColumn
            ' (UsePercentage, NonDeductExpPercentageOffset, DeductAggregateIncome,
            ' PartialAllowable). Those additions only work once this table exists.
            If clsExtended.CheckIsNewTableExits("Trx_AR_NonDeductableExpensesPD") = False Then
                SqlStr = My.Resources.Trx_AR_NonDeductableExpensesPD
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_NonDeductableExpensesTD") = False Then
                SqlStr = My.Resources.Trx_AR_NonDeductableExpensesTD
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_DeferredIncomeTD") = False Then
                SqlStr = My.Resources.Trx_AR_DeferredIncomeTD
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_DoubleDeductNonTaxPD") = False Then
                SqlStr = My.Resources.Trx_AR_DoubleDeductNonTaxPD
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_ExpenditureUnrealizedGain") = False Then
                SqlStr = My.Resources.Trx_AR_ExpenditureUnrealizedGain
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_NonBusinessIncome") = False Then
                SqlStr = My.Resources.Trx_AR_NonBusinessIncome
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_BusinessLoss") = False Then
                SqlStr = My.Resources.Trx_AR_BusinessLoss
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_UtilisationCA") = False Then
                SqlStr = My.Resources.Trx_AR_UtilisationCA
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_TBImport") = False Then
                SqlStr = My.Resources.Trx_AR_TBImport
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_COAMapping") = False Then
                SqlStr = My.Resources.Trx_AR_COAMapping
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_DefferedTaxAssetsNotRecog") = False Then
                SqlStr = My.Resources.Trx_AR_DefferedTaxAssetsNotRecog
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_GroupRelief") = False Then
                SqlStr = My.Resources.Trx_AR_GroupRelief
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_IndustrialAdjAllowance_Deduct") = False Then
                SqlStr = My.Resources.Trx_AR_IndustrialAdjAllowance_Deduct
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_IndustrialAdjustmentAllowance") = False Then
                SqlStr = My.Resources.Trx_AR_IndustrialAdjustmentAllowance
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_InvestmentTaxAllowance") = False Then
                SqlStr = My.Resources.Trx_AR_InvestmentTaxAllowance
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_InvestmentTaxAllowance_Deduct") = False Then
                SqlStr = My.Resources.Trx_AR_InvestmentTaxAllowance_Deduct
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_ReinvestmentAllowance") = False Then
                SqlStr = My.Resources.Trx_AR_ReinvestmentAllowance
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_ReinvestmentAllowance_Deduct") = False Then
                SqlStr = My.Resources.Trx_AR_ReinvestmentAllowance_Deduct
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_UnderOverProvCurrentTax") = False Then
                SqlStr = My.Resources.Trx_AR_UnderOverProvCurrentTax
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            ' Trx_AR_UnderOverProvDeferTax is created here. gf_AlterTableColumn later widens its
            ' Description column to NVARCHAR(500), so a fresh table gets that width on the same
            ' run.
            If clsExtended.CheckIsNewTableExits("Trx_AR_UnderOverProvDeferTax") = False Then
                SqlStr = My.Resources.Trx_AR_UnderOverProvDeferTax
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_PaymentCurrentTax") = False Then
                SqlStr = My.Resources.Trx_AR_PaymentCurrentTax
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_CurrentTax_LiabilitiesAsset_Open") = False Then
                SqlStr = My.Resources.Trx_AR_CurrentTax_LiabilitiesAsset_Open
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If
            ' This is the only progress increment in the method, so a fully successful run
            ' advances the bar by exactly one. Any early Return False in the blocks above skips
            ' it. Tables created after this point do not move the bar.
            inForm.progressFinDeferTax.Increment(1)
            ' DoEvents lets the form repaint and handle queued messages while this long chain of
            ' DDL runs on the UI thread. Without it the window appears frozen until the method
            ' returns.
            System.Windows.Forms.Application.DoEvents()


            ' The equity-component tables are created here.
            ' gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT later rebuilds keys on the similarly
            ' named Trx_EquityComponents_* tables. Those are different names, without the AR_
            ' segment.
            If clsExtended.CheckIsNewTableExits("Trx_AR_EquityComponents_Details") = False Then
                SqlStr = My.Resources.Trx_AR_EquityComponents_Details
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_EquityComponents_Main") = False Then
                SqlStr = My.Resources.Trx_AR_EquityComponents_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_FLEntry_Main") = False Then
                SqlStr = My.Resources.Trx_AR_FLEntry_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If
            If clsExtended.CheckIsNewTableExits("Trx_AR_FLEntry_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_FLEntry_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_FLPayment_Entry_Main") = False Then
                SqlStr = My.Resources.Trx_AR_FLPayment_Entry_Main
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If
            If clsExtended.CheckIsNewTableExits("Trx_AR_FLPayment_Entry_Detail") = False Then
                SqlStr = My.Resources.Trx_AR_FLPayment_Entry_Detail
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            ' Trx_AR_PioneerLoss and Trx_AR_ExemptedPioneerIncome are created here.
            ' gf_CreateNewColumn later adds ManualStatutoryPioneerIncome to the latter.
            If clsExtended.CheckIsNewTableExits("Trx_AR_PioneerLoss") = False Then
                SqlStr = My.Resources.Trx_AR_PioneerLoss
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_ExemptedPioneerIncome") = False Then
                SqlStr = My.Resources.Trx_AR_ExemptedPioneerIncome
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

            End If

            If clsExtended.CheckIsNewTableExits("Trx_AR_TransferCA") = False Then
                SqlStr = My.Resources.Trx_AR_TransferCA
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

            End If

            ' The seed row is inserted only in the run that creates Sys_SystemPatch. Later runs
            ' see the table, skip the whole block, and insert nothing more.
            If clsExtended.CheckIsNewTableExits("Sys_SystemPatch") = False Then
                SqlStr = My.Resources.Sys_SystemPatch
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

                ' INSERT ... SELECT 0 writes one row and sets only UserSecurities to 0. Every
                ' other column takes whatever default the Sys_SystemPatch resource script defines,
                ' or NULL.
                SqlStr = "INSERT INTO Sys_SystemPatch(UserSecurities) SELECT 0"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If

            If clsExtended.CheckIsNewTableExits("Sys_Audit_Trial") = False Then
                SqlStr = My.Resources.Sys_Audit_Trial
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

            End If

            If clsExtended.CheckIsNewTableExits("Sys_AuditTrial_GroupFile") = False Then
                SqlStr = My.Resources.Sys_AuditTrial_GroupFile
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

            End If


            ' Rates are seeded only when the table is created in this run. On a rerun the
            ' existence check is True, the entire block is skipped, and existing rate rows are not
            ' duplicated.
            If clsExtended.CheckIsNewTableExits("Trx_AR_RateOfCapitalAllowance") = False Then
                SqlStr = My.Resources.Trx_AR_RateOfCapitalAllowance
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False

                ' dsListOfCompanies holds one row per company. ds_Item is used only to test
                ' whether a company has any capital-allowance items. ds_Year holds that company's
                ' eligible fiscal years.
                Dim dsListOfCompanies As New DataSet
                Dim ds_Item, ds_Year As New DataSet

                ' CompID and CurrYr come from each company row. FiscalYear is taken from each
                ' eligible year row and written into the insert as a literal.
                Dim CompID, CurrYr, FiscalYear As String

                ' Every company is read with its current year. NOLOCK lets the read proceed
                ' without waiting on or taking shared locks.
                SqlStr = "SELECT CompanyID, CurrentYear " & _
                         "FROM M_CompanyProfile WITH (NOLOCK)"
                dsListOfCompanies = clsConnection.gf_ExecuteDataset(SqlStr)

                ' If the query returns no table or no rows, seeding is skipped and the method goes
                ' on to create Trx_AR_FormatExcel_Batch without error.
                If dsListOfCompanies.Tables.Count > 0 Then
                    If dsListOfCompanies.Tables(0).Rows.Count > 0 Then
                        For i = 0 To dsListOfCompanies.Tables(0).Rows.Count - 1
                            ' CType to String throws InvalidCastException if CompanyID or
                            ' CurrentYear is DBNull. The outer Catch then ends the method with
                            ' False before Trx_AR_FormatExcel_Batch is created.
                            CompID = CType(dsListOfCompanies.Tables(0).Rows(i).Item("CompanyID"), String)
                            CurrYr = CType(dsListOfCompanies.Tables(0).Rows(i).Item("CurrentYear"), String)

                            'Check for current items
                            SqlStr = "SELECT * FROM M_AR_CAItem WITH (NOLOCK) " & _
                                        "WHERE CompanyID = '" & Replace(CompID, "'", "''") & "'"
                            ' SELECT * here is only used to check whether any rows exist.
                            ' Companies with no rows in M_AR_CAItem get no seeded rates at all.
                            ds_Item = clsConnection.gf_ExecuteDataset(SqlStr)
                            If ds_Item.Tables.Count > 0 Then
                                If ds_Item.Tables(0).Rows.Count > 0 Then
                                    ' This selects the company's fiscal years except the current
                                    ' year and except any year whose StartDate equals the
                                    ' company's earliest StartDate, in StartDate order. For
                                    ' example, with years 2019 (earliest), 2020, 2021 and current
                                    ' 2022, it returns 2020 and 2021. A company with only one year
                                    ' gets nothing back.
                                    SqlStr = "SELECT FiscalYear FROM M_Year WITH (NOLOCK) WHERE CompanyID = '" & Replace(CompID, "'", "''") & "' " & _
                                            "AND FiscalYear <> '" & Replace(CurrYr, "'", "''") & "' " & _
                                            "AND       FiscalYear NOT IN (SELECT FiscalYear FROM M_Year WITH (NOLOCK)                          WHERE CompanyID = '" & Replace(CompID, "'", "''") & "' " & _
                                            "AND                                StartDate IN (SELECT MIN(StartDate) FROM M_Year WITH (NOLOCK)                                              WHERE CompanyID = '" & Replace(CompID, "'", "''") & "')) ORDER BY StartDate"

                                    ' ds_Year is replaced for each company. An empty result skips
                                    ' the inner loop, and no rates are seeded for that company.
                                    ds_Year = clsConnection.gf_ExecuteDataset(SqlStr)

                                    With ds_Year
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For j = 0 To .Rows.Count - 1
                                                        ' The value is passed through Replace to double any
                                                        ' quote before it is embedded in the INSERT. The
                                                        ' same treatment is used for CompID in every query
                                                        ' here.
                                                        FiscalYear = CType(.Rows(j).Item("FiscalYear"), String)

                                                        ' For one fiscal year this copies one row per
                                                        ' company CA item, using the initial and annual
                                                        ' rates of the item's class. The INNER JOIN drops
                                                        ' items whose Fin_Class_Code has no rate row. If a
                                                        ' class has several rate rows, each one produces a
                                                        ' row. Example: 3 items with one rate row each, over
                                                        ' 2 eligible years, gives 6 inserted rows.
                                                        SqlStr = "INSERT INTO Trx_AR_RateOfCapitalAllowance     " & _
                                                                        "(Fin_AR_CAItem_Code, CompanyID, FiscalYear, InitialAllowanceRate,      " & _
                                                                         "AnnualAllowanceRate) SELECT Fin_AR_CAItem_Code, A.CompanyID, '" & Replace(FiscalYear, "'", "''") & "', InitialAllowanceRate, " & _
                                                                         "       AnnualAllowanceRate FROM M_AR_CAItem A WITH (NOLOCK) INNER JOIN " & _
                                                                         "     M_AR_RateOfCapitalAllowance B WITH (NOLOCK) ON A.Fin_Class_Code = B.Fin_Class_Code " & _
                                                                         "WHERE A.CompanyID = '" & Replace(CompID, "'", "''") & "'"
                                                        ' A failed insert returns False in the middle of the
                                                        ' loops. This method does not remove rows already
                                                        ' inserted for earlier years or companies. Because
                                                        ' the table now exists, a rerun will skip the
                                                        ' seeding block entirely.
                                                        If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' This table is created after the progress increment, so its creation does not move
            ' the bar. A failure here still returns False.
            If clsExtended.CheckIsNewTableExits("Trx_AR_FormatExcel_Batch") = False Then
                SqlStr = My.Resources.Trx_AR_FormatExcel_Batch
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then Return False
            End If
        Catch ex As Exception
            ' Any exception ends the method with False and hands the exception to the shared error
            ' handler, passing True as its second argument.
            gf_CreateNewTable = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds each missing column and, for most, sets every existing row to 0 so the new column is
    ''' not left NULL. The return value of gf_ExecuteSQL is ignored throughout, so one failed ALTER
    ''' or UPDATE does not stop the rest. The result stays True unless an exception is thrown.
    ''' </summary>
    Public Function gf_CreateNewColumn(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_CreateNewColumn = True
            Dim SqlStr As String

            ' CheckIsNewColumnExits(table, column) returning False means the column is absent.
            ' Only then are the ADD and the backfill run, so reruns change nothing.
            If clsExtended.CheckIsNewColumnExits("M_SubCategory", "NetBookValueRestriction") = False Then
                SqlStr = "ALTER TABLE M_SubCategory ADD NetBookValueRestriction BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                ' ALTER TABLE ... ADD without a DEFAULT leaves existing rows NULL. This UPDATE
                ' gives them a definite value. If the ADD failed, this UPDATE fails too, and the
                ' failure is ignored.
                SqlStr = "UPDATE M_SubCategory SET NetBookValueRestriction = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SubCategory", "NetBookValueRestrictionType") = False Then
                SqlStr = "ALTER TABLE M_SubCategory ADD NetBookValueRestrictionType NVARCHAR(50)"
                clsConnection.gf_ExecuteSQL(SqlStr)

                ' The backfill writes a non-NULL value into the new NVARCHAR(50) column for every
                ' existing row.
                SqlStr = "UPDATE M_SubCategory SET NetBookValueRestrictionType = ''"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SubCategory", "NetBookValueRestrictionAmt") = False Then
                ' NUMERIC(22,7) keeps 7 digits after the decimal point and 15 before it. Values
                ' outside that range fail on write.
                SqlStr = "ALTER TABLE M_SubCategory ADD NetBookValueRestrictionAmt NUMERIC(22,7)"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SubCategory SET NetBookValueRestrictionAmt = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The M_SystemNetwork columns are integers backfilled with 0. Existing rows therefore
            ' carry 0 in LoginId and CompanyID rather than NULL.
            If clsExtended.CheckIsNewColumnExits("M_SystemNetwork", "LoginId") = False Then
                SqlStr = "ALTER TABLE M_SystemNetwork ADD LoginId INT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SystemNetwork SET LoginId = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SystemNetwork", "CompanyID") = False Then
                SqlStr = "ALTER TABLE M_SystemNetwork ADD CompanyID INT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SystemNetwork SET CompanyID = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Fin_YearEnd is added as a BIT backfilled to 0, together with the Fin_YearEndCompID
            ' and Fin_BackUpCompID integers below. All existing M_SystemSetting rows start at 0.
            If clsExtended.CheckIsNewColumnExits("M_SystemSetting", "Fin_YearEnd") = False Then
                SqlStr = "ALTER TABLE M_SystemSetting ADD Fin_YearEnd BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SystemSetting SET Fin_YearEnd = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SystemSetting", "Fin_YearEndCompID") = False Then
                SqlStr = "ALTER TABLE M_SystemSetting ADD Fin_YearEndCompID INT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SystemSetting SET Fin_YearEndCompID = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SystemSetting", "Fin_BackUpCompID") = False Then
                SqlStr = "ALTER TABLE M_SystemSetting ADD Fin_BackUpCompID INT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_SystemSetting SET Fin_BackUpCompID = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The same IsDisposalItem BIT is added to M_AR_AssetItem, M_AR_CAItem and
            ' Trx_AR_Disposal_Main, each backfilled to 0. All three tables come from
            ' gf_CreateNewTable.
            If clsExtended.CheckIsNewColumnExits("M_AR_AssetItem", "IsDisposalItem") = False Then
                SqlStr = "ALTER TABLE M_AR_AssetItem ADD IsDisposalItem BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_AssetItem SET IsDisposalItem = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_CAItem", "IsDisposalItem") = False Then
                SqlStr = "ALTER TABLE M_AR_CAItem ADD IsDisposalItem BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_CAItem SET IsDisposalItem = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_AR_Disposal_Main", "IsDisposalItem") = False Then
                SqlStr = "ALTER TABLE Trx_AR_Disposal_Main ADD IsDisposalItem BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_Disposal_Main SET IsDisposalItem = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Fin_Value is a user-defined type that must already exist in the database. No
            ' backfill follows, so existing M_AR_Profile rows hold NULL in this column.
            If clsExtended.CheckIsNewColumnExits("M_AR_Profile", "NonDeductExpPercentageOffset") = False Then
                SqlStr = "ALTER TABLE M_AR_Profile ADD NonDeductExpPercentageOffset Fin_Value"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Trx_AR_NonDeductableExpensesPD receives UsePercentage, NonDeductExpPercentageOffset,
            ' DeductAggregateIncome and PartialAllowable in separate blocks. Each is checked and
            ' backfilled independently.
            If clsExtended.CheckIsNewColumnExits("Trx_AR_NonDeductableExpensesPD", "UsePercentage") = False Then
                SqlStr = "ALTER TABLE Trx_AR_NonDeductableExpensesPD ADD UsePercentage BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_NonDeductableExpensesPD SET UsePercentage = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_AR_NonDeductableExpensesPD", "NonDeductExpPercentageOffset") = False Then
                SqlStr = "ALTER TABLE Trx_AR_NonDeductableExpensesPD ADD NonDeductExpPercentageOffset Fin_Value"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_NonDeductableExpensesPD SET NonDeductExpPercentageOffset = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_BizSource", "IsSystem") = False Then
                SqlStr = "ALTER TABLE M_AR_BizSource ADD IsSystem BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_BizSource SET IsSystem = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_AR_NonDeductableExpensesPD", "DeductAggregateIncome") = False Then
                SqlStr = "ALTER TABLE Trx_AR_NonDeductableExpensesPD ADD DeductAggregateIncome BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_NonDeductableExpensesPD SET DeductAggregateIncome = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' This acts on Trx_NonDeductableExpensesPD, a table name without the AR_ segment,
            ' which is distinct from Trx_AR_NonDeductableExpensesPD. gf_CreateNewTable does not
            ' create it.
            If clsExtended.CheckIsNewColumnExits("Trx_NonDeductableExpensesPD", "OffsetNonBusinessIncome") = False Then
                SqlStr = "ALTER TABLE Trx_NonDeductableExpensesPD ADD OffsetNonBusinessIncome BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_NonDeductableExpensesPD SET OffsetNonBusinessIncome = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' PioneerStatusPercentage is added as Fin_Value with no backfill, so existing
            ' M_AR_Profile rows hold NULL.
            If clsExtended.CheckIsNewColumnExits("M_AR_Profile", "PioneerStatusPercentage") = False Then
                SqlStr = "ALTER TABLE M_AR_Profile ADD PioneerStatusPercentage Fin_Value"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_BizSource", "PioneerStatus") = False Then
                SqlStr = "ALTER TABLE M_AR_BizSource ADD PioneerStatus BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_BizSource SET PioneerStatus = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' ManualStatutoryPioneerIncome is added to the table created earlier by
            ' gf_CreateNewTable and backfilled to 0.
            If clsExtended.CheckIsNewColumnExits("Trx_AR_ExemptedPioneerIncome", "ManualStatutoryPioneerIncome") = False Then
                SqlStr = "ALTER TABLE Trx_AR_ExemptedPioneerIncome ADD ManualStatutoryPioneerIncome Fin_Value"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_ExemptedPioneerIncome SET ManualStatutoryPioneerIncome = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Four Setup* columns are added to M_AR_AccCode in turn. Three are BIT flags and one
            ' is a Fin_Value, and each is backfilled to 0.
            If clsExtended.CheckIsNewColumnExits("M_AR_AccCode", "SetupUsePercentage") = False Then
                SqlStr = "ALTER TABLE M_AR_AccCode ADD SetupUsePercentage BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_AccCode SET SetupUsePercentage = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_AccCode", "SetupNonDeductExpPercentageOffset") = False Then
                SqlStr = "ALTER TABLE M_AR_AccCode ADD SetupNonDeductExpPercentageOffset Fin_Value"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_AccCode SET SetupNonDeductExpPercentageOffset = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_AccCode", "SetupDeductAggregateIncome") = False Then
                SqlStr = "ALTER TABLE M_AR_AccCode ADD SetupDeductAggregateIncome BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_AccCode SET SetupDeductAggregateIncome = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AR_AccCode", "SetupPartialAllowable") = False Then
                SqlStr = "ALTER TABLE M_AR_AccCode ADD SetupPartialAllowable BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE M_AR_AccCode SET SetupPartialAllowable = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_AR_NonDeductableExpensesPD", "PartialAllowable") = False Then
                SqlStr = "ALTER TABLE Trx_AR_NonDeductableExpensesPD ADD PartialAllowable BIT"
                clsConnection.gf_ExecuteSQL(SqlStr)

                SqlStr = "UPDATE Trx_AR_NonDeductableExpensesPD SET PartialAllowable = 0"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' A single increment after all columns means this step advances the bar by one. Only
            ' an exception, not a failed statement, skips it.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_CreateNewColumn = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Changes the type of existing columns. Here a column being present (True) is what triggers
    ''' ALTER COLUMN, so every run reapplies the type even if it already matches. Many columns
    ''' become the user-defined type Fin_Description. Failed statements are ignored, for example
    ''' when existing data does not fit the new type.
    ''' </summary>
    Public Function gf_AlterTableColumn(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_AlterTableColumn = True
            Dim SqlStr As String

            ' Code and Parent in M_Menu are set to NVARCHAR(60), each only if the column exists.
            If clsExtended.CheckIsNewColumnExits("M_Menu", "Code") = True Then
                SqlStr = "ALTER TABLE M_Menu ALTER COLUMN Code NVARCHAR(60)"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_Menu", "Parent") = True Then
                SqlStr = "ALTER TABLE M_Menu ALTER COLUMN Parent NVARCHAR(60)"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Only this column gets an explicit NVARCHAR(500). The other Description columns in
            ' this method use Fin_Description, whose definition lives in the database.
            If clsExtended.CheckIsNewColumnExits("Trx_AR_UnderOverProvDeferTax", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_AR_UnderOverProvDeferTax ALTER COLUMN Description NVARCHAR(500)"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_MainCategory", "Description") = True Then
                SqlStr = "ALTER TABLE M_MainCategory ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_SubCategory", "Description") = True Then
                SqlStr = "ALTER TABLE M_SubCategory ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_QualifyingAndNon_Details", "Description") = True Then
                SqlStr = "ALTER TABLE M_QualifyingAndNon_Details ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Trx_CapitalAllowance_Main changes its Header column, not Description. The Detail
            ' table below changes Description.
            If clsExtended.CheckIsNewColumnExits("Trx_BalanceAllowanceCharges_Main", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_BalanceAllowanceCharges_Main ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_CapitalAllowance_Main", "Header") = True Then
                SqlStr = "ALTER TABLE Trx_CapitalAllowance_Main ALTER COLUMN Header Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_CapitalAllowance_Detail", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_CapitalAllowance_Detail ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The finance-lease tables change ItemDescription rather than Description, matching
            ' the column names those tables use.
            If clsExtended.CheckIsNewColumnExits("M_FinanceLeaseCreditor", "ItemDescription") = True Then
                SqlStr = "ALTER TABLE M_FinanceLeaseCreditor ALTER COLUMN ItemDescription Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_FinanceLeaseRepayment_Main", "ItemDescription") = True Then
                SqlStr = "ALTER TABLE Trx_FinanceLeaseRepayment_Main ALTER COLUMN ItemDescription Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_FinanceLeaseRepayment_Details", "ItemDescription") = True Then
                SqlStr = "ALTER TABLE Trx_FinanceLeaseRepayment_Details ALTER COLUMN ItemDescription Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_IndustrialAdjustmentAllowance", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_IndustrialAdjustmentAllowance ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_IndustrialAdjustmentAllowance_Deductible", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_IndustrialAdjustmentAllowance_Deductible ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_InvestmentTaxAllowance", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_InvestmentTaxAllowance ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_InvestmentTaxAllowance_Deductible", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_InvestmentTaxAllowance_Deductible ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_ReinvestmentAllowance", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_ReinvestmentAllowance ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_ReinvestmentAllowance_Deductible", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_ReinvestmentAllowance_Deductible ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("M_AccCode", "Description") = True Then
                SqlStr = "ALTER TABLE M_AccCode ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_UnderOverProvision", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_UnderOverProvision ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' SQL Server will not alter a column that is part of a primary key.
            ' gf_DropAddCONSTRAINT makes Description part of PK_Trx_GeneralValue, so while that
            ' key exists this statement fails, and the failure is ignored.
            If clsExtended.CheckIsNewColumnExits("Trx_GeneralValue", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_GeneralValue ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_GroupRelief", "Description") = True Then
                SqlStr = "ALTER TABLE Trx_GroupRelief ALTER COLUMN Description Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The bar advances once after all alterations, whether or not individual statements
            ' succeeded.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_AlterTableColumn = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Changes ItemDescription on both Trx_EquityComponents tables to Fin_Description. SQL Server
    ''' will not alter a column used in a key, so the keys that include it are dropped first and
    ''' recreated afterwards. The foreign key is dropped before the primary key it references, and
    ''' recreated after it. CheckIsNewViewExits is called with constraint names to test for the
    ''' constraints.
    ''' </summary>
    Public Function gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT = True
            Dim SqlStr As String

            ' The foreign key on the details table references the main table's primary key. It
            ' must be removed first, or dropping PK_Trx_EquityComponents_Main_1 fails.
            If clsExtended.CheckIsNewViewExits("FK_Trx_EquityComponents_Details_Trx_EquityComponents_Main1") = True Then
                SqlStr = "ALTER TABLE Trx_EquityComponents_Details " & vbCrLf & _
                                "DROP CONSTRAINT FK_Trx_EquityComponents_Details_Trx_EquityComponents_Main1"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' With the primary key gone, nothing blocks the ALTER COLUMN on
            ' Trx_EquityComponents_Main.ItemDescription below.
            If clsExtended.CheckIsNewViewExits("PK_Trx_EquityComponents_Main_1") = True Then
                SqlStr = "ALTER TABLE Trx_EquityComponents_Main " & vbCrLf & _
                                "DROP CONSTRAINT PK_Trx_EquityComponents_Main_1"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' Both tables get the same type for ItemDescription. The recreated foreign key needs
            ' matching column types on both sides.
            If clsExtended.CheckIsNewColumnExits("Trx_EquityComponents_Main", "ItemDescription") = True Then
                SqlStr = "ALTER TABLE Trx_EquityComponents_Main ALTER COLUMN ItemDescription Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewColumnExits("Trx_EquityComponents_Details", "ItemDescription") = True Then
                SqlStr = "ALTER TABLE Trx_EquityComponents_Details ALTER COLUMN ItemDescription Fin_Description"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The check runs again after the drop. If the earlier drop failed the key still
            ' exists, and no second key is added. The key is clustered on ItemDescription,
            ' CompanyID, FiscalYear and FiscalMonth, and adding it fails if those four values
            ' repeat in any rows.
            If clsExtended.CheckIsNewViewExits("PK_Trx_EquityComponents_Main_1") = False Then
                SqlStr = "ALTER TABLE Trx_EquityComponents_Main " & vbCrLf & _
                                "ADD CONSTRAINT PK_Trx_EquityComponents_Main_1 PRIMARY KEY CLUSTERED (ItemDescription ASC, CompanyID ASC, FiscalYear ASC, FiscalMonth ASC) WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, SORT_IN_TEMPDB = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            If clsExtended.CheckIsNewViewExits("FK_Trx_EquityComponents_Details_Trx_EquityComponents_Main1") = False Then
                ' WITH CHECK validates existing detail rows against the main table, so the ADD
                ' fails if any detail row has no matching main row. ON UPDATE CASCADE carries key
                ' changes in the main table down to the detail rows.
                SqlStr = "ALTER TABLE Trx_EquityComponents_Details WITH CHECK ADD CONSTRAINT FK_Trx_EquityComponents_Details_Trx_EquityComponents_Main1 FOREIGN KEY(ItemDescription, CompanyID, FiscalYear, FiscalMonth) REFERENCES Trx_EquityComponents_Main (ItemDescription, CompanyID, FiscalYear, FiscalMonth) ON UPDATE CASCADE"
                clsConnection.gf_ExecuteSQL(SqlStr)

                ' This enables the constraint by name. It was already added WITH CHECK, so the
                ' statement confirms the enabled state.
                SqlStr = "ALTER TABLE Trx_EquityComponents_Details CHECK CONSTRAINT FK_Trx_EquityComponents_Details_Trx_EquityComponents_Main1"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The bar advances once at the end. Failed statements do not prevent it.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the primary key on Trx_GeneralValue. Whichever of the two known key names exists is
    ''' dropped, and PK_Trx_GeneralValue is then added over five columns. Statement failures are
    ''' ignored, so the method can return True with no key, or with the old key, in place.
    ''' </summary>
    Public Function gf_DropAddCONSTRAINT(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_DropAddCONSTRAINT = True
            Dim SqlStr As String
            Dim CONSTRAINTName As String

            ' One variable holds the constraint name for each existence check. The DROP text
            ' repeats the name literally, so both must be edited together.
            CONSTRAINTName = "PK_Trx_GeneralValue"
            If clsExtended.CheckIsNewViewExits(CONSTRAINTName) = True Then
                SqlStr = "ALTER TABLE Trx_GeneralValue " & vbCrLf & _
                                "DROP CONSTRAINT PK_Trx_GeneralValue"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            CONSTRAINTName = "PK_Trx_GeneralValue_1"
            If clsExtended.CheckIsNewViewExits(CONSTRAINTName) = True Then
                SqlStr = "ALTER TABLE Trx_GeneralValue " & vbCrLf & _
                                "DROP CONSTRAINT PK_Trx_GeneralValue_1"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If

            ' The check runs again after both drops. If dropping PK_Trx_GeneralValue failed, it
            ' still exists and no new key is added.
            CONSTRAINTName = "PK_Trx_GeneralValue"
            If clsExtended.CheckIsNewViewExits(CONSTRAINTName) = False Then
                SqlStr = "ALTER TABLE Trx_GeneralValue " & vbCrLf & _
                                 "ADD CONSTRAINT PK_Trx_GeneralValue PRIMARY KEY (CompanyID, FiscalYear, FiscalMonth, Code, Description)"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If
            ' The bar advances once after the key work, regardless of which statements succeeded.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_DropAddCONSTRAINT = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Drops a fixed list of named indexes and statistics, each only if it exists on the named
    ''' table. Unlike the column steps, the first failed DROP sets False and exits. That skips the
    ''' remaining drops and the progress increment.
    ''' </summary>
    Public Function gf_DropIndexSTATISTICS(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_DropIndexSTATISTICS = True

            Dim SqlStr As String = ""
            Dim IndexName As String

            ' Index names are used exactly as stored. The name is passed with the table to
            ' CheckIsIndexSTATISTICSExits and repeated in the DROP text, so both must stay in
            ' step.
            IndexName = "_dta_index_M_SubCategory_10_1870629707__K5_K1_K2_4"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "M_SubCategory") = True Then
                ' DROP INDEX name ON table is the form SQL Server uses for an index on a table.
                SqlStr = "DROP INDEX _dta_index_M_SubCategory_10_1870629707__K5_K1_K2_4 ON M_SubCategory"
                ' Exit Function keeps the False set on the line above as the result.
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If

            IndexName = "_dta_index_Trx_CapitalAllowance_Main_10_226099846__K2_K6_K1_3"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "Trx_CapitalAllowance_Main") = True Then
                SqlStr = "DROP INDEX _dta_index_Trx_CapitalAllowance_Main_10_226099846__K2_K6_K1_3 ON Trx_CapitalAllowance_Main"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If

            IndexName = "_dta_stat_226099846_6_4_2"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "Trx_CapitalAllowance_Main") = True Then
                ' Statistics objects use the DROP STATISTICS table.name form, not the ON form used
                ' for indexes.
                SqlStr = "DROP STATISTICS Trx_CapitalAllowance_Main._dta_stat_226099846_6_4_2"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If

            IndexName = "_dta_stat_226099846_6_3_4_2"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "Trx_CapitalAllowance_Main") = True Then
                SqlStr = "DROP STATISTICS Trx_CapitalAllowance_Main._dta_stat_226099846_6_3_4_2"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If

            IndexName = "_dta_stat_226099846_3_1_2_6"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "Trx_CapitalAllowance_Main") = True Then
                SqlStr = "DROP STATISTICS Trx_CapitalAllowance_Main._dta_stat_226099846_3_1_2_6"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If


            IndexName = "_dta_stat_226099846_1_4_2_3_6"
            If clsExtended.CheckIsIndexSTATISTICSExits(IndexName, "Trx_CapitalAllowance_Main") = True Then
                SqlStr = "DROP STATISTICS Trx_CapitalAllowance_Main._dta_stat_226099846_1_4_2_3_6"
                If clsConnection.gf_ExecuteSQL(SqlStr) = False Then
                    gf_DropIndexSTATISTICS = False
                    Exit Function
                End If
            End If
            ' The bar advances only when every drop succeeded or its object was absent.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_DropIndexSTATISTICS = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Removes the DateOfPurchase and Fin_Class_Code columns from M_AR_AssetItem if they exist, and
    ''' their data is lost. A DROP COLUMN fails in SQL Server while an index or constraint depends
    ''' on the column. That failure is ignored, and the method still returns True.
    ''' </summary>
    Public Function gf_dropColumn(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Try
            gf_dropColumn = True
            Dim SqlStr As String

            ' The existence check makes reruns skip this drop once the column is gone.
            If clsExtended.CheckIsNewColumnExits("M_AR_AssetItem", "DateOfPurchase") = True Then
                SqlStr = "ALTER TABLE M_AR_AssetItem DROP COLUMN DateOfPurchase"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If


            If clsExtended.CheckIsNewColumnExits("M_AR_AssetItem", "Fin_Class_Code") = True Then
                SqlStr = "ALTER TABLE M_AR_AssetItem DROP COLUMN Fin_Class_Code"
                clsConnection.gf_ExecuteSQL(SqlStr)
            End If
            ' The bar advances once after both drop attempts.
            inForm.progressFinDeferTax.Increment(1)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gf_dropColumn = False
            globalModule.gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

End Class
