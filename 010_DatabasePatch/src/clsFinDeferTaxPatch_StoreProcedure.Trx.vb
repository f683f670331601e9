Option Explicit On

Imports System.Data.SqlClient

Partial Public Class clsFinDeferTaxPatch_StoreProcedure

#Region "Store Procedure"

    ''' <summary>
    ''' Installs or refreshes every stored procedure script held in the project resources, one at a
    ''' time, waiting on each before sending the next. Returns True only when every script reported
    ''' success and nothing threw. The first script whose execution returns False ends the run with
    ''' False, and no later script is sent. This function opens no transaction and undoes nothing,
    ''' so scripts that ran before a failure stay applied. A rerun starts again from the first
    ''' script. inForm is used only for its progressFinDeferTax bar.
    ''' </summary>
    Public Function gf_Trx_StoreProcedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean

        ' An exception from an existence check, a resource read or an execution lands in the Catch
        ' below. No Finally follows, so an Exit Function inside the Try returns at once with
        ' nothing further run.
        Try

            ' Holds the refresh script for the step in hand. It is reused by every step, so its
            ' value only matters between its assignment and the execute call right after.
            Dim strSQL As String
            ' Holds a create script. It is assigned only inside a branch where the existence check
            ' reported the procedure missing.
            Dim strStoredProcedure As String
            ' Set before any script runs so that a run reaching the end returns True. Exit
            ' Function returns whatever the function name holds at that moment, so every early
            ' exit below sets False first. A new step that exits without doing so would report
            ' success after a failure.
            gf_Trx_StoreProcedure = True

            ''Capital Allowance -----------------------------------------
            strSQL = My.Resources.Finproc_Trx_BalanceAllowanceChargesReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Must be set before leaving, because the function name still holds True from the
                ' start.
                gf_Trx_StoreProcedure = False
                ' Stops at the first failed script. Every script after this one, in both the
                ' unchecked block and the AR section, is skipped on this pass.
                Exit Function
            End If

            ' Scripts in this first block have no existence check, unlike the AR section further
            ' down, so each is sent on every pass. Thirty-seven of them run here before the bar
            ' first moves. Reordering them changes which ones are already applied when a later one
            ' fails.
            strSQL = My.Resources.Finproc_Trx_BusinessLosses_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the second script of the pass, sent only after
                ' BalanceAllowanceChargesReport returned True. A False here returns with one
                ' script from this pass applied and the progress bar not yet moved. The next call
                ' starts again at BalanceAllowanceChargesReport.
                gf_Trx_StoreProcedure = False
                ' This exit does not run the Catch block, because nothing was thrown. The shared
                ' error handler is called only on the exception path, so a script that returns
                ' False reaches the caller only as the False result. No message or log entry comes
                ' from this function for that case.
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_CapitalAllowance_MainReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Two scripts have returned True before this branch: BalanceAllowanceChargesReport
                ' and BusinessLosses_Computation. A False from CapitalAllowance_MainReport returns
                ' with those two applied, and the thirty-four scripts after it in this block are
                ' not sent.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_CapitalAllowances_Details_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the fourth script. A False here stops the pass with three applied, so
                ' CapitalAllowance_MainReport is already refreshed on this pass while its details
                ' computation is not.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_CapitalAllowanceSummaryReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' CapitalAllowanceSummaryReport is the fifth script, so a failure here leaves four
                ' applied. The CapitalAllowanceSummary_Computation resource is the last script of
                ' this block, thirty-two steps later, so on this failure it is not sent at all.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_CurrentTaxLiabilities_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the sixth script, so a False here returns with five applied. None of the
                ' first six scripts is guarded by an existence check. A rerun sends all six again
                ' whether or not an earlier pass applied them.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_DeferredIncomeTDReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' DeferredIncomeTDReport is the seventh script, and failing here leaves six
                ' applied. The AR DeferredIncomeTD procedures are handled much later, right after
                ' the second progress step, each behind its own existence check.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_DeferredTaxLiabilities_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the eighth script. A False here leaves seven applied, and the remaining
                ' twenty-nine scripts of this block are not sent on this pass.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_DefferedTaxAssets_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' DefferedTaxAssets_Computation is the ninth script, so eight are applied when
                ' this branch returns. The AR DefferedTaxAssetsNotRecog procedures are a separate
                ' set of resources, checked and refreshed after the third progress step.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_DoubleDeductNonTaxPDReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the tenth script, and a False here leaves nine applied. The AR
                ' DoubleDeductNonTaxPD procedures, which have existence checks, run after the
                ' second progress step and are not reached on this failure.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' EquityComponents_MainReport and EquityComponents_Select run here unchecked. The AR
            ' EquityComponents procedures are handled later, each with its own create-if-missing
            ' check.
            strSQL = My.Resources.Finproc_Trx_EquityComponents_MainReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the eleventh script, and ten are applied when this branch runs. The bar
                ' has still not moved, because its first step waits for the end of this block.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This resource and Finproc_Trx_AR_EquityComponents_Select are different scripts. The
            ' AR one is checked for existence at the end of the AR EquityComponents group. This
            ' one is sent with no check on each pass that gets this far.
            strSQL = My.Resources.Finproc_Trx_EquityComponents_Select
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Failing here, at the twelfth script, leaves eleven applied, including
                ' EquityComponents_MainReport sent just before.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' ExpendituresUnrealizedGainReport is the thirteenth script. The AR
            ' ExpenditureUnrealizedGain procedures are a separate set of resources, sent after the
            ' second progress step with their own checks.
            strSQL = My.Resources.Finproc_Trx_ExpendituresUnrealizedGainReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Twelve scripts are applied when this branch returns False, and twenty-four are
                ' left unsent in this block.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' FinanceLeaseRepaymentReport is the fourteenth script. On a False, thirteen are
            ' applied and twenty-three remain unsent in this block.
            strSQL = My.Resources.Finproc_Trx_FinanceLeaseRepaymentReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' GeneralValueReport is the fifteenth script. The resources GeneralValueInsert and
            ' GeneralValueUpdate are sent unchecked near the end of the function, after the fifth
            ' progress step.
            strSQL = My.Resources.Finproc_Trx_GeneralValueReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' GeneralValueReportPL is a separate resource from GeneralValueReport and runs right
            ' after it. A failure in the first means the second is not sent.
            strSQL = My.Resources.Finproc_Trx_GeneralValueReportPL


            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' GeneralValueReportPL is the sixteenth script. Failing it leaves fifteen applied,
                ' GeneralValueReport among them.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' GroupRelief_Computation is the seventeenth script and is sent unchecked here. The AR
            ' GroupRelief procedures are checked and refreshed after the third progress step. The
            ' unchecked GroupReliefInsert and GroupReliefUpdate scripts are sent near the end.
            strSQL = My.Resources.Finproc_Trx_GroupRelief_Computation
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Sixteen scripts are applied when this branch returns False.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' GroupReliefReport is the eighteenth script and follows its computation script
            ' directly. On any pass that reaches it, GroupRelief_Computation has already returned
            ' True.
            strSQL = My.Resources.Finproc_Trx_GroupReliefReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' A False here leaves seventeen applied. The GroupRelief computation is refreshed
                ' on this pass, but its report is not.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' IndustrialAdjustmentAllowance_Computation is the nineteenth script, and eighteen
                ' are applied when this branch runs.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The Deductible computation script follows the IndustrialAdjustmentAllowance
            ' computation script and comes before its report. The same three-part order repeats
            ' for InvestmentTaxAllowance and ReinvestmentAllowance below.
            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' The Deductible computation is the twentieth script, so a False here leaves
                ' nineteen applied. The IndustrialAdjustmentAllowance computation is refreshed,
                ' while its Deductible computation and report are not.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowanceReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' The report is the twenty-first script and closes this three-part run. Twenty
                ' scripts are applied if it fails.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' InvestmentTaxAllowance_Computation is the twenty-second script and starts the
                ' second three-part run. A False leaves twenty-one applied.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the twenty-third script. The AR side later uses a different
            ' Deduct_Computation resource for this area, checked for existence before it is
            ' refreshed.
            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Twenty-two scripts are applied when this branch returns False.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowanceReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' InvestmentTaxAllowanceReport is the twenty-fourth script. Failing it leaves
                ' twenty-three applied, and the ReinvestmentAllowance run below is not sent.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' NonBusinessIncomeReport, the twenty-fifth script, sits between the
            ' InvestmentTaxAllowance and ReinvestmentAllowance runs. It is sent only after all
            ' three InvestmentTaxAllowance scripts have returned True.
            strSQL = My.Resources.Finproc_Trx_NonBusinessIncomeReport


            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Twenty-four scripts are applied on this failure.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the twenty-sixth script. The PD and TD report scripts run one after the
            ' other here. The AR groups for the same two areas run right after the PLBeforeTax
            ' group, PD before TD.
            strSQL = My.Resources.Finproc_Trx_NonDeductableExpensesPDReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' A False from the PD report leaves twenty-five applied, and the TD report below
                ' is not reached.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the twenty-seventh script. Another TD report resource,
            ' Finproc_Trx_Trx_NonDeductableExpensesTDReport, is sent eight steps later as the
            ' thirty-fifth script.
            strSQL = My.Resources.Finproc_Trx_NonDeductableExpensesTDReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Twenty-six scripts are applied on a False here.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' ReinvestmentAllowance_Computation is the twenty-eighth script and starts the
                ' third three-part run. A failure leaves twenty-seven applied.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_Deductible_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the twenty-ninth script. A failure leaves twenty-eight applied, with the
                ' ReinvestmentAllowance computation refreshed and its Deductible computation and
                ' report not.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            'Store Procedure 9/12/2013
            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowanceReport

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' The thirtieth script closes the last three-part run, and twenty-nine are applied
                ' if it fails.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' Sec108TaxCredit_Computation is the thirty-first script. Its report follows directly,
            ' so the report is sent only after the computation returns True.
            strSQL = My.Resources.Finproc_Trx_Sec108TaxCredit_Computation
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Thirty scripts are applied on this failure.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the thirty-second script, and a False leaves thirty-one applied.
            strSQL = My.Resources.Finproc_Trx_Sec108TaxCreditReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' TaxWrittenDown_Computation is the thirty-third script. Like Sec108, it is paired
            ' with its report immediately after.
            strSQL = My.Resources.Finproc_Trx_TaxWrittenDown_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Thirty-two scripts are applied on this failure.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' This is the thirty-fourth script, and a False leaves thirty-three applied.
            strSQL = My.Resources.Finproc_Trx_TaxWrittenDownReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' Finproc_Trx_Trx_NonDeductableExpensesTDReport is a different resource from
            ' Finproc_Trx_NonDeductableExpensesTDReport sent earlier. Both run on every pass.
            strSQL = My.Resources.Finproc_Trx_Trx_NonDeductableExpensesTDReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' This is the thirty-fifth script. Failing it leaves thirty-four applied, and the
                ' other TD report resource, sent as the twenty-seventh, is already among them.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' UnderOverProvisionReport is the thirty-sixth script. The unchecked
            ' UnderOverProvisionInsert and UnderOverProvisionUpdate resources are sent much later,
            ' just before RateOfCapitalAllowance.
            strSQL = My.Resources.Finproc_Trx_UnderOverProvisionReport
            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Thirty-five scripts are applied on this failure.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the last script of the unchecked block. It runs after the
            ' CapitalAllowanceSummaryReport script, so the progress step below marks all 37 as
            ' sent.
            strSQL = My.Resources.Finproc_Trx_CapitalAllowanceSummary_Computation

            'Execute the Store Procedure
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' Thirty-six scripts are applied here. The first progress step comes only after
                ' this script, so the bar is still at its starting value when this branch returns
                ' False.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the first of six progress steps in this function, and it is reached only
            ' after all 37 scripts above succeeded. ProgressBar.Increment clamps the value at the
            ' bar's Maximum, so extra steps never push it past the end. On an early exit the bar
            ' is left where it stands; this function neither resets nor completes it.
            inForm.progressFinDeferTax.Increment(1)
            ' DoEvents pumps pending window messages so the bar repaints. Without it the form
            ' would not redraw until the whole run returned, because this function waits on each
            ' script in turn.
            Application.DoEvents()

            '***********************************************************************************************
            'Finproc_Trx_AR_CAEntry_BFRetrieve
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_BFRetrieve") = False Then
                ' This is the pattern for the AR procedures from here on. The create script runs
                ' only when the existence check reports the procedure absent, and the refresh
                ' script below always runs. A fresh database gets both, and one that already has
                ' the procedure gets only the refresh. The literal name passed to the check must
                ' match the procedure the create script defines. If it does not, the check keeps
                ' reporting it missing and the create script is sent on every pass.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_BFRetrieve_Create
                ' A failed create ends the run here, and the refresh for the same procedure is not
                ' tried.
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    ' A failed create here comes after all thirty-seven unchecked scripts returned
                    ' True and after the first progress step, so the bar is one step up when False
                    ' is returned. The next pass resends the thirty-seven before it reaches this
                    ' check again.
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Runs whether or not the create step above ran, so it is sent both against a
            ' procedure created a moment ago and against one installed on an earlier pass.
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_BFRetrieve
            ' The same stop-on-first-failure rule as the unchecked block applies.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' On a database without BFRetrieve, this branch is reached after two executes for
                ' it, the create and then the refresh. On a database that already has it, this
                ' branch comes after one. If the check then reports the procedure present, a rerun
                ' sends only the refresh here.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_DetailDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_DetailDelete") = False Then
                ' Each AR_CAEntry procedure gets its own check. One may exist while a sibling is
                ' missing, so only the missing ones are created before every one of them is
                ' refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_DetailDelete_Create
                ' If BFRetrieve was refreshed and this create fails, BFRetrieve stays refreshed.
                ' On the next pass its check, if it now finds the procedure, skips its create, and
                ' this DetailDelete check runs again and sends its create again.
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' The DetailDelete create script stays in strStoredProcedure after this point, but
            ' nothing reads it again. The next missing procedure overwrites it before its own
            ' execute.
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_DetailDelete
            ' Failing here after a create that returned True leaves DetailDelete created on this
            ' pass but not refreshed. A rerun sends only this refresh for it, provided the check
            ' then reports it present.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_DetailInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_DetailInsert") = False Then
                ' DetailInsert is the third CAEntry procedure. Its check string is the same text
                ' as the name of the refresh resource assigned after the If, and the create
                ' resource is that name with _Create added.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' BFRetrieve, DetailDelete and DetailInsert have been handled in turn by this point. A
            ' False from this refresh leaves the first two CAEntry procedures refreshed on this
            ' pass.
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_MainDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_MainDelete") = False Then
                ' MainDelete comes after both detail procedures. A failed create here leaves the
                ' three earlier CAEntry procedures refreshed and four untouched on this pass:
                ' MainDelete, MainInsert, MainUpdate and RestoreInsert.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_MainInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_MainInsert") = False Then
                ' Take a database holding every CAEntry procedure except MainInsert. The first
                ' four checks return True and send four refreshes. This check returns False and
                ' sends the create, and the refresh follows, making six executes so far in this
                ' group.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_MainUpdate
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_MainUpdate") = False Then
                ' Continuing that trace, MainUpdate is present, so its check returns True and one
                ' refresh is sent. That brings the group to seven executes by the end of this
                ' step.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_CAEntry_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CAEntry_RestoreInsert") = False Then
                ' RestoreInsert closes the CAEntry group. With all seven CAEntry procedures
                ' missing, the group sends fourteen executes, two per procedure. With all seven
                ' present, it sends seven.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CAEntry_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False from this refresh ends the run before any Disposal procedure is checked.
            strSQL = My.Resources.Finproc_Trx_AR_CAEntry_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_DetailDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_DetailDelete") = False Then
                ' This Disposal group mirrors the CAEntry group: detail delete and insert, then
                ' main delete, insert and update, then restore insert. Each has its own check and
                ' create script.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_DetailDelete_Create
                ' The Disposal group starts here. A failure of this create leaves all seven
                ' CAEntry procedures refreshed on this pass while no Disposal procedure has been
                ' touched.
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_DetailInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_DetailInsert") = False Then
                ' Disposal follows the same detail order as CAEntry. A rerun after a failure in
                ' this group repeats the CAEntry steps first, sending seven executes there when
                ' all seven CAEntry procedures exist.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_MainDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_MainDelete") = False Then
                ' Disposal_MainDelete differs from CAEntry_MainDelete only in the area segment of
                ' the name. Each is checked independently, so one may be created while the other
                ' is not.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_MainInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_MainInsert") = False Then
                ' With all seven Disposal procedures present, this group sends seven refreshes.
                ' With only MainInsert missing, it sends eight, and the create here is the extra
                ' one.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_MainUpdate
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_MainUpdate") = False Then
                ' MainUpdate is the fifth Disposal procedure. A False from its create leaves
                ' DetailDelete, DetailInsert, MainDelete and MainInsert of this group refreshed on
                ' this pass.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_RestoreInsert") = False Then
                ' RestoreInsert is the sixth of the seven Disposal procedures. Only
                ' ValidatedCARetrieve follows it in this group.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Disposal_ValidatedCARetrieve
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_ValidatedCARetrieve") = False Then
                ' ValidatedCARetrieve closes the Disposal group. A failure here leaves the whole
                ' Entry, HPEntry and Transfer groups below unsent.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_ValidatedCARetrieve_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_ValidatedCARetrieve
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_DetailDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_DetailDelete") = False Then
                ' The Entry group has the same detail, main and restore shape as the two groups
                ' above, with one check per procedure.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_DetailDelete_Create
                ' Entry has six procedures and no retrieve. If its first create fails, the
                ' fourteen CAEntry and Disposal procedures are already refreshed on this pass.
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_DetailInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_DetailInsert") = False Then
                ' On a database with every Entry procedure installed, Entry adds six executes. On
                ' one missing all of them, it adds twelve.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_MainDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_MainDelete") = False Then
                ' Entry, HPEntry and FLEntry each have a MainDelete, and their names differ only
                ' in the area segment. Each check is made with its own string and returns its own
                ' answer.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_MainInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_MainInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_MainUpdate
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_MainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Entry_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Entry_RestoreInsert") = False Then
                ' Entry_RestoreInsert is the last Entry procedure, and the HPEntry group starts
                ' right after its refresh.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Entry_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Entry_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_DetailDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_DetailDelete") = False Then
                ' The HPEntry group follows the same shape. Its six procedures are checked and
                ' created independently of one another.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_DetailDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' On a pass that reaches this refresh, twenty procedures have already been handled:
            ' seven CAEntry, seven Disposal and six Entry.
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_DetailInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_DetailInsert") = False Then
                ' A False from this create leaves HPEntry_DetailDelete refreshed and the other
                ' five HPEntry procedures untouched.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_MainDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_MainDelete") = False Then
                ' Three HPEntry procedures remain after this one: MainInsert, MainUpdate and
                ' RestoreInsert.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_MainInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_MainInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_MainUpdate
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_MainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_HPEntry_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_HPEntry_RestoreInsert") = False Then
                ' RestoreInsert is the sixth and last HPEntry procedure. Twenty-six procedures
                ' have been handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_HPEntry_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_HPEntry_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_DetailDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_DetailDelete") = False Then
                ' The Transfer group follows the same shape, plus a ValidatedRetrieve at the end.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_DetailDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False here leaves twenty-six procedures refreshed. The Transfer group has gone no
            ' further than the DetailDelete create, if that ran.
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_DetailInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_DetailInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_MainDelete
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_MainDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_MainInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_MainInsert") = False Then
                ' With only Transfer_MainInsert missing, this group sends eight executes: seven
                ' refreshes and this one create.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_MainUpdate
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_MainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_RestoreInsert") = False Then
                ' RestoreInsert is the sixth of the seven Transfer procedures, and
                ' ValidatedRetrieve follows it.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            'Finproc_Trx_AR_Transfer_ValidatedRetrieve
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_ValidatedRetrieve") = False Then
                ' ValidatedRetrieve is the last Transfer procedure before the PLBeforeTax group.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_ValidatedRetrieve_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' When this refresh returns True, thirty-three procedures have been handled since the
            ' first progress step: seven CAEntry, seven Disposal, six Entry, six HPEntry and seven
            ' Transfer.
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_ValidatedRetrieve
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            'Finproc_Trx_AR_PLBeforeTax_RestoreInsert
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PLBeforeTax_RestoreInsert") = False Then
                ' From here the groups change shape to RestoreInsert, Delete, Insert, Update for
                ' one area each. Each procedure still gets its own check before its refresh.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PLBeforeTax_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' PLBeforeTax_RestoreInsert runs before the Delete, Insert and Update procedures of
            ' its area. The Entry-style groups above put RestoreInsert after their detail and main
            ' procedures.
            strSQL = My.Resources.Finproc_Trx_AR_PLBeforeTax_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' This check has no comment line naming it, but it follows the same rule. The literal
            ' name must match the procedure the create script defines.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PLBeforeTaxDelete") = False Then
                ' Here the verb is joined to the area with no underscore (PLBeforeTaxDelete),
                ' while RestoreInsert keeps one (PLBeforeTax_RestoreInsert). The check string
                ' takes the same form as its resource.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PLBeforeTaxDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PLBeforeTaxDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PLBeforeTaxInsert") = False Then
                ' PLBeforeTaxInsert is the third of four PLBeforeTax procedures. A failed create
                ' here leaves RestoreInsert and Delete refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PLBeforeTaxInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PLBeforeTaxInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PLBeforeTaxUpdate") = False Then
                ' Update closes the PLBeforeTax group. Thirty-seven procedures have been handled
                ' once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PLBeforeTaxUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PLBeforeTaxUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            '************************************************************************************************

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert") = False Then
                ' These are the NonDeductableExpensesPD procedures, in the order RestoreInsert,
                ' Delete, Insert, Update. A different, unchecked NonDeductableExpensesPD Insert
                ' and Update pair is sent later in this function.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False from this refresh leaves all four PLBeforeTax procedures refreshed while no
            ' other NonDeductableExpensesPD procedure has been touched.
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesPDDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesPDInsert") = False Then
                ' With every PD procedure in this group already installed, the group sends four
                ' refreshes. With none installed, it sends eight executes.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesPDUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesPDUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the NonDeductableExpensesTD procedures, in the same four-part order as the
            ' PD group above.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert") = False Then
                ' The TD group runs directly after the PD group, so a failed TD create leaves all
                ' four PD procedures refreshed on this pass.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesTDDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesTDInsert") = False Then
                ' TDInsert is the third TD procedure. Failing its create leaves TD_RestoreInsert
                ' and TDDelete refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonDeductableExpensesTDUpdate") = False Then
                ' TDUpdate is the last procedure before the second progress step. Forty-five
                ' procedures have been handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonDeductableExpensesTDUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            ' After this call the bar is two steps past its starting value. inForm is passed
            ' ByRef, but the function only reads it to reach the bar and never assigns it, so the
            ' caller's reference is unchanged.
            inForm.progressFinDeferTax.Increment(1)
            ' DoEvents also dispatches queued clicks and key presses, so handlers on inForm can
            ' run here, between two scripts, before the next check is made.
            Application.DoEvents()
            ' The second progress step sits just above, so this DeferredIncomeTD group is the
            ' first to run after it. Moving that step changes only when the bar advances, not
            ' which scripts run.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' If this refresh fails, the bar already shows two steps even though no
            ' DeferredIncomeTD procedure has been refreshed.
            strSQL = My.Resources.Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DeferredIncomeTDDelete") = False Then
                ' DeferredIncomeTD keeps the RestoreInsert, Delete, Insert, Update order used by
                ' the PD and TD areas just before the second progress step.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DeferredIncomeTDDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DeferredIncomeTDDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DeferredIncomeTDInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DeferredIncomeTDInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DeferredIncomeTDInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DeferredIncomeTDUpdate") = False Then
                ' DeferredIncomeTDUpdate closes this group. Forty-nine procedures have been
                ' handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DeferredIncomeTDUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DeferredIncomeTDUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the DoubleDeductNonTaxPD procedures, in the order RestoreInsert, Delete,
            ' Insert, Update, each checked on its own.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DoubleDeductNonTaxPDDelete") = False Then
                ' A failed create for DoubleDeductNonTaxPDDelete leaves
                ' DoubleDeductNonTaxPD_RestoreInsert refreshed. The unchecked
                ' DoubleDeductNonTaxPDReport sent in the first block is a separate resource.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DoubleDeductNonTaxPDInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate") = False Then
                ' This is the fourth DoubleDeductNonTaxPD procedure. Fifty-three procedures are
                ' handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' These are the ExpenditureUnrealizedGain procedures, in the same four-part order.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' The first block's ExpendituresUnrealizedGainReport is a different resource, and
            ' nothing in this group reads whether it was sent.
            strSQL = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExpenditureUnrealizedGainDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExpenditureUnrealizedGainInsert") = False Then
                ' With only ExpenditureUnrealizedGainInsert missing, this group sends five
                ' executes: four refreshes and one create.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Fifty-seven procedures are handled once this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the NonBusinessIncome procedures, in the same four-part order.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonBusinessIncome_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonBusinessIncome_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonBusinessIncome_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonBusinessIncomeDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonBusinessIncomeDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonBusinessIncomeDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonBusinessIncomeInsert") = False Then
                ' A failed create for NonBusinessIncomeInsert leaves its RestoreInsert and Delete
                ' refreshed on this pass.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonBusinessIncomeInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_NonBusinessIncomeInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_NonBusinessIncomeUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_NonBusinessIncomeUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Sixty-one procedures have been handled when this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_NonBusinessIncomeUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the UtilisationCA procedures. Its Computation procedure is checked and
            ' refreshed separately, after the BusinessLoss group.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UtilisationCA_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UtilisationCA_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UtilisationCA_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UtilisationCADelete") = False Then
                ' Because the UtilisationCA computation waits until after the BusinessLoss group,
                ' a failure anywhere in that group leaves UtilisationCA_Computation unsent. The
                ' four UtilisationCA procedures here would already be refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UtilisationCADelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UtilisationCADelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UtilisationCAInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UtilisationCAInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UtilisationCAInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UtilisationCAUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UtilisationCAUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Sixty-five procedures have been handled when this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_UtilisationCAUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The BusinessLoss group runs in the order RestoreInsert, Delete,
            ' BusinessLosses_Computation, Insert, Update. The Computation pair sits between Delete
            ' and Insert, so a failure there leaves Insert and Update unsent.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_BusinessLoss_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_BusinessLoss_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_BusinessLoss_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_BusinessLossDelete") = False Then
                ' A failed create for BusinessLossDelete leaves BusinessLoss_RestoreInsert
                ' refreshed, and the computation, Insert and Update procedures of this area
                ' untouched.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_BusinessLossDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_BusinessLossDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The name checked here is BusinessLosses, plural, while the group's other procedures
            ' use BusinessLoss. The check uses the string as written, and it must match the
            ' procedure the create script defines.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_BusinessLosses_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_BusinessLosses_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' On a database missing this area, the executes so far run as follows: RestoreInsert
            ' create and refresh, Delete create and refresh, then this computation's create and
            ' refresh, six in all.
            strSQL = My.Resources.Finproc_Trx_AR_BusinessLosses_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_BusinessLossInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_BusinessLossInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_BusinessLossInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_BusinessLossUpdate") = False Then
                ' BusinessLossUpdate is the fifth and last procedure of this group. Seventy
                ' procedures are handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_BusinessLossUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_BusinessLossUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' UtilisationCA_Computation runs apart from the UtilisationCA group above, after the
            ' BusinessLoss group.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UtilisationCA_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UtilisationCA_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False here leaves UtilisationCA_RestoreInsert, Delete, Insert and Update refreshed
            ' and this computation not refreshed. Seventy-one procedures are handled if it returns
            ' True.
            strSQL = My.Resources.Finproc_Trx_AR_UtilisationCA_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the COAMapping procedures: RestoreInsert, Delete, Insert, and then
            ' Retrieve where the other groups have Update.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_COAMapping_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_COAMapping_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' RestoreInsert leads this group, as it does in the areas from PLBeforeTax through
            ' BusinessLoss.
            strSQL = My.Resources.Finproc_Trx_AR_COAMapping_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            '*************************************************************************************************
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_COAMappingDelete") = False Then
                ' COAMapping Delete is checked separately from its RestoreInsert above. Each
                ' create runs only for the procedure it names.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_COAMappingDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_COAMappingDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_COAMappingInsert") = False Then
                ' A failed create for COAMappingInsert leaves COAMapping_RestoreInsert and
                ' COAMappingDelete refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_COAMappingInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_COAMappingInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_COAMappingRetrieve") = False Then
                ' Seventy-five procedures are handled once the refresh for COAMappingRetrieve
                ' returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_COAMappingRetrieve_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_COAMappingRetrieve
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            '***************************************************************************************************

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TBImport_RestoreInsert") = False Then
                ' These are the TBImport procedures: RestoreInsert, Delete, Insert. This group has
                ' no Update pair.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TBImport_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TBImport_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            '*************************************************************************************************
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TBImportDelete") = False Then
                ' TBImportDelete is the last procedure before the third progress step. A failure
                ' here, or in its create, returns with the bar at two steps.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TBImportDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TBImportDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The third progress step falls between the TBImport Delete and Insert pairs. It marks
            ' pacing only and has no link to what the scripts do.
            inForm.progressFinDeferTax.Increment(1)
            ' For a bar that started at 0, it reads 3 here, with seventy-seven procedures handled
            ' before this step. The function never resets the bar, so a second call adds to
            ' whatever value the first left.
            Application.DoEvents()

            ' TBImportInsert runs after the progress step. If it fails, the bar already shows
            ' three steps.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TBImportInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TBImportInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TBImportInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The DefferedTaxAssetsNotRecog group starts with its Computation pair, then runs
            ' RestoreInsert, Delete, Insert, Update.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' DefferedTaxAssetsNotRecog_Computation is refreshed before any other procedure of its
            ' area. A False here leaves RestoreInsert, Delete, Insert and Update of the area
            ' untouched on this pass.
            strSQL = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete") = False Then
                ' A failed create for DefferedTaxAssetsNotRecogDelete leaves the computation and
                ' RestoreInsert of this area refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate") = False Then
                ' Update is the fifth procedure of this area. Eighty-three procedures have been
                ' handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' The GroupRelief group starts with its Computation pair, then runs RestoreInsert,
            ' Delete, Insert, Update. The unchecked GroupRelief Insert and Update scripts are sent
            ' later in this function.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_GroupRelief_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_GroupRelief_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' AR_GroupRelief_Computation is a different resource from the GroupRelief_Computation
            ' script sent unchecked in the first block. Both are sent on a full pass, the
            ' unchecked one first.
            strSQL = My.Resources.Finproc_Trx_AR_GroupRelief_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_GroupRelief_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_GroupRelief_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_GroupRelief_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_GroupReliefDelete") = False Then
                ' GroupReliefDelete follows RestoreInsert. A failed create here leaves the
                ' computation and RestoreInsert refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_GroupReliefDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_GroupReliefDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_GroupReliefInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_GroupReliefInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_GroupReliefInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_GroupReliefUpdate") = False Then
                ' Eighty-eight procedures are handled once the GroupReliefUpdate refresh returns
                ' True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_GroupReliefUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_GroupReliefUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The IndustrialAdjAllowance_Deduct procedures come first: Computation, RestoreInsert,
            ' Delete, Insert, Update. The IndustrialAdjustmentAllowance procedures follow in the
            ' same order.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' The Deduct computation refresh leads its area. A False here leaves all ten
            ' procedures of the two Industrial groups unrefreshed on this pass, though this
            ' computation may have just been created.
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate") = False Then
                ' DeductUpdate closes the Deduct group. Ninety-three procedures are handled once
                ' its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This group uses the long IndustrialAdjustmentAllowance form of the name, while the
            ' Deduct group above uses IndustrialAdjAllowance. Each check passes its string exactly
            ' as the create script names it.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False here leaves the five Deduct procedures refreshed and none of the five
            ' IndustrialAdjustmentAllowance procedures refreshed.
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert") = False Then
                ' With only IndustrialAdjustmentAllowanceInsert missing, this group sends six
                ' executes: five refreshes and one create.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate") = False Then
                ' This is the fifth procedure of the group. Ninety-eight procedures are handled
                ' once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            '******************************************************************************************
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_Computation") = False Then
                ' InvestmentTaxAllowance runs Computation and the Deduct group first, then its own
                ' RestoreInsert, Delete, Insert, Update. This is a different order from the
                ' IndustrialAdjustmentAllowance groups above.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False from this refresh leaves all ten InvestmentTaxAllowance procedures
            ' unrefreshed on this pass. Only this computation may have been created.
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The Deduct Computation runs straight after the main Computation, before any Deduct
            ' RestoreInsert.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert") = False Then
                ' InvestmentTaxAllowance_Deduct_RestoreInsert is the third of ten procedures in
                ' this area. The two computations before it are refreshed by the time this check
                ' runs.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate") = False Then
                ' DeductUpdate closes the Deduct part. After its refresh, the main RestoreInsert,
                ' Delete, Insert and Update of this area remain.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert") = False Then
                ' The main RestoreInsert comes sixth of ten here. In the
                ' IndustrialAdjustmentAllowance group, the main RestoreInsert comes second of
                ' five.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowanceDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowanceInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_InvestmentTaxAllowanceUpdate") = False Then
                ' InvestmentTaxAllowanceUpdate is the tenth and last procedure of this area. One
                ' hundred and eight procedures are handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_InvestmentTaxAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If
            '******************************************************************************************
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_Computation") = False Then
                ' ReinvestmentAllowance uses the same order as InvestmentTaxAllowance:
                ' Computation, the Deduct group, then the main RestoreInsert, Delete, Insert,
                ' Update.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False here leaves every ReinvestmentAllowance procedure unrefreshed on this pass,
            ' with the bar still at three steps.
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation") = False Then
                ' The Deduct computation is the second of the nine ReinvestmentAllowance
                ' procedures handled before the fourth progress step.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate") = False Then
                ' DeductUpdate is the sixth ReinvestmentAllowance procedure. The main
                ' RestoreInsert, Delete and Insert follow before the progress step, and Update
                ' follows after it.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowanceDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowanceInsert") = False Then
                ' ReinvestmentAllowanceInsert is the last procedure before the fourth progress
                ' step. One hundred and seventeen procedures are handled once its refresh returns
                ' True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The fourth progress step falls inside the ReinvestmentAllowance group, between its
            ' Insert and Update pairs.
            inForm.progressFinDeferTax.Increment(1)
            ' For a bar that started at 0, it reads 4 here. The form can repaint and handle queued
            ' input during this call, but nothing in this function reads that input.
            Application.DoEvents()

            ' ReinvestmentAllowanceUpdate runs after the fourth step. A failure here leaves the
            ' bar at four steps.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ReinvestmentAllowanceUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and eighteen procedures are handled once this refresh returns True,
            ' which completes the ten ReinvestmentAllowance procedures.
            strSQL = My.Resources.Finproc_Trx_AR_ReinvestmentAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the UnderOverProvCurrentTax procedures, in the order RestoreInsert,
            ' Delete, Insert, Update.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' UnderOverProvCurrentTax starts three four-part areas in a row:
            ' UnderOverProvCurrentTax, UnderOverProvDeferTax and PaymentCurrentTax, all before
            ' CurrentTax_LiabilitiesAsset_Open.
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvCurrentTaxDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvCurrentTaxInsert") = False Then
                ' A failed create for UnderOverProvCurrentTaxInsert leaves its RestoreInsert and
                ' Delete refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and twenty-two procedures are handled when this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the UnderOverProvDeferTax procedures, in the same four-part order as the
            ' current-tax group above.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' The DeferTax group repeats the current-tax group's steps with its own names. A
            ' failure in it leaves all four current-tax procedures refreshed.
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvDeferTaxDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvDeferTaxInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_UnderOverProvDeferTaxUpdate") = False Then
                ' One hundred and twenty-six procedures are handled once the refresh after this
                ' check returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_UnderOverProvDeferTaxUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' These are the PaymentCurrentTax procedures, in the order RestoreInsert, Delete,
            ' Insert, Update.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' PaymentCurrentTax is the third four-part area in a row since the
            ' ReinvestmentAllowance area.
            strSQL = My.Resources.Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PaymentCurrentTaxDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PaymentCurrentTaxInsert") = False Then
                ' With every PaymentCurrentTax procedure present, this area sends four executes.
                ' With all four missing, it sends eight.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PaymentCurrentTaxUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and thirty procedures are handled when this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_PaymentCurrentTaxUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            '----------

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation") = False Then
                ' The CurrentTax_LiabilitiesAsset_Open group starts with its Computation pair,
                ' then runs RestoreInsert, Delete, Insert, Update.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' As in the other areas led by a computation, this refresh precedes RestoreInsert. Its
            ' failure leaves RestoreInsert, Delete, Insert and Update of this area unsent.
            strSQL = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate") = False Then
                ' OpenUpdate is the fifth procedure of this area. One hundred and thirty-five
                ' procedures are handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The AR EquityComponents procedures run in this order: detail delete and insert, main
            ' delete, insert and update, restore insert, then Select. The unchecked
            ' EquityComponents scripts come later in this function.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_DetailsDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_DetailsDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False here stops the AR EquityComponents group at its first procedure. The
            ' unchecked EquityComponents_MainReport and EquityComponents_Select from the first
            ' block were already sent on this pass.
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_DetailsDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_DetailsInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_DetailsInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_DetailsInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_MainDelete") = False Then
                ' A failed create for EquityComponents_MainDelete leaves DetailsDelete and
                ' DetailsInsert refreshed and five procedures of this group untouched.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_MainInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_MainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_RestoreInsert") = False Then
                ' RestoreInsert is sixth of the seven procedures here, and only Select follows it
                ' in this group.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_EquityComponents_Select") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_EquityComponents_Select_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and forty-two procedures are handled once this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_EquityComponents_Select
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' ComputationDepreciation_Select is a single procedure with its own check.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ComputationDepreciation_Select") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ComputationDepreciation_Select_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' ComputationDepreciation_Select sits between the EquityComponents and FLEntry groups.
            ' One hundred and forty-three procedures are handled once its refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_ComputationDepreciation_Select
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The FLEntry group has the same detail, main and restore shape as the earlier Entry
            ' groups.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_DetailDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_DetailDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False from this refresh stops FLEntry at its first procedure, with five more
            ' untouched and the bar at four steps.
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_DetailInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_MainDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_MainInsert") = False Then
                ' With only FLEntry_MainInsert missing, this group sends seven executes: six
                ' refreshes and one create.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_MainUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLEntry_RestoreInsert") = False Then
                ' RestoreInsert is the sixth and last FLEntry procedure. One hundred and
                ' forty-nine procedures are handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLEntry_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLEntry_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The FLPayment_Entry group follows the same shape. Its RestoreInsert pair runs after
            ' the fifth progress step.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_DetailDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_DetailDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' FLPayment_Entry_DetailDelete starts this group. A failure here comes before the
            ' fifth step, so it returns with the bar at four steps.
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_DetailDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_DetailInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_DetailInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_DetailInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_MainDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_MainInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_MainUpdate") = False Then
                ' MainUpdate is the last FLPayment_Entry procedure before the fifth progress step.
                ' One hundred and fifty-four procedures are handled once its refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' The fifth progress step falls inside the FLPayment_Entry group, before its
            ' RestoreInsert pair.
            inForm.progressFinDeferTax.Increment(1)
            ' For a bar that started at 0, it reads 5 here.
            Application.DoEvents()

            ' FLPayment_Entry_RestoreInsert is the last pair of its group. A failure here leaves
            ' the bar at five steps.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FLPayment_Entry_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FLPayment_Entry_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and fifty-five procedures are handled when this refresh returns True,
            ' which closes FLPayment_Entry.
            strSQL = My.Resources.Finproc_Trx_AR_FLPayment_Entry_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            '***********

            strSQL = My.Resources.Finproc_Trx_NonDeductableExpensesPDInsert
            ' This NonDeductableExpensesPD Insert and Update pair has no existence check, unlike
            ' the AR group for the same area. Both scripts are sent on every pass.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' A False from this unchecked Insert stops the run before the Update resource
                ' beside it and before the PioneerLoss group, with the bar at five steps.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_NonDeductableExpensesPDUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' The PioneerLoss group starts with its Computation pair, then runs RestoreInsert,
            ' Delete, Insert, Update.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PioneerLoss_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PioneerLoss_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' PioneerLoss_Computation leads its area. A failure here leaves the area's four other
            ' procedures unsent and the bar at five steps.
            strSQL = My.Resources.Finproc_Trx_AR_PioneerLoss_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PioneerLoss_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PioneerLoss_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PioneerLoss_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PioneerLossDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PioneerLossDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PioneerLossDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PioneerLossInsert") = False Then
                ' A failed create for PioneerLossInsert leaves the computation, RestoreInsert and
                ' Delete of this area refreshed.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PioneerLossInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_PioneerLossInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_PioneerLossUpdate") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_PioneerLossUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and sixty procedures are handled once this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_PioneerLossUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The ExemptedPioneerIncome group uses the same order as PioneerLoss.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExemptedPioneerIncome_Computation") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncome_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' The ExemptedPioneerIncome computation is sent only after all five PioneerLoss
            ' procedures returned True, since a False anywhere above returns first.
            strSQL = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncome_Computation
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExemptedPioneerIncomeDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeDelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExemptedPioneerIncomeInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_ExemptedPioneerIncomeUpdate") = False Then
                ' One hundred and sixty-five procedures are handled once the refresh after this
                ' check returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_ExemptedPioneerIncomeUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' These are the TransferCA procedures: RestoreInsert, Delete, Insert, Update. They are
            ' separate procedures from the Transfer group above.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TransferCA_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TransferCA_RestoreInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' TransferCA_RestoreInsert is checked under its own name. A database holding every
            ' Transfer procedure but no TransferCA procedure still receives the TransferCA
            ' creates.
            strSQL = My.Resources.Finproc_Trx_AR_TransferCA_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TransferCADelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TransferCADelete_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TransferCADelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TransferCAInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TransferCAInsert_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TransferCAInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_TransferCAUpdate") = False Then
                ' One hundred and sixty-nine procedures are handled once the TransferCAUpdate
                ' refresh returns True.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_TransferCAUpdate_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            strSQL = My.Resources.Finproc_Trx_AR_TransferCAUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' Disposal_Retrieve is checked and refreshed here, apart from the Disposal group
            ' earlier.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Disposal_Retrieve") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Disposal_Retrieve_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Disposal_Retrieve is the one hundred and seventieth procedure handled. The seven
            ' Disposal procedures were refreshed much earlier in the run.
            strSQL = My.Resources.Finproc_Trx_AR_Disposal_Retrieve
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' Transfer_Retrieve is checked and refreshed apart from the Transfer group and its
            ' ValidatedRetrieve.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_Transfer_Retrieve") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_Transfer_Retrieve_Create
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' Transfer_Retrieve is the last checked procedure before the unchecked run of
            ' twenty-two scripts. One hundred and seventy-one procedures are handled once this
            ' refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_Transfer_Retrieve
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            '******************************************************************
            strSQL = My.Resources.Finproc_Trx_EquityComponents_DetailsInsert
            ' From here to the UnderOverProvision pair, scripts run with no existence check and
            ' are sent on every pass. Each area's Insert script is sent before its Update.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                ' A False from this first script of the unchecked run leaves all one hundred and
                ' seventy-one checked procedures so far refreshed and twenty-one unchecked scripts
                ' unsent.
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' EquityComponents_DetailsUpdate has no AR counterpart among the checked procedures.
            ' The AR group has DetailsDelete and DetailsInsert but no DetailsUpdate.
            strSQL = My.Resources.Finproc_Trx_EquityComponents_DetailsUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The main Insert and Update pair follows the details pair, so failing here leaves
            ' both details scripts applied.
            strSQL = My.Resources.Finproc_Trx_EquityComponents_MainInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_EquityComponents_MainUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' GeneralValueInsert and GeneralValueUpdate run unchecked, after the four
            ' EquityComponents scripts above.
            strSQL = My.Resources.Finproc_Trx_GeneralValueInsert
            ' A False from GeneralValueInsert leaves four of the twenty-two unchecked scripts
            ' applied, all of them EquityComponents scripts.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_GeneralValueUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' The GroupRelief Insert and Update scripts here are separate resources from the AR
            ' GroupRelief procedures refreshed earlier.
            strSQL = My.Resources.Finproc_Trx_GroupReliefInsert
            ' Six unchecked scripts precede this one in the run, so a False here leaves six
            ' applied.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_GroupReliefUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The Deductible Insert and Update pair runs before the main
            ' IndustrialAdjustmentAllowance pair. InvestmentTaxAllowance and ReinvestmentAllowance
            ' below use the same order.
            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert
            ' Eight unchecked scripts precede this Deductible Insert, and a False here leaves
            ' eight applied.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' The main IndustrialAdjustmentAllowance pair is sent only after both Deductible
            ' scripts returned True. Ten unchecked scripts precede this Insert.
            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The InvestmentTaxAllowance Deductible pair runs first, then the main pair.
            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert
            ' Twelve unchecked scripts precede this one, and a False leaves twelve applied.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' Fourteen unchecked scripts precede this Insert. As in the checked AR area earlier,
            ' the Deduct procedures come before the main ones here too.
            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The ReinvestmentAllowance Deductible pair runs first, then the main pair.
            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleInsert
            ' Sixteen unchecked scripts precede this one in the run.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


            ' Eighteen scripts precede this Insert, which is the nineteenth unchecked script of
            ' the run.
            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowanceInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            strSQL = My.Resources.Finproc_Trx_ReinvestmentAllowanceUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the last unchecked pair. The remaining steps return to the create-if-missing
            ' pattern.
            strSQL = My.Resources.Finproc_Trx_UnderOverProvisionInsert
            ' UnderOverProvisionInsert is the twenty-first unchecked script of the run, and twenty
            ' are applied if it returns False.
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the twenty-second and last unchecked script. Its failure leaves twenty-one
            ' of them applied and the bar at five steps.
            strSQL = My.Resources.Finproc_Trx_UnderOverProvisionUpdate
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' RateOfCapitalAllowance_RestoreInsert follows the usual rule: create only when
            ' missing, then always refresh.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert_Create

                'Execute the Store Procedure
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    ' A failed create here follows the full unchecked run, so all twenty-two of
                    ' those scripts stay applied along with the one hundred and seventy-one
                    ' checked procedures.
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and seventy-two procedures are handled once this refresh returns True.
            strSQL = My.Resources.Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' The FormatExcel batch procedures run in the order Delete, Insert, Select, each
            ' checked on its own. The last progress step falls between Insert and Select.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FormatExcel_BatchDelete") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FormatExcel_BatchDelete_Create

                'Execute the Store Procedure
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' A False from the BatchDelete refresh returns with the bar at five steps, since the
            ' sixth step waits for BatchInsert.
            strSQL = My.Resources.Finproc_Trx_AR_FormatExcel_BatchDelete
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FormatExcel_BatchInsert") = False Then
                ' BatchInsert is checked separately from BatchDelete. A database that has
                ' BatchDelete but not BatchInsert receives only this create among the FormatExcel
                ' batch procedures so far.
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FormatExcel_BatchInsert_Create

                'Execute the Store Procedure
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and seventy-four procedures are handled once this refresh returns True,
            ' and the sixth step follows.
            strSQL = My.Resources.Finproc_Trx_AR_FormatExcel_BatchInsert
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If

            ' This is the sixth and last progress step. No step follows the final pair, so on
            ' success the bar ends where this one leaves it. If a script fails after the fourth
            ' step and before the fifth, the bar stays four steps past its starting value.
            inForm.progressFinDeferTax.Increment(1)
            ' For a bar that started at 0, it reads 6 here. Whether this fills the bar depends on
            ' the Maximum set outside this function, which nothing here reads.
            Application.DoEvents()

            ' BatchSelect is the final script. A failure here returns False with the bar already
            ' advanced six times.
            If clsExtended.CheckIsNewStoredProcExits("Finproc_Trx_AR_FormatExcel_BatchSelect") = False Then
                strStoredProcedure = My.Resources.Finproc_Trx_AR_FormatExcel_BatchSelect_Create

                'Execute the Store Procedure
                If Not clsConnection.gf_ExecuteSQL(strStoredProcedure) Then
                    gf_Trx_StoreProcedure = False
                    Exit Function
                End If
            End If
            ' One hundred and seventy-five procedures are handled once this refresh returns True.
            ' The function then falls through to End Try with the True set at the start still in
            ' place.
            strSQL = My.Resources.Finproc_Trx_AR_FormatExcel_BatchSelect
            If Not clsConnection.gf_ExecuteSQL(strSQL) Then
                gf_Trx_StoreProcedure = False
                Exit Function
            End If


        Catch ex As Exception
            ' Any exception is handed to the shared handler before the result is set False. The
            ' second argument is True on this path every time.
            gclsError.gf_ErrorHandler(ex, True)
            ' An exception counts as a failed run, the same as a script returning False. Scripts
            ' sent before it stay applied.
            gf_Trx_StoreProcedure = False
        End Try

    End Function

#End Region


End Class
