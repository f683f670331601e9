' Installs or updates the deferred-tax patch's stored procedures by running SQL scripts held as
' project resources, and removes a procedure listed as no longer wanted. Each method runs its
' scripts one at a time through clsConnection.gf_ExecuteSQL and stops at the first one that
' reports failure, returning False. Nothing here undoes scripts that already ran. For procedures
' that may not exist yet, a resource ending in _Create runs only when
' clsExtended.CheckIsNewStoredProcExits returns False for that name, and the matching unsuffixed
' script runs after it in either case. Each method advances the calling form's progressFinDeferTax
' bar, and any exception goes to gclsError.gf_ErrorHandler and makes the result False.
Partial Public Class clsFinDeferTaxPatch_StoreProcedure


    ''' <summary>
    ''' Create Movement store procedure
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch object</param> 
    ''' <returns>boolean</returns>
    Public Function gf_Movement_StoreProcedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean

        ' Reused for every script; it holds the text of one resource at a time, and each resource
        ' is passed whole to gf_ExecuteSQL.
        Dim lstrSQL As String
        ' Name tested before each conditional create. The check and the _Create script are tied
        ' only by this string, so it must match the name that script defines.
        Dim lstrProcedureName As String

        ' The Try covers every step, so an exception from any resource read, existence check or
        ' execution ends the method through the Catch below.
        Try

            ' Result starts True and is set to False at the first failing step. Reaching the end
            ' with no failure and no exception leaves it True.
            gf_Movement_StoreProcedure = True

            ' Scripts from here through Movement_Trx_FinanceLeaseRepayment run unconditionally in
            ' this fixed order. A False from gf_ExecuteSQL at any of them ends the method at once,
            ' so later scripts are skipped and the progress bar does not move. Running the patch
            ' again replays all of these scripts.
            lstrSQL = My.Resources.Movement_CapitalAllowance_Summary
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_CapitalAllowanceBF_Summary
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_DeferredIncome
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_ExpendituresUnrealizedGain
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_M_ComputationDepreciation_Select
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_M_QualifyingAndNon
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If


            ' Like its neighbours, a failure here leaves every script above it already executed
            ' against the database.
            lstrSQL = My.Resources.Movement_maxFiscalPeriod
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_NonBussinessIncome
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_NonDeductibleExpensesTD
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_prevFiscalPeriod
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_prevFiscalYear
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_Rpt_QualifyingSummaryFinanceLease
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_ScheduleO
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_TaxWrittenDown
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_Trx_BusinessLosses_Computation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            ' The remaining unconditional scripts follow the same stop-on-first-failure rule;
            ' changing their order changes which ones have run when a failure occurs.
            lstrSQL = My.Resources.Movement_Trx_CurrentTaxLiabilities_Computation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_Trx_DeferredTaxLiabilities_Computation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_Trx_EquityComponent
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Movement_Trx_FinanceLeaseRepayment
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If


            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_CapitalAllowance_Summary"
            ' A True result from CheckIsNewStoredProcExits is taken to mean the procedure is
            ' present, since gf_DropUnwantedStoreProcedure drops on True. Example: on a first run
            ' the check returns False, so Movement_AR_CapitalAllowance_Summary_Create runs and
            ' then the unsuffixed script. On a later run only the unsuffixed script runs.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_CapitalAllowance_Summary_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            ' Runs whether or not the create step ran, so it always follows the create step when
            ' that step was needed. If this step fails, the method stops and any procedure just
            ' created stays in place.
            lstrSQL = My.Resources.Movement_AR_CapitalAllowance_Summary
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_CapitalAllowanceBF_Summary"
            ' Same check, create, then run pattern as above. Each pair must stay in this order
            ' because the unsuffixed script depends on running after its _Create counterpart.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_CapitalAllowanceBF_Summary_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_CapitalAllowanceBF_Summary
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_NonDeductibleExpensesTD"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_NonDeductibleExpensesTD_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_NonDeductibleExpensesTD
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_DeferredIncome"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_DeferredIncome_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_DeferredIncome
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_ExpenditureUnrealizedGain"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_ExpenditureUnrealizedGain_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_ExpenditureUnrealizedGain
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_NonBussinessIncome"
            ' The name given here and the resource pair below must use the same spelling. The
            ' check would otherwise test a different procedure than the one the create script
            ' defines.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_NonBussinessIncome_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_NonBussinessIncome
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_Trx_BusinessLosses_Computation"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_Trx_BusinessLosses_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_Trx_BusinessLosses_Computation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_Rpt_QualifyingSummaryFinanceLease"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_Rpt_QualifyingSummaryFinanceLease_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_Rpt_QualifyingSummaryFinanceLease
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_TBImport"
            ' Only these AR procedures go through the existence check. Everything in the first
            ' block runs on every database as it stands.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_TBImport_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_TBImport
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_ARCAEntryExportRetrieve"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_ARCAEntryExportRetrieve_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_ARCAEntryExportRetrieve
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_ARCAItemExportRetrieve"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_ARCAItemExportRetrieve_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_ARCAItemExportRetrieve
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation"
            ' The longest name in the list. The tested string still has to match the procedure the
            ' create resource defines, character for character.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_Trx_EquityComponent"
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_Trx_EquityComponent_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_Trx_EquityComponent
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_ComputeDepreciation"
            ' Creation of the depreciation procedure comes before its select counterpart below,
            ' keeping the same order the pairs have always run in this method.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_ComputeDepreciation_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_ComputeDepreciation
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            '* Create New Store Procedure
            lstrProcedureName = "Movement_AR_Trx_ComputationDepreciation_Select"
            ' Last conditional pair. Once its unsuffixed script succeeds, the method has run every
            ' script without a failure.
            If Not clsExtended.CheckIsNewStoredProcExits(lstrProcedureName) Then
                lstrSQL = My.Resources.Movement_AR_Trx_ComputationDepreciation_Select_Create
                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                    gf_Movement_StoreProcedure = False
                    Exit Function
                End If
            End If

            lstrSQL = My.Resources.Movement_AR_Trx_ComputationDepreciation_Select
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Movement_StoreProcedure = False
                Exit Function
            End If

            ' The bar moves exactly one step for this whole method, and only when every script
            ' succeeded. DoEvents lets the form repaint the bar before the next patch step starts.
            inForm.progressFinDeferTax.Increment(1)
            Application.DoEvents()

        Catch excError As Exception
            ' The handler is called with True and the method then reports False. Scripts executed
            ' before the exception are not undone here.
            Call gclsError.gf_ErrorHandler(excError, True)
            gf_Movement_StoreProcedure = False
        End Try

    End Function

    ''' <summary>
    ''' Create Other store procedure
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch object</param> 
    ''' <returns>boolean</returns>
    Public Function gf_Other_StoreProcedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean

        Dim lstrSQL As String

        Try

            ' Same contract as gf_Movement_StoreProcedure: the result is True unless a script
            ' returns False or an exception is thrown.
            gf_Other_StoreProcedure = True

            ' These three Finproc_ scripts run unconditionally, with no existence check, in this
            ' order. A failure on the first leaves the other two unrun.
            lstrSQL = My.Resources.Finproc_ClearTrxData
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Other_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Finproc_Process_ErrorReport
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Other_StoreProcedure = False
                Exit Function
            End If

            lstrSQL = My.Resources.Finproc_YearEnd_Summary
            If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                gf_Other_StoreProcedure = False
                Exit Function
            End If

            ' One progress step for the whole group, reached only when all three scripts succeed.
            inForm.progressFinDeferTax.Increment(1)
            Application.DoEvents()

        Catch excError As Exception
            ' Any exception from reading a resource or executing a script lands here and turns the
            ' result into False after the handler is called.
            Call gclsError.gf_ErrorHandler(excError, True)
            gf_Other_StoreProcedure = False
        End Try

    End Function


    ''' <summary>
    ''' Drop unwanted store procedure
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch object</param> 
    ''' <returns>boolean</returns>
    Public Function gf_DropUnwantedStoreProcedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean

        ' List of procedure names to remove, one per row in the DropUnwanted column. Removing
        ' another procedure means adding a row here.
        Dim ldtbDropUnwanted As DataTable
        Dim lintCount As Integer
        Dim lstrSQL As String
        Dim lstrProcedure As String

        Try
            gf_DropUnwantedStoreProcedure = True

            ldtbDropUnwanted = New DataTable

            With ldtbDropUnwanted
                .Columns.Add("DropUnwanted", GetType(String))
                ' Rows.Add with no values creates an empty row, which the next line fills. Only
                ' one row is built, so the loop below runs exactly once.
                .Rows.Add()
                .Rows(0).Item("DropUnwanted") = "Finproc_Rpt_AR_ComputationIncomeStutoryIncomeLoss"
            End With


            With ldtbDropUnwanted
                ' Guard for an empty table. With zero rows the method returns True without moving
                ' the progress bar.
                If .Rows.Count > 0 Then
                    For lintCount = 0 To .Rows.Count() - 1

                        ' A row left without a value would hold DBNull, which CStr cannot convert.
                        ' Such a row would throw and end in the Catch below.
                        lstrProcedure = CStr(.Rows(lintCount).Item("DropUnwanted"))

                        ' Empty names issue no DROP, but they still count a progress step below.
                        If lstrProcedure <> "" Then

                            ' Drops only when the check returns True. A second run after the
                            ' procedure is already gone sends no DROP and still returns True.
                            If clsExtended.CheckIsNewStoredProcExits(lstrProcedure) = True Then

                                '*It will just drop procedure if scheme is already having this table
                                lstrSQL = "DROP PROCEDURE " & lstrProcedure

                                ' The name is appended directly after DROP PROCEDURE, so each
                                ' entry must be the procedure's name exactly as the database knows
                                ' it. A failed drop stops the loop with the remaining rows
                                ' untouched.
                                If Not clsConnection.gf_ExecuteSQL(lstrSQL) Then
                                    gf_DropUnwantedStoreProcedure = False
                                    Exit Function
                                End If
                            End If
                        End If

                        ' Advances once per row, whether the procedure was dropped, absent, or the
                        ' name was empty. With the single row here the bar moves by one.
                        inForm.progressFinDeferTax.Increment(1)
                        Application.DoEvents()
                    Next
                End If
            End With

        Catch excError As Exception
            ' The result is set before the handler runs, the reverse order of the other two
            ' methods. Either way the caller sees False after an exception.
            gf_DropUnwantedStoreProcedure = False
            Call gclsError.gf_ErrorHandler(excError, True)
        End Try

    End Function

End Class
