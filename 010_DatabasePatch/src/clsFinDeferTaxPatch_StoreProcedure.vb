' Applies a fixed, ordered series of SQL scripts to the database, where each script's text is held
' as a project resource, and stops at the first script that reports failure. A single function
' drives the work. It reads each script from My.Resources.Resources and passes it to
' gf_ExecuteSQL. For many procedure names it first asks CheckIsNewStoredProcExits about the name,
' so that a companion _Create script runs only when that check returns False. The caller's form is
' used only to advance its progressFinDeferTax bar and to let the UI process messages at two fixed
' points. The outcome comes back as a Boolean, and exceptions go to gclsError.gf_ErrorHandler
' instead of being rethrown.
Partial Public Class clsFinDeferTaxPatch_StoreProcedure

    ''' <summary>
    ''' Returns True only when every gf_ExecuteSQL call made here returns True and nothing throws. A
    ''' False from CheckIsNewStoredProcExits is not a failure; it only decides whether an extra
    ''' _Create script runs. Only the progressFinDeferTax member of inForm is used, and inForm
    ''' itself is never reassigned in this method.
    ''' </summary>
    Function gf_M_StoreProcedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        ' One Try covers the whole sequence, so an exception at any step skips every later script
        ' and goes to the single Catch at the bottom.
        Try

            ' Success is assumed up front. Each failure branch overwrites this with False and
            ' leaves at once, so reaching End Try with the value unchanged means every script in
            ' the list was executed.
            gf_M_StoreProcedure = True
            ' The same variable is reused for every script and holds only the text most recently
            ' read from resources; each gf_ExecuteSQL call sees just that one script.
            Dim strProcedure As String

            '-------------------------------------------------------s106 16 Jul 2012

            strProcedure = My.Resources.Resources.Finproc_M_SubCategoryInsert
            ' In this single-line If form, both the assignment and Exit Function after Then are
            ' conditional. If the line is rewritten as a block If, Exit Function must stay inside
            ' the block, or the method would return after this first script every time.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            strProcedure = My.Resources.Resources.Finproc_M_SubCategoryUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            strProcedure = My.Resources.Resources.Finproc_M_RateOfCapitalAllowanceInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' This group runs with no existence check, so each script executes on every call
            ' regardless of the database's current contents; if one returns False, nothing after
            ' it runs.
            strProcedure = My.Resources.Resources.Finproc_M_CompanyProfileDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' Pattern used for most procedures below: when CheckIsNewStoredProcExits returns False
            ' for the given name, its _Create script runs first, and the plain script of the same
            ' name then runs in either case. Worked example: if the check returns False, this pair
            ' costs two gf_ExecuteSQL calls; if it returns True, it costs one. A failure in either
            ' call ends the method.
            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetItemDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            ' Runs on both paths of the check above and always after the _Create script when that
            ' one ran, so the plain script never runs ahead of its _Create partner.
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetItemInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemInsert
            ' The name checked and the resource pair executed must match. A check on one name
            ' paired with another name's _Create text would decide the wrong case.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetItemUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' Asset type scripts follow the asset item scripts. Their position in this list is
            ' their execution order, so moving a block changes what exists in the database when
            ' later scripts run.
            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetsTypeDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetsTypeInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetsTypeUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetsTypeUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' Business source scripts use the same check-then-run pattern. Each call to
            ' CheckIsNewStoredProcExits queries one name, so the Delete, Insert and Update checks
            ' are independent of each other.
            If CheckIsNewStoredProcExits("Finproc_M_AR_BizSourceDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            '-----
            If CheckIsNewStoredProcExits("Finproc_M_AR_BizSourceDeleteValidated") = False Then
                ' The Validated variant is checked on its own, separately from the plain Delete
                ' above, so one can take the _Create path while the other does not on the same
                ' database.
                strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            '----

            If CheckIsNewStoredProcExits("Finproc_M_AR_BizSourceInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_BizSourceUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_BizSourceUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The department group mirrors the business source group: Delete, DeleteValidated,
            ' Insert, Update, each preceded by its own existence check.
            If CheckIsNewStoredProcExits("Finproc_M_AR_DepartmentDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            '----
            If CheckIsNewStoredProcExits("Finproc_M_AR_DepartmentDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            '---

            If CheckIsNewStoredProcExits("Finproc_M_AR_DepartmentInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_DepartmentUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_DepartmentUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            If CheckIsNewStoredProcExits("Finproc_M_AR_LocationDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_LocationDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_LocationDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The location group also includes a DeleteValidated step, between Delete and Insert,
            ' as in the two groups before it.
            If CheckIsNewStoredProcExits("Finproc_M_AR_LocationDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_LocationDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_LocationDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_LocationInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_LocationInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_LocationInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_LocationUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_LocationUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_LocationUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The main category group has no DeleteValidated step. Only Delete, Insert and Update
            ' are checked and run here.
            If CheckIsNewStoredProcExits("Finproc_M_AR_MainCategoryDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_MainCategoryInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_MainCategoryUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_MainCategoryUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The profile scripts pair an InsertUpdate with a Select. They are gated the same way
            ' as the others, and the check on each name decides whether its _Create text runs.
            If CheckIsNewStoredProcExits("Finproc_M_AR_ProfileInsertUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_ProfileInsertUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_ProfileInsertUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_ProfileSelect") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_ProfileSelect_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_ProfileSelect
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' This rate of capital allowance group is separate from the unchecked
            ' Finproc_M_RateOfCapitalAllowanceInsert run near the top. The resource names differ,
            ' and both groups execute on every full run.
            If CheckIsNewStoredProcExits("Finproc_M_AR_RateOfCapitalAllowanceDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_RateOfCapitalAllowanceInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' This is the last script before the first progress step, so a failure here leaves the
            ' bar where it was before this call.
            If CheckIsNewStoredProcExits("Finproc_M_AR_RateOfCapitalAllowanceUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_RateOfCapitalAllowanceUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            '---------------------
            inForm.progressFinDeferTax.Increment(1)
            ' DoEvents lets the form repaint the bar incremented just above and handle pending
            ' input, because this whole sequence runs on the UI thread. This is the first of two
            ' progress steps. If any script before this point fails, the bar does not move during
            ' this call.
            Application.DoEvents()
            '--------------------


            If CheckIsNewStoredProcExits("Finproc_M_AR_SubCategoryDelete") = False Then
                ' The sub-category scripts here use the AR-prefixed names and take the checked
                ' path. The unchecked Finproc_M_SubCategoryInsert and Update near the top are
                ' different resources.
                strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_SubCategoryDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_SubCategoryInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' This is the last AR sub-category step. After it, control goes straight to the
            ' unchecked company profile update.
            If CheckIsNewStoredProcExits("Finproc_M_AR_SubCategoryUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_SubCategoryUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' Runs with no existence check. The company profile delete script ran much earlier in
            ' the list, so these two always execute in that order within one call.
            strProcedure = My.Resources.Resources.Finproc_M_CompanyProfileUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function



            '' Ar
            If CheckIsNewStoredProcExits("Finproc_M_AR_CAItemDelete") = False Then
                ' The capital allowance item group (CAItem) uses the full four-step shape: Delete,
                ' DeleteValidated, Insert, Update, each with its own check.
                strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_CAItemDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_CAItemInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            If CheckIsNewStoredProcExits("Finproc_M_AR_CAItemUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_CAItemUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The asset item DeleteValidated script runs here, well after the other asset item
            ' scripts at the top. Execution follows list position, not the grouping by name.
            If CheckIsNewStoredProcExits("Finproc_M_AR_AssetItemDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AssetItemDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The account code scripts in this group carry the AR prefix and are gated. The
            ' unchecked Finproc_M_AccCodeInsert and Update further down are separate resources.
            If CheckIsNewStoredProcExits("Finproc_M_AR_AccCodeDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AccCodeDeleteValidated") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeDeleteValidated_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeDeleteValidated
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AccCodeInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_AR_AccCodeUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_AR_AccCodeUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' From here to the group access deletes, every script runs unconditionally. Each
            ' executes on every successful pass through this point, and any False return ends the
            ' method.
            strProcedure = My.Resources.Resources.Finproc_M_ComputationDepreciation_Select
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The user insert and update scripts run back to back with no check between them. If
            ' the insert returns False, the update script is never executed.
            strProcedure = My.Resources.Resources.Finproc_M_UserInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            strProcedure = My.Resources.Resources.Finproc_M_UserUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            '-------------------------------------------------------e106 16 Jul 2012


            strProcedure = My.Resources.Resources.Finproc_M_GroupAccessDelete


            ' Executes the text assigned just above the blank lines. Any new assignment inserted
            ' between them would replace the script that runs here.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' The secondary group access delete runs right after the first. Each has its own
            ' resource and its own failure exit.
            strProcedure = My.Resources.Resources.Finproc_M_GroupAccessDeleteSec
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' The user group delete closes the unchecked access block, and the gated New_ variants
            ' follow.
            strProcedure = My.Resources.Resources.Finproc_M_UserGroupDelete


            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The New_ group access and user group scripts return to the check-then-run pattern.
            ' Their names differ from the unchecked scripts just above, so both sets execute.
            If CheckIsNewStoredProcExits("Finproc_M_New_GroupAccessDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_New_GroupAccessDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_New_GroupAccessDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The insert is checked and run after the New_ delete, keeping the
            ' Delete-before-Insert order used in every group in this method.
            If CheckIsNewStoredProcExits("Finproc_M_New_GroupAccessInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_New_GroupAccessInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_New_GroupAccessInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_New_UserGroupDelete") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupDelete_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupDelete
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The New_ user group Insert and Update follow its Delete, mirroring the New_ group
            ' access order above.
            If CheckIsNewStoredProcExits("Finproc_M_New_UserGroupInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupInsert
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            If CheckIsNewStoredProcExits("Finproc_M_New_UserGroupUpdate") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupUpdate_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            strProcedure = My.Resources.Resources.Finproc_M_New_UserGroupUpdate
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            strProcedure = My.Resources.Resources.Finproc_M_AccCodeInsert


            ' Executes the unchecked account code insert assigned above. Like the other unchecked
            ' scripts, it runs on every call that reaches it.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            strProcedure = My.Resources.Resources.Finproc_M_AccCodeUpdate


            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            ' The qualifying-and-non restore scripts run Main first, then Details. Each is gated
            ' by its own existence check.
            If CheckIsNewStoredProcExits("Finproc_M_QualifyingAndNon_Main_RestoreInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_QualifyingAndNon_Main_RestoreInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            'Finproc_M_QualifyingAndNon_Main_RestoreInsert
            strProcedure = My.Resources.Resources.Finproc_M_QualifyingAndNon_Main_RestoreInsert
            ' The plain Main restore script runs whether or not its _Create partner ran, and
            ' always before any Details script.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function


            ' The Details check happens only after both Main scripts have succeeded, so on failure
            ' the Details scripts are never attempted.
            If CheckIsNewStoredProcExits("Finproc_M_QualifyingAndNon_Details_RestoreInsert") = False Then
                strProcedure = My.Resources.Resources.Finproc_M_QualifyingAndNon_Details_RestoreInsert_Create
                If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function
            End If
            'Finproc_M_QualifyingAndNon_Details_RestoreInsert
            strProcedure = My.Resources.Resources.Finproc_M_QualifyingAndNon_Details_RestoreInsert
            ' This is the last gated pair. Its success leads straight to the second progress step
            ' below.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function

            '---------------------
            inForm.progressFinDeferTax.Increment(1)
            ' This is the second and last progress step. A fully successful call advances the bar
            ' by exactly 2. A call that fails between the two steps advances it by 1, and one that
            ' fails before the first step leaves it unchanged.
            Application.DoEvents()
            '--------------------

            strProcedure = My.Resources.Resources.Finproc_M_QualifyingAndNon_DetailsReport


            ' The final script runs unconditionally. If it returns True, execution falls through
            ' End Try and the function returns the True set at the start.
            If gf_ExecuteSQL(strProcedure) = False Then gf_M_StoreProcedure = False : Exit Function




        Catch ex As Exception
            ' Any exception thrown inside the Try lands here, including exceptions from
            ' CheckIsNewStoredProcExits, gf_ExecuteSQL or the progress bar update. Scripts that
            ' already ran before the exception are not undone anywhere in this method.
            gclsError.gf_ErrorHandler(ex, True)
            ' Replaces the initial True, so the caller sees an exception the same way as a False
            ' from gf_ExecuteSQL. The return value alone does not tell the two cases apart.
            gf_M_StoreProcedure = False
        End Try
    End Function

End Class
