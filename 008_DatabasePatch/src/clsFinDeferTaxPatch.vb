Imports System.IO

''' <summary>
''' Upgrades an installed copy of the program in four stages that PatchApplication runs in a fixed
''' order: the database schema and data, the program files, the trial licence, and the version stamp
''' in the licence file. UpdateDatabase sends plain SQL, existence-checked inserts and resource
''' scripts through clsConnection, then passes the asset register changes to
''' clsFinDeferTaxPatch_Table and clsFinDeferTaxPatch_StoreProcedure. The later stages read and
''' write files under the folder typed in the form's txtLocation box. UpdateEvaluationCopy rewrites
''' LanleTor.lic with the security table alone, and UpdateVersion then appends a fresh version
''' table, so the two must run in that order. Each stage advances the form's progress bar and
''' returns False to stop the run.
''' </summary>
Public Class clsFinDeferTaxPatch
    Inherits clsExtended
    ''' <summary>
    ''' Filled from one M_SecurityInformation row while the licence is read, then used to build the
    ''' replacement row for an extended trial.
    ''' </summary>
    Public myLicenseStructure As New LicenseStructure
    ''' <summary>
    ''' DetVer and patchVer are written into M_Version by UpdateVersion. CheckPrevousVersion also
    ''' accepts them, so a licence already stamped by this patch passes again.
    ''' </summary>
    Public DetVer As String = "3.1.0"
    ''' <summary>
    ''' Both fields are public and are read when the methods run, so changing either before
    ''' PatchApplication changes what UpdateVersion stamps and what CheckPrevousVersion treats as
    ''' the current pair.
    ''' </summary>
    Public patchVer As String = "3.1.0"
    ''' <summary>
    ''' The only older version pair that CheckPrevousVersion accepts. Both values are compared as
    ''' exact strings.
    ''' </summary>
    Public PreviousDetVer As String = "3.0.1"
    ''' <summary>
    ''' Changing these changes which licences count as an upgrade source. A licence stamped with any
    ''' pair other than these two or the current one falls to the Else branch in CheckPrevousVersion
    ''' and gives False.
    ''' </summary>
    Public PreviouspatchVer As String = "3.0.1"

#Region "Public Structure in LicenseStructure"
    ''' <summary>
    ''' Fields mirror the columns of M_SecurityInformation in the licence file. DETVersion and
    ''' PatchVersion mirror the two columns of M_Version.
    ''' </summary>
    Public Structure LicenseStructure
        ''' <summary>
        ''' CompanyName through RegisterUnique, and ProductID too, are copied from the old licence
        ''' row to its replacement without change. Only RegisterKey and ActivationKey get new
        ''' values.
        ''' </summary>
        Public CompanyName As String
        Public CompanyRegister As String
        Public RegisterUser As String
        Public RegisterEmail As String
        Public RegisterUnique As String
        ''' <summary>
        ''' Holds the value read from the file. The replacement row does not use it: it is written
        ''' with 1 instead, so the blank-key test that picks rows for extension no longer matches.
        ''' </summary>
        Public RegisterKey As String
        Public ProductID As String
        ''' <summary>
        ''' Read through CBool(CStr(...)) in UpdateEvaluationCopy and copied unchanged into the
        ''' replacement row, so an extended licence is still marked as a trial.
        ''' </summary>
        Public TrialVersion As Boolean
        ''' <summary>
        ''' Kept as text while the row is read. It is parsed as a date only when the row is
        ''' extended, and then written back as text in the current culture's short date pattern.
        ''' </summary>
        Public ActivationKey As String
        Public DETVersion As String 'to upgrade detVersion
        Public PatchVersion As String 'to upgrade Patch
    End Structure
#End Region

#Region "Application Patch"
    ''' <summary>
    ''' Entry point for the whole patch. The form is passed ByRef only so its controls can be
    ''' reached; this procedure never assigns inForm. The first stage that returns False shows
    ''' PatchFailed and ends the run. Nothing here rolls back database statements that already ran
    ''' or restores files that were already overwritten, so a failed run can leave a partly upgraded
    ''' install.
    ''' </summary>
    Public Sub PatchApplication(ByRef inForm As Fin_DeferTaxPatch)
        Try
            ' One full pass adds 106 steps: 104 from UpdateDatabase when every branch succeeds,
            ' plus 2 from UpdateApplication. ProgressBar.Increment stops at Maximum, so extra
            ' increments never push Value past 120.
            inForm.progressFinDeferTax.Maximum = 120

            'Check for the database connection
            If clsConnection.strConnection = "" Then
                ' An empty connection string means no database has been chosen. The check comes
                ' before any folder, file or database work, so nothing has changed yet when this
                ' message is shown.
                gclsError.gf_ErrorHandler("NoDbConnection", MessageBoxButtons.OK, MessageBoxIcon.Information) 'Connection Failed
                Return
            End If

            ' Creates the Template subfolder before UpdateApplication writes the two import
            ' templates into it. The returned value is not checked here; if the folder cannot be
            ' made, the template write fails later inside UpdateApplication.
            CheckFolderExists(inForm)
            'update database
            If UpdateDatabase(inForm) = False Then
                ' A failure here comes before any file in the install folder is written. Database
                ' statements that ran before the failing step keep their effect, and the next
                ' attempt runs the whole sequence again from the start.
                gclsError.gf_ErrorHandler("PatchFailed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            'Update Application
            If UpdateApplication(inForm) = False Then
                ' At this point the database has already been upgraded, but at least one program
                ' file could not be written. The licence file has not been touched yet.
                gclsError.gf_ErrorHandler("PatchFailed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            'Update Evaluation
            If UpdateEvaluationCopy(inForm) = False Then
                ' A False here means the licence rewrite did not complete, for example because
                ' LanleTor.lic is not in the chosen folder. The database and program files are
                ' already upgraded by this point.
                gclsError.gf_ErrorHandler("PatchFailed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            'update Version
            If UpdateVersion(inForm) = False Then
                ' A failure here leaves the licence file with the security table alone and no
                ' version table. The version row only comes back when a later run gets through
                ' this stage.
                gclsError.gf_ErrorHandler("PatchFailed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Shown only when all four stages have returned True, in order.
            gclsError.gf_ErrorHandler("PatchSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information) 'Patch Success

            ' This line is reached only when no step returned False and nothing threw. A failed
            ' run leaves the button enabled so the patch can be tried again.
            inForm.btnPatch.Enabled = False

        Catch ex As Exception
            ' Exceptions raised outside the step functions end the run here. The step functions
            ' catch their own exceptions and return False, so such a failure shows its own error
            ' and then PatchFailed.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region

#Region "Update Database"
    ''' <summary>
    ''' UpdateDatabase
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch</param>
    ''' <returns></returns>
    ''' <remarks>Purpose : update the database</remarks>
    Private Function UpdateDatabase(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        ' Steps run in a fixed order and most of them can be repeated. Tables, columns, menu rows
        ' and access rows are created only when missing, and descriptions are rewritten each time,
        ' so the patch can run again on a database it has already upgraded. Stored procedure and
        ' view scripts end the function on their first failure; the plain statements before them
        ' do not check their results.
        Try
            Dim sSQL As String
            Dim dsCheck As DataSet
            ' The result starts True. Only a failed procedure or view script, a False from one of
            ' the helper objects, or an exception sets it back to False.
            UpdateDatabase = True

            ' The key is dropped before any menu row is inserted. Later steps add rows whose Code
            ' already exists under another Parent, for example Trx_TaxWrittenDown under both
            ' PPEWorkFlow and PPEWorkFlow3. The result of this statement is not checked, unlike
            ' the stored procedure steps further down.
            sSQL = "ALTER TABLE M_Menu DROP PK_M_Menu"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Widened so the longest menu codes added by this patch fit in M_GroupAccess. For
            ' example, Rpt_IndustrialAdjustmentAllowanceDeductibleSummary is 50 characters long.
            ' This runs before the access-right inserts that use those codes.
            sSQL = "ALTER TABLE M_GroupAccess ALTER column MenuCode nvarchar(100)"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Only the Description changes. The codes T_Import and T_Export stay, so access rows
            ' keyed on MenuCode still apply to the relabelled entries.
            sSQL = "UPDATE M_Menu SET Description='Restore' WHERE Code='T_Import'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Paired with the Restore relabel above. Both are plain updates, so a database that
            ' lacks these codes gets no new rows from them.
            sSQL = "UPDATE M_Menu SET Description='Backup' WHERE Code='T_Export'"
            clsConnection.gf_ExecuteSQL(sSQL)

            'Trx_IndustrialAdjustmentAllowance_Deductible
            If Me.CheckIsNewTableExits("Trx_IndustrialAdjustmentAllowance_Deductible") = False Then
                ' Created only when absent, so a rerun keeps existing data. numeric(22, 7) holds
                ' 15 digits before the point and 7 after, e.g. 123456789012345.1234567. The key
                ' allows one row per company per FiscalYear and FiscalMonth pair. There is no
                ' identity column, which matches Fin_Identity 'false' in UpdateM_TableSequence.
                clsConnection.gf_ExecuteSQL("CREATE TABLE Trx_IndustrialAdjustmentAllowance_Deductible" & _
                                " (CompanyID Int NOT NULL,  FiscalYear nvarchar(20) NOT NULL," & _
                                "  FiscalMonth nvarchar(20) NOT NULL," & _
                                "  HistoricalAdjustment numeric(22, 7) NULL," & _
                                "  CurrentYear numeric(22, 7) NULL," & _
                                "  AmountForfeithed numeric(22, 7) NULL," & _
                                "  OtherAdjustment numeric(22, 7) NULL," & _
                                "  Utilised numeric(22, 7) NULL," & _
                                "  Description nvarchar(40) NULL, PRIMARY KEY(CompanyID,FiscalYear,FiscalMonth))")
            End If

            'Trx_InvestmentTaxAllowance_Deductible
            If Me.CheckIsNewTableExits("Trx_InvestmentTaxAllowance_Deductible") = False Then
                ' Same columns and key as Trx_IndustrialAdjustmentAllowance_Deductible above.
                clsConnection.gf_ExecuteSQL("CREATE TABLE Trx_InvestmentTaxAllowance_Deductible" & _
                                " (CompanyID Int NOT NULL,  FiscalYear nvarchar(20) NOT NULL," & _
                                "  FiscalMonth nvarchar(20) NOT NULL," & _
                                "  HistoricalAdjustment numeric(22, 7) NULL," & _
                                "  CurrentYear numeric(22, 7) NULL," & _
                                "  AmountForfeithed numeric(22, 7) NULL," & _
                                "  OtherAdjustment numeric(22, 7) NULL," & _
                                "  Utilised numeric(22, 7) NULL, " & _
                                "  Description nvarchar(40) NULL, PRIMARY KEY(CompanyID,FiscalYear,FiscalMonth))")
            End If

            'Trx_ReinvestmentAllowance_Deductible
            If Me.CheckIsNewTableExits("Trx_ReinvestmentAllowance_Deductible") = False Then
                ' Same columns and key as the two _Deductible tables above.
                clsConnection.gf_ExecuteSQL("CREATE TABLE Trx_ReinvestmentAllowance_Deductible" & _
                                " (CompanyID Int NOT NULL,  FiscalYear nvarchar(20) NOT NULL," & _
                                "  FiscalMonth nvarchar(20) NOT NULL," & _
                                "  HistoricalAdjustment numeric(22, 7) NULL," & _
                                "  CurrentYear numeric(22, 7) NULL," & _
                                "  AmountForfeithed numeric(22, 7) NULL," & _
                                "  OtherAdjustment numeric(22, 7) NULL," & _
                                "  Utilised numeric(22, 7) NULL, " & _
                                "  Description nvarchar(40) NULL, PRIMARY KEY(CompanyID,FiscalYear,FiscalMonth))")
            End If


            ' Insert-if-missing, else update. A rerun converges on the same text whether or not an
            ' earlier run created the row.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_SystemParameter WHERE ParameterType='SECTIONO_A_5' and ParameterID='SECTIONO_A_5_3'")

            ' dsCheck is reused for every existence check in this function, and each query
            ' replaces the previous DataSet. A result with no rows counts as missing, so only an
            ' empty result leads to the INSERT branch.
            If dsCheck.Tables(0).Rows.Count < 1 Then
                ' The three leading spaces are part of the stored Description and are written the
                ' same way by both branches.
                sSQL = "INSERT INTO M_SystemParameter(ParameterType,ParameterID,Description) " & _
                       "Values ('SECTIONO_A_5','SECTIONO_A_5_3','   Utilisation tax incentive (IAA,RA,ITA)')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_SystemParameter SET Description='   Utilisation tax incentive (IAA,RA,ITA)' WHERE ParameterType='SECTIONO_A_5' and ParameterID='SECTIONO_A_5_3'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            ' Each parameter row adds 2 whichever branch ran, so the progress count does not
            ' depend on whether the row was new.
            inForm.progressFinDeferTax.Increment(2)

            ' Same insert-or-update pattern for SECTIONO_A_5_4. Its Description has three leading
            ' spaces and two spaces before "(IAA,RA,ITA)", written the same way in both branches.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_SystemParameter WHERE ParameterType='SECTIONO_A_5' and ParameterID='SECTIONO_A_5_4'")

            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_SystemParameter(ParameterType,ParameterID,Description) " & _
                       "Values ('SECTIONO_A_5','SECTIONO_A_5_4','   Additions/(Forfeiture) of tax incentive  (IAA,RA,ITA)')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_SystemParameter SET Description='   Additions/(Forfeiture) of tax incentive  (IAA,RA,ITA)' WHERE ParameterType='SECTIONO_A_5' and ParameterID='SECTIONO_A_5_4'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            ' This row is keyed by the pair SECTIONP1 and SECTIONP1_3, unlike the two SECTIONO_A_5
            ' rows above. The same pair is used again by the relabel further down.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_SystemParameter WHERE ParameterType='SECTIONP1' and ParameterID='SECTIONP1_3'")

            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_SystemParameter(ParameterType,ParameterID,Description) " & _
                       "Values ('SECTIONP1','SECTIONP1_3','Reinvestment Allowance ')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_SystemParameter SET Description='Reinvestment Allowance ' WHERE ParameterType='SECTIONP1' and ParameterID='SECTIONP1_3'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            ' Plain updates. If a row with this ParameterType and ParameterID does not exist,
            ' nothing is added.
            sSQL = "UPDATE M_SystemParameter SET Description='Aggregate Income/(Losses) (From Bussiness Source)' WHERE ParameterType='INCOMECOM' and ParameterID='SECTIONK'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' SECTIONO_C_6 and SECTIONO_C_7 both end up with the Description 'Total'.
            sSQL = "UPDATE M_SystemParameter SET Description='Total' WHERE ParameterType='SECTIONO_C' and ParameterID='SECTIONO_C_6'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_SystemParameter SET Description='Total' WHERE ParameterType='SECTIONO_C' and ParameterID='SECTIONO_C_7'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' This overwrites the text written just above for SECTIONP1_3, so after the patch the
            ' row reads 'Tax incentive (IAA,RA,ITA)'. The insert-or-update above only guarantees
            ' that the row exists.
            sSQL = "UPDATE M_SystemParameter SET Description='Tax incentive (IAA,RA,ITA)' WHERE ParameterType='SECTIONP1' and ParameterID='SECTIONP1_3'"
            clsConnection.gf_ExecuteSQL(sSQL)


            'updating menu
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'M_UserUtility'")
            ' Added only when no row has this Code. The matching rights are added per group in the
            ' access loop further down.
            If dsCheck.Tables(0).Rows.Count < 1 Then
                ' Form 'True' matches the other screen entries this patch adds, and SortSeq D sets
                ' its place under 'Security Setup'.
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('M_UserUtility','User Utility','Security Setup','True','D')"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            ' Counted whether or not the row was added, so a rerun still moves the bar by the same
            ' amount.
            inForm.progressFinDeferTax.Increment(2)

            ' The Parent value carries a trailing space. SQL Server's = ignores trailing spaces
            ' when comparing, but the rows inserted below store the value exactly as written. The
            ' same codes under PPEWorkFlow6 are handled in gf_InsertNewTab.
            sSQL = "UPDATE M_Menu SET Description='Industrial Adjustment Allowances (Not Recognized as Deferred Tax Assets)' WHERE Code='Trx_IndustrialAdjustmentAllowance' and Parent='Tax Incentive Data Entry '"
            clsConnection.gf_ExecuteSQL(sSQL)
            ' Each plain relabel adds 1, half the weight of an insert-or-update step.
            inForm.progressFinDeferTax.Increment(1)

            sSQL = "UPDATE M_Menu SET Description='Investment Tax Allowance (Not Recognized as Deferred Tax Assets)' WHERE Code='Trx_InvestmentTaxAllowance' and Parent='Tax Incentive Data Entry '"
            clsConnection.gf_ExecuteSQL(sSQL)
            inForm.progressFinDeferTax.Increment(1)

            sSQL = "UPDATE M_Menu SET Description='Reinvestment Allowance (Not Recognized as Deferred Tax Assets)' WHERE Code='Trx_ReinvestmentAllowance' and Parent='Tax Incentive Data Entry '"
            clsConnection.gf_ExecuteSQL(sSQL)
            inForm.progressFinDeferTax.Increment(1)


            ' Insert-or-update keyed on Code and Parent. SortSeq D, E and F order these entries
            ' within the 'Tax Incentive Data Entry ' parent. The update branch refreshes only the
            ' Description, not SortSeq.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_IndustrialAdjustmentAllowance_Deductible' and Parent='Tax Incentive Data Entry '")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Trx_IndustrialAdjustmentAllowance_Deductible','Industrial Adjustment Allowances (Recognized as Deferred Tax Assets)','Tax Incentive Data Entry ','True','D')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Industrial Adjustment Allowances (Recognized as Deferred Tax Assets)' WHERE Code='Trx_IndustrialAdjustmentAllowance_Deductible' and Parent='Tax Incentive Data Entry '"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_InvestmentTaxAllowance_Deductible' and Parent='Tax Incentive Data Entry '")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Trx_InvestmentTaxAllowance_Deductible','Investment Tax Allowance (Recognized as Deferred Tax Assets)','Tax Incentive Data Entry ','True','E')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Investment Tax Allowance (Recognized as Deferred Tax Assets)' WHERE Code='Trx_InvestmentTaxAllowance_Deductible' and Parent='Tax Incentive Data Entry '"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'Trx_ReinvestmentAllowance_Deductible' and Parent='Tax Incentive Data Entry '")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Trx_ReinvestmentAllowance_Deductible','Reinvestment Allowance (Recognized as Deferred Tax Assets)','Tax Incentive Data Entry ','True','F')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Reinvestment Allowance (Recognized as Deferred Tax Assets)' WHERE Code='Trx_ReinvestmentAllowance_Deductible' and Parent='Tax Incentive Data Entry '"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            ' Relabels the existing summary reports as the Not Recognized variants, alongside the
            ' Recognized summaries added below.
            sSQL = "UPDATE M_Menu SET Description='Industrial Adjustment Allowances (Not Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_IndustrialAdjustmentAllowanceSummary' and Parent='Tax Incentive Report'"
            clsConnection.gf_ExecuteSQL(sSQL)
            inForm.progressFinDeferTax.Increment(1)

            sSQL = "UPDATE M_Menu SET Description='Investment Tax Allowance (Not Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_InvestmentTaxAllowanceSummary' and Parent='Tax Incentive Report'"
            clsConnection.gf_ExecuteSQL(sSQL)
            inForm.progressFinDeferTax.Increment(1)

            sSQL = "UPDATE M_Menu SET Description='Reinvestment Allowance (Not Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_ReinvestmentAllowanceSummary' and Parent='Tax Incentive Report'"
            clsConnection.gf_ExecuteSQL(sSQL)
            inForm.progressFinDeferTax.Increment(1)

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_IndustrialAdjustmentAllowanceDeductibleSummary' and Parent='Tax Incentive Report'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Rpt_IndustrialAdjustmentAllowanceDeductibleSummary','Industrial Adjustment Allowances (Recognized as Deferred Tax Assets) Summary','Tax Incentive Report','True','G')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Industrial Adjustment Allowances (Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_IndustrialAdjustmentAllowanceDeductibleSummary' and Parent='Tax Incentive Report'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_ReinvestmentAllowanceDeductibleSummary' and Parent='Tax Incentive Report'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Rpt_ReinvestmentAllowanceDeductibleSummary','Reinvestment Allowance (Recognized as Deferred Tax Assets) Summary','Tax Incentive Report','True','H')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Reinvestment Allowance (Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_ReinvestmentAllowanceDeductibleSummary' and Parent='Tax Incentive Report'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(2)

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'Rpt_InvestmentTaxAllowanceDeductibleSummary' and Parent='Tax Incentive Report'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq)" & _
                           " Values ('Rpt_InvestmentTaxAllowanceDeductibleSummary','Investment Tax Allowance (Recognized as Deferred Tax Assets) Summary','Tax Incentive Report','True','I')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_Menu SET Description='Investment Tax Allowance (Recognized as Deferred Tax Assets) Summary' WHERE Code='Rpt_InvestmentTaxAllowanceDeductibleSummary' and Parent='Tax Incentive Report'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            ' UpdateM_TableSequence runs right after this increment and has no progress step of
            ' its own. It rethrows any exception, which lands in this function's Catch and makes
            ' the result False.
            inForm.progressFinDeferTax.Increment(2)
            'end update menu

            Call UpdateM_TableSequence()

            ' A failed procedure script stops UpdateDatabase here, before the access rights, the
            ' new columns and the view.
            If CreateNewStoreprocedure(inForm) = False Then
                ' The procedure installer has already shown no message of its own. The False
                ' travels back to PatchApplication, which shows PatchFailed.
                UpdateDatabase = False
                Exit Function
            End If

            ' Runs before the access-right loop below, so W_WorkFlow has an M_Menu row before
            ' rights are given for it.
            gf_InsertNewTab()
            ' Counted only after gf_InsertNewTab returns. That function has no Try of its own, so
            ' an exception inside it skips this increment and ends UpdateDatabase through the
            ' Catch below.
            inForm.progressFinDeferTax.Increment(2)

            ' Created empty when absent. This patch seeds no rows into it.
            If Me.CheckIsNewTableExits("M_SystemNetwork") = False Then
                clsConnection.gf_ExecuteSQL("CREATE TABLE M_SystemNetwork" & _
                " (LogInKey nvarchar(100) NULL)")
            End If

            ' The table gets three nullable columns and no key, so the database itself rejects no
            ' duplicate GroupId, CompanyId and LoginId rows. Only the checks inside
            ' gf_InsertM_UserGroup_Access limit repeats.
            If Me.CheckIsNewTableExits("M_UserGroup_Access") = False Then
                clsConnection.gf_ExecuteSQL("CREATE TABLE M_UserGroup_Access" & _
                " (GroupId Int NULL, CompanyId Int NULL, LoginId Int NULL)")
                ' Seeded only in the run that creates the table, so later runs do not duplicate
                ' its rows.
                gf_InsertM_UserGroup_Access()
            End If
            ' Releases the last menu-check DataSet before dsCheck is pointed at the next query.
            dsCheck.Dispose()

            ' This check matches on Code alone. A row with this code under any Parent, including
            ' the PPEWorkFlow2 row that gf_InsertNewTab may have just added, stops this insert.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'M_ComputationDepreciation'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                            " Values ('M_ComputationDepreciation','Computation of Depreciation','QandNQ Transactions','True','D')"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If
            inForm.progressFinDeferTax.Increment(1)
            dsCheck.Dispose()

            Dim iRec As Integer
            ' Worked example: a group linked to three companies gives three rows here. The loop
            ' below then checks and, where missing, inserts one access row per company for each of
            ' the nine menu codes.
            dsCheck = clsConnection.gf_ExecuteDataset("Select CompanyID, GroupId From M_UserGroup_Details ")
            ' Covers every group and company pair listed in M_UserGroup_Details. If that table is
            ' empty, no rights are added.
            If dsCheck.Tables(0).Rows.Count > 0 Then
                With dsCheck.Tables(0)
                    ' iRec walks the rows of the group-details result. Inside the With block,
                    ' .Rows refers to that table, so each lookup and insert reads GroupId and
                    ' CompanyID from the current row.
                    For iRec = 0 To .Rows.Count - 1

                        ' Each menu code gets its own check-then-insert, so one pair ends up with
                        ' at most one row per code from this loop. Codes that already have a row
                        ' are skipped one by one, not as a group.
                        Dim dsMenu As New DataSet
                        ' Each right is inserted only when this group and company has no row for
                        ' the code. A rerun therefore leaves rights that were changed in the
                        ' program as they are.
                        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='M_ComputationDepreciation'")

                        If dsMenu.Tables(0).Rows.Count = 0 Then
                            ' GroupId is compared to a string through VB's late-bound comparison,
                            ' which also matches when the column comes back as a number. For
                            ' M_ComputationDepreciation, group 1 gets no rights and every other
                            ' group gets Ga_Save only.
                            If .Rows(iRec).Item("GroupId") = "1" Then
                                ' Worked example: for GroupId 1 and CompanyID 5 this writes
                                ' Ga_New, Ga_Save, Ga_Delete and Ga_View all 'false'. For GroupId
                                ' 3 and the same company, the Else branch writes Ga_Save 'true'
                                ' and the rest 'false'.
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','M_ComputationDepreciation','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','M_ComputationDepreciation','false','true','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        ' Same check-then-insert pattern for M_UserUtility, whose menu row is
                        ' added near the top of this function only when no row with that Code
                        ' exists.
                        Dim dsMenu1 As New DataSet
                        dsMenu1 = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='M_UserUtility'")

                        If dsMenu1.Tables(0).Rows.Count = 0 Then
                            ' Group 2 gets all four rights on M_UserUtility; every other group
                            ' gets none.
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                ' For GroupId 2 and any company all four flags are 'true'. Group 1
                                ' falls into the Else branch here, unlike the
                                ' M_ComputationDepreciation rule above, where group 1 was the
                                ' special case.
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','M_UserUtility','true','true','true','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','M_UserUtility','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        Dim dsMenu2 As New DataSet
                        dsMenu2 = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='W_WorkFlow'")

                        If dsMenu2.Tables(0).Rows.Count = 0 Then
                            ' Group 2 may only view W_WorkFlow; every other group gets no rights.
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                ' The VALUES list follows the column order Ga_New, Ga_Save,
                                ' Ga_Delete, Ga_View, so 'false','false','false','true' grants
                                ' view only.
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','W_WorkFlow','false','false','false','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','W_WorkFlow','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        ' The Reinvestment right is checked first, then Industrial Adjustment and
                        ' Investment Tax. Each code is checked on its own, so the order does not
                        ' change the result.
                        Dim dsMenuReinv As New DataSet
                        dsMenuReinv = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Trx_ReinvestmentAllowance_Deductible'")

                        If dsMenuReinv.Tables(0).Rows.Count = 0 Then
                            ' The three _Deductible data-entry screens follow one rule: group 2
                            ' gets all four rights and every other group gets none.
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_ReinvestmentAllowance_Deductible','true','true','true','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_ReinvestmentAllowance_Deductible','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        Dim dsMenuIndi As New DataSet
                        dsMenuIndi = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Trx_IndustrialAdjustmentAllowance_Deductible'")

                        If dsMenuIndi.Tables(0).Rows.Count = 0 Then
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_IndustrialAdjustmentAllowance_Deductible','true','true','true','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_IndustrialAdjustmentAllowance_Deductible','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        Dim dsMenuInv As New DataSet
                        dsMenuInv = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Trx_InvestmentTaxAllowance_Deductible'")

                        If dsMenuInv.Tables(0).Rows.Count = 0 Then
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_InvestmentTaxAllowance_Deductible','true','true','true','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Trx_InvestmentTaxAllowance_Deductible','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        ' Of the three Recognized summary reports, the Investment Tax one is
                        ' handled first. The Industrial Adjustment and Reinvestment ones follow
                        ' with the same view-only rule for group 2.
                        Dim dsMenuInv1 As New DataSet
                        dsMenuInv1 = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Rpt_InvestmentTaxAllowanceDeductibleSummary'")

                        If dsMenuInv1.Tables(0).Rows.Count = 0 Then
                            ' The Recognized summary reports give group 2 view only and every
                            ' other group nothing.
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_InvestmentTaxAllowanceDeductibleSummary','false','false','false','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_InvestmentTaxAllowanceDeductibleSummary','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        Dim dsMenuInduRpt As New DataSet
                        dsMenuInduRpt = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Rpt_IndustrialAdjustmentAllowanceDeductibleSummary'")

                        If dsMenuInduRpt.Tables(0).Rows.Count = 0 Then
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_IndustrialAdjustmentAllowanceDeductibleSummary','false','false','false','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_IndustrialAdjustmentAllowanceDeductibleSummary','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If

                        Dim dsMenuReinvRpt As New DataSet
                        dsMenuReinvRpt = clsConnection.gf_ExecuteDataset("Select * From M_GroupAccess WHERE GroupId='" & .Rows(iRec).Item("GroupId") & "' " & _
                                                          "AND CompanyID='" & .Rows(iRec).Item("CompanyID") & "'" & _
                                                          "AND MenuCode='Rpt_ReinvestmentAllowanceDeductibleSummary'")

                        If dsMenuReinvRpt.Tables(0).Rows.Count = 0 Then
                            If .Rows(iRec).Item("GroupId") = "2" Then
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_ReinvestmentAllowanceDeductibleSummary','false','false','false','true','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            Else
                                sSQL = "INSERT INTO M_GroupAccess(GroupId,MenuCode,Ga_New,Ga_Save," & _
                                       "Ga_Delete,Ga_View,CompanyId) Values ('" & .Rows(iRec).Item("GroupId") & _
                                       "','Rpt_ReinvestmentAllowanceDeductibleSummary','false','false','false','false','" & _
                                       .Rows(iRec).Item("CompanyID") & "')"
                                clsConnection.gf_ExecuteSQL(sSQL)
                            End If

                        End If


                    Next iRec
                End With
            End If

            ' Must run before the ALTER VIEW below, because the view reads the UseFormula column
            ' added here.
            If CreateNewColumn() = True Then
                inForm.progressFinDeferTax.Increment(1)
                ' A False result only skips one progress step, and UpdateDatabase carries on with
                ' the procedures and the view. UpdateDatabase is already True at this point.
                UpdateDatabase = True
            End If

            ' Each procedure has two resource scripts. The plain one runs when the procedure
            ' already exists and the _Create one runs when it does not, so a change to the
            ' procedure has to be made in both.
            If Me.CheckIsNewStoredProcExits("Finproc_M_ComputationDepreciation_Select") = True Then
                sSQL = My.Resources.Finproc_M_ComputationDepreciation_Select
                If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                    inForm.progressFinDeferTax.Increment(1)
                Else
                    UpdateDatabase = False
                    Exit Function
                End If
            Else
                ' Either branch adds exactly one progress step, so the count is the same on a
                ' database that already has the procedure and on one that does not.
                sSQL = My.Resources.Finproc_M_ComputationDepreciation_Select_Create
                If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                    inForm.progressFinDeferTax.Increment(1)
                Else
                    UpdateDatabase = False
                    Exit Function
                End If
            End If

            ' Same two-script choice for the Movement_ procedure. A failure in either branch ends
            ' UpdateDatabase before the view is altered and before CreateNewColumn's results are
            ' used by it.
            If Me.CheckIsNewStoredProcExits("Movement_M_ComputationDepreciation_Select") = True Then
                sSQL = My.Resources.Movement_M_ComputationDepreciation_Select
                If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                    inForm.progressFinDeferTax.Increment(1)
                Else
                    UpdateDatabase = False
                    Exit Function
                End If
            Else
                sSQL = My.Resources.Movement_M_ComputationDepreciation_Select_Create
                If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                    inForm.progressFinDeferTax.Increment(1)
                Else
                    UpdateDatabase = False
                    Exit Function
                End If
            End If

            ' ALTER VIEW requires the view to exist already; it is not created here. The view
            ' selects Trx_CapitalAllowance_Detail.UseFormula, which CreateNewColumn adds, so
            ' CreateNewColumn must run before this statement. All joins are inner joins. A capital
            ' allowance detail row with no rate row for the same company, ClassID and FiscalYear
            ' is therefore absent from the view.
            sSQL = "ALTER VIEW [dbo].[Select_ScheduleCapitalAllowance] AS " & _
                    "SELECT     dbo.Trx_CapitalAllowance_Main.CompanyID, dbo.Trx_CapitalAllowance_SubDetail.FiscalMonth, " & _
                    "dbo.Trx_CapitalAllowance_Main.FiscalYear, dbo.Trx_CapitalAllowance_Main.Header, dbo.M_MainCategory.CategoryID, " & _
                    "dbo.M_SubCategory.Description AS CatDesc, dbo.Trx_CapitalAllowance_Detail.Description, " & _
                    "dbo.M_RateOfCapitalAllowance.InitialAllowanceRate, dbo.M_RateOfCapitalAllowance.AnnualAllowanceRate, " & _
                    "dbo.Trx_CapitalAllowance_Detail.YearOfPurchase, dbo.Trx_CapitalAllowance_SubDetail.DataType, " & _
                    "dbo.Trx_CapitalAllowance_SubDetail.HistoricalAdjustment, dbo.Trx_CapitalAllowance_SubDetail.Additions, " & _
                    "dbo.Trx_CapitalAllowance_SubDetail.Disposal, dbo.Trx_CapitalAllowance_Detail.ItemNo, " & _
                    "dbo.Trx_CapitalAllowance_Detail.ClassID, dbo.M_SubCategory.SubCategoryID, " & _
                    "dbo.Trx_CapitalAllowance_Detail.UseFormula " & _
                    "FROM         dbo.Trx_CapitalAllowance_Main INNER JOIN " & _
                    "dbo.Trx_CapitalAllowance_Detail ON dbo.Trx_CapitalAllowance_Main.TrxID = dbo.Trx_CapitalAllowance_Detail.TrxID " & _
                    "AND dbo.Trx_CapitalAllowance_Main.CompanyID = dbo.Trx_CapitalAllowance_Detail.CompanyID " & _
                    "INNER JOIN dbo.M_SubCategory ON dbo.Trx_CapitalAllowance_Main.SubCategoryID = dbo.M_SubCategory.SubCategoryID " & _
                    "AND dbo.Trx_CapitalAllowance_Main.CompanyID = dbo.M_SubCategory.CompanyID INNER JOIN dbo.M_MainCategory ON " & _
                    "dbo.M_SubCategory.CategoryID = dbo.M_MainCategory.CategoryID AND dbo.M_SubCategory.CompanyID = dbo.M_MainCategory.CompanyID " & _
                    "INNER JOIN dbo.M_RateOfCapitalAllowance ON dbo.Trx_CapitalAllowance_Detail.ClassID = dbo.M_RateOfCapitalAllowance.ClassID " & _
                    "AND dbo.Trx_CapitalAllowance_Detail.CompanyID = dbo.M_RateOfCapitalAllowance.CompanyID AND " & _
                    "dbo.Trx_CapitalAllowance_Detail.FiscalYear = dbo.M_RateOfCapitalAllowance.FiscalYear INNER JOIN " & _
                    "dbo.Trx_CapitalAllowance_SubDetail ON dbo.Trx_CapitalAllowance_Detail.TrxID = dbo.Trx_CapitalAllowance_SubDetail.TrxID " & _
                    "AND dbo.Trx_CapitalAllowance_Detail.CompanyID = dbo.Trx_CapitalAllowance_SubDetail.CompanyID"

            ' A failing view statement stops UpdateDatabase before any of the procedure scripts
            ' that follow.
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' From here on, each script runs as is with no existence check. Each one must
            ' therefore succeed against a database where its object already exists. The first
            ' failure stops the function.
            sSQL = My.Resources.Finproc_M_UserInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' The three company profile scripts run in the order insert, update, delete, and each
            ' must succeed before the next is tried. When one fails, the scripts before it stay
            ' applied.
            sSQL = My.Resources.Finproc_M_CompanyProfileInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_M_CompanyProfileUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_M_CompanyProfileDelete
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' Each script text comes whole from an embedded resource, so changing what is
            ' installed means changing the resource, not this code.
            sSQL = My.Resources.Finproc_M_SubCategoryInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_M_SubCategoryUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' From here the sequence moves on to capital allowance procedures. As above, each
            ' success adds one step and the first failure ends the function.
            sSQL = My.Resources.Finproc_Trx_CapitalAllowances_Details_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Trx_CapitalAllowance_DetailInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Trx_CapitalAllowance_DetailUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_M_SubCategoryReport
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_M_SubCategoryReport
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' The report procedures start here. A failure in any of them stops all later scripts,
            ' including the Movement_ procedures and the asset register helpers at the end.
            sSQL = My.Resources.Finproc_Rpt_BalancingAllowanceCharges
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ComputationIncome
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_CurrentTaxationLiabilities
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_DeferredIncome
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_EquityComponents_Movement
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_EquityComponents_Summary_Movement
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ExpendituresUnrealisedGain
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_FinanceLeaseCreditor
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_IndustrialAdjustmentAllowance
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_InvestmentTaxAllowance
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_NonBusinessIncome
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_NonDeductibleExpensesTD
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_QualifyingSummary
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ReinvestmentAllowance
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ScheduleCapitalAllowances
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ScheduleO
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ScheduleP1
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_ScheduleP1Summary
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_Section108
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_SummaryeCapitalAllowances
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_TaxWrittenDown
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Rpt_UtilisationCapitalAllowance
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' This script runs the same way as the report procedures: success adds one step and
            ' failure stops the function.
            sSQL = My.Resources.Finproc_ShrinkDBSize
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Trx_CapitalAllowanceSummary_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Trx_CurrentTaxLiabilities_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_Trx_TaxWrittenDown_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Finproc_YearEnd_Summary
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' The Movement_ scripts start here and run in this order without existence checks,
            ' like the Finproc_ scripts before them.
            sSQL = My.Resources.Movement_CapitalAllowance_Summary
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_CapitalAllowanceBF_Summary
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_DeferredIncome
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_ExpendituresUnrealizedGain
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' The resource names differ in spelling from some table names, for example
            ' Movement_NonBussinessIncome. The names must match the resource entries exactly as
            ' written.
            sSQL = My.Resources.Movement_M_QualifyingAndNon
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_maxFiscalPeriod
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_NonBussinessIncome
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_NonDeductibleExpensesTD
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_prevFiscalPeriod
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_prevFiscalYear
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_Rpt_QualifyingSummaryFinanceLease
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_ScheduleO
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_TaxWrittenDown
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_Trx_BusinessLosses_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_Trx_CurrentTaxLiabilities_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_Trx_DeferredTaxLiabilities_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            sSQL = My.Resources.Movement_Trx_EquityComponent
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' Last of the 56 unchecked scripts, counted from Finproc_M_UserInsert. Each one adds
            ' one progress step.
            sSQL = My.Resources.Movement_Trx_FinanceLeaseRepayment
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                UpdateDatabase = False
                Exit Function
            End If

            ' The asset register patch follows: its tables, then the column, key and index changes,
            ' then its stored procedures, which are written against the changed tables.
            Dim pclsTable As New clsFinDeferTaxPatch_Table
            Dim pclsStoreProcedure As New clsFinDeferTaxPatch_StoreProcedure
            ' OrElse evaluates left to right and stops at the first False, so once one helper
            ' fails, none of the later table or procedure helpers runs. Both helper objects are
            ' created fresh for this call.
            If pclsTable.gf_CreateNewTable(inForm) = False OrElse pclsTable.gf_CreateNewColumn(inForm) = False OrElse _
               pclsTable.gf_AlterTableColumn(inForm) = False OrElse pclsTable.gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT(inForm) = False OrElse _
               pclsTable.gf_DropAddCONSTRAINT(inForm) = False OrElse pclsTable.gf_DropIndexSTATISTICS(inForm) = False OrElse _
               pclsTable.gf_dropColumn(inForm) = False OrElse pclsStoreProcedure.gf_M_StoreProcedure(inForm) = False OrElse _
               pclsStoreProcedure.gf_Trx_StoreProcedure(inForm) = False OrElse pclsStoreProcedure.gf_Movement_StoreProcedure(inForm) = False OrElse _
               pclsStoreProcedure.gf_Other_StoreProcedure(inForm) = False OrElse pclsStoreProcedure.gf_DropUnwantedStoreProcedure(inForm) = False Then
                ' PatchApplication shows PatchFailed for this outcome. All the database steps
                ' above have already run by this point.
                UpdateDatabase = False
                Exit Function
            End If


        Catch ex As Exception
            ' Exceptions from this function's steps end here, including those rethrown by
            ' gf_InsertM_UserGroup_Access and UpdateM_TableSequence and any raised inside
            ' gf_InsertNewTab. The error is shown first, then PatchApplication shows PatchFailed.
            UpdateDatabase = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region "Update Application"
    ''' <summary>
    ''' UpdateApplication
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch</param>
    ''' <returns></returns>
    ''' <remarks>Purpose : update the application</remarks>
    Private Function UpdateApplication(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        ' Writes the program, libraries, help file, default values and templates straight from
        ' embedded resources over any existing copies in the install folder.
        Try

            ' File.WriteAllBytes throws if another process holds the target file open. The Catch
            ' then returns False, and files written before that point stay replaced.
            File.WriteAllBytes(inForm.txtLocation.Text & "\FinDefTax.exe", My.Resources.FinDefTax)
            ' Each target path is txtLocation.Text as typed, plus a backslash and a fixed name. A
            ' folder entered as D:\App gives D:\App\FMergerReport.dll here, and a trailing
            ' backslash in the box gives a doubled separator.
            File.WriteAllBytes(inForm.txtLocation.Text & "\FMergerReport.dll", My.Resources.FMergerReport)
            File.WriteAllBytes(inForm.txtLocation.Text & "\FinDeferTax.chm", My.Resources.FinDeferTax)
            File.WriteAllBytes(inForm.txtLocation.Text & "\FMergeControl.dll", My.Resources.FMergeControl)
            File.WriteAllBytes(inForm.txtLocation.Text & "\FMergeWizard.dll", My.Resources.FMergeWizard)
            ' LanleTor.dll goes into the same folder as the licence file LanleTor.lic, which the
            ' next two stages rewrite.
            File.WriteAllBytes(inForm.txtLocation.Text & "\LanleTor.dll", My.Resources.LanleTor)
            File.WriteAllBytes(inForm.txtLocation.Text & "\Fin_WorkFlow.dll", My.Resources.Fin_WorkFlow)
            File.WriteAllBytes(inForm.txtLocation.Text & "\FMergeUtilities.dll", My.Resources.FMergeUtilities)
            File.WriteAllBytes(inForm.txtLocation.Text & "\DATDefaultValue.xml", My.Resources.DATDefaultValue)
            ' These two writes need the Template subfolder, which CheckFolderExists creates before
            ' this function runs.
            File.WriteAllBytes(inForm.txtLocation.Text & "\Template\ImportQualiAndNon.xls", My.Resources.ImportQualiAndNon)
            File.WriteAllBytes(inForm.txtLocation.Text & "\Template\ImportCapitalAllowanceDetail.xls", My.Resources.ImportCapitalAllowanceDetail)

            ' Two steps for the whole file set, counted only after the last write returns.
            inForm.progressFinDeferTax.Increment(2)
            UpdateApplication = True
        Catch ex As Exception
            UpdateApplication = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Update Evaluation"
    ''' <summary>
    ''' Extends each unregistered trial row by 14 days and writes the licence file back with only
    ''' its M_SecurityInformation table. The function is set True only after the write, so any error
    ''' returns False, including a missing licence file.
    ''' </summary>
    Private Function UpdateEvaluationCopy(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Dim myRow As DataRow
        Dim myTable = New DataTable
        Dim objrowAdd As DataRow
        Dim sFileName As String
        Dim fsMyStream As FileStream
        Dim dsData As New DataSet
        Dim dtfm As Globalization.DateTimeFormatInfo
        Dim sUKShortDate As String
        Try
            'Get the Date format
            dtfm = New Globalization.CultureInfo( _
                        Globalization.CultureInfo.CurrentCulture.ToString() _
                        ).DateTimeFormat
            ' A new CultureInfo built from the current culture's name supplies the DateTimeFormat.
            ' Only ShortDatePattern is used, to format the extended ActivationKey.
            sUKShortDate = dtfm.ShortDatePattern

            ' The licence file sits directly in the install folder under a fixed name.
            ' UpdateVersion and CheckPrevousVersion open the same path.
            sFileName = inForm.txtLocation.Text & "\LanleTor.lic"
            ' FileMode.Open requires the licence file to exist in the chosen install folder.
            ' Otherwise the Catch returns False.
            fsMyStream = New FileStream(sFileName, FileMode.Open)
            ' ReadXml loads every table the file holds, together with any schema written into it.
            ' The stream is closed before the file is rewritten at the end of this function.
            dsData.ReadXml(fsMyStream)
            fsMyStream.Close()

            ' IndexOf returns -1 when the licence file has no M_SecurityInformation table.
            ' Indexing with -1 throws, and the function then returns False through the Catch.
            myTable = dsData.Tables(dsData.Tables.IndexOf("M_SecurityInformation"))
            ' Rows are read from Tables(0), so this loop expects M_SecurityInformation to be the
            ' first table in the licence file. UpdateVersion writes the file in that order.
            For i As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                ' myTable.DataSet is dsData, so this reads row i of the first table, the same
                ' table the loop bound is taken from.
                myRow = myTable.DataSet.Tables(0).Rows(i)
                With myRow
                    'Update License Structure
                    myLicenseStructure.CompanyName = .Item("CompanyName")
                    ' These fields are assigned through implicit conversion to String, so a DBNull
                    ' in any of these columns throws and ends in the Catch, with False returned.
                    ' Each row overwrites the same class fields, so after the loop they hold the
                    ' last row read.
                    myLicenseStructure.CompanyRegister = .Item("CompanyRegister")
                    myLicenseStructure.RegisterUser = .Item("RegisterUser")
                    myLicenseStructure.RegisterEmail = .Item("RegisterEmail")
                    myLicenseStructure.RegisterUnique = .Item("RegisterUnique")
                    myLicenseStructure.RegisterKey = .Item("RegisterKey")
                    myLicenseStructure.ProductID = .Item("ProductID")
                    ' The key stays text here. On extension, DateAdd with DateInterval.Day crosses
                    ' month and year ends: day 20 of a 30-day month becomes day 4 of the following
                    ' month.
                    myLicenseStructure.ActivationKey = .Item("ActivationKey")
                    ' Converting through CStr first lets both a typed Boolean and the text "true"
                    ' or "false" from the XML be read.
                    myLicenseStructure.TrialVersion = CBool(CStr(.Item("TrialVersion")))

                    ' Only a trial licence row whose RegisterKey is blank gets extended.
                    ' Registered copies, and rows this patch has already extended, pass through
                    ' unchanged.
                    If CBool(.Item("TrialVersion")) = True And .Item("RegisterKey") = "" Then
                        ' The original row is marked Deleted and a copy carrying the new values is
                        ' appended. WriteXml below leaves deleted rows out, so the file ends with
                        ' the copy in place of the original. The For bound was fixed on entry, so
                        ' the appended row is not visited again in this pass.
                        myTable.DataSet.Tables(0).Rows(i).Delete()
                        ' NewRow creates a row with the table's columns. The row joins the table
                        ' only at Rows.Add at the end of this block.
                        objrowAdd = myTable.DataSet.Tables(0).NewRow()
                        objrowAdd("CompanyName") = myLicenseStructure.CompanyName
                        objrowAdd("CompanyRegister") = myLicenseStructure.CompanyRegister
                        objrowAdd("RegisterUser") = myLicenseStructure.RegisterUser
                        objrowAdd("RegisterEmail") = myLicenseStructure.RegisterEmail
                        objrowAdd("RegisterUnique") = myLicenseStructure.RegisterUnique
                        objrowAdd("TrialVersion") = myLicenseStructure.TrialVersion
                        ' RegisterKey is set to 1 so the new row no longer passes the blank
                        ' RegisterKey test above. A later run of the patch leaves this licence
                        ' alone instead of adding another 14 days.
                        objrowAdd("RegisterKey") = 1
                        objrowAdd("ProductID") = myLicenseStructure.ProductID
                        ' CDate parses the stored ActivationKey with the current culture. Format
                        ' writes it back using that culture's short date pattern, so on one
                        ' machine the key keeps the same form. Worked example: a key holding day D
                        ' is stored back as D + 14 days, written in the same pattern it was read
                        ' in.
                        objrowAdd("ActivationKey") = Format(DateAdd(DateInterval.Day, 14, CDate(myLicenseStructure.ActivationKey)), sUKShortDate)
                        myTable.DataSet.Tables(0).Rows.Add(objrowAdd)
                    End If
                End With
            Next

            ' DataTable.WriteXml writes only this table, so every other table in the licence file
            ' is dropped here, M_Version included. UpdateVersion depends on this. It re-reads the
            ' file and adds a fresh M_Version table, and that add would clash by name if the old
            ' table were still present. UpdateEvaluationCopy therefore has to run before
            ' UpdateVersion.
            myTable.WriteXml(sFileName, XmlWriteMode.WriteSchema)
            UpdateEvaluationCopy = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Update Version"
    ''' <summary>
    ''' Appends a one-row M_Version table holding DetVer and patchVer to the licence file. This
    ''' relies on UpdateEvaluationCopy having just removed any earlier M_Version table.
    ''' </summary>
    Private Function UpdateVersion(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        Dim myTable = New DataTable
        Dim myColumn As DataColumn
        Dim sFileName As String
        Dim fsMyStream As FileStream
        Dim dsData As New DataSet
        Dim dRow As DataRow
        Dim dtfm As Globalization.DateTimeFormatInfo
        Dim sUKShortDate As String
        Dim myColumnVersion As DataColumn
        Try

            'Get the Date format
            dtfm = New Globalization.CultureInfo( _
                        Globalization.CultureInfo.CurrentCulture.ToString() _
                        ).DateTimeFormat
            ' The culture values read here are not used in this function.
            sUKShortDate = dtfm.ShortDatePattern

            ' Same path that UpdateEvaluationCopy has just rewritten.
            sFileName = inForm.txtLocation.Text & "\LanleTor.lic"
            fsMyStream = New FileStream(sFileName, FileMode.Open)
            ' After UpdateEvaluationCopy, this DataSet holds the security table alone, read back
            ' together with the schema that its WriteXml call wrote.
            dsData.ReadXml(fsMyStream)
            fsMyStream.Close()

            'New Version
            myTable = New DataTable("M_Version")

            'Version
            myColumn = New DataColumn("DETVersion", GetType(String))
            ' Both version columns are plain strings, so CheckPrevousVersion compares them as
            ' exact text.
            myTable.Columns.Add(myColumn)

            'PatchVersion
            myColumnVersion = New DataColumn("PatchVersion", GetType(String))
            ' DETVersion and PatchVersion are the column names that CheckPrevousVersion reads back
            ' by name, so renaming them here breaks that check.
            myTable.Columns.Add(myColumnVersion)

            ' A single row holding DetVer and patchVer as they are at call time. With the field
            ' values declared above, both columns get "3.1.0".
            dRow = myTable.NewRow
            dRow.Item("DETVersion") = DetVer
            dRow.Item("PatchVersion") = patchVer
            myTable.Rows.Add(dRow)

            ' Adding a second table named M_Version to the DataSet throws. This add works only
            ' because UpdateEvaluationCopy has just rewritten the file with the security table
            ' alone. Run by itself against a file that already holds M_Version, this step ends in
            ' the Catch and returns False.
            dsData.Tables.Add(myTable)

            ' Writes every table in the DataSet with its schema. The file ends up as
            ' M_SecurityInformation first and M_Version second. UpdateEvaluationCopy reads licence
            ' rows from Tables(0) and CheckPrevousVersion reads version rows from Tables(1), so
            ' both rely on this order.
            dsData.WriteXml(sFileName, XmlWriteMode.WriteSchema)

            ' Reached only after WriteXml returns. An exception before this line leaves the result
            ' at a Boolean function's default, False.
            UpdateVersion = True

        Catch ex As Exception
            ' The error is shown here, and PatchApplication then shows PatchFailed as well.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Check Previous version before Patching"
    ''' <summary>
    ''' Check Previous version
    ''' </summary>
    ''' <param name="inForm">Form Name</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>Purpose : To check the previous version before patching</remarks>
    Private Function CheckPrevousVersion(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        ' Accepts the licence when its version row matches either the previous pair (an upgrade)
        ' or the current pair (a repeat of this patch). With several rows the last one decides,
        ' because each pass overwrites the result. A file with no M_Version table, or with one
        ' that has no rows, gives False.
        Dim dRow As DataRow
        Dim myTable = New DataTable
        Dim sFileName As String
        Dim fsMyStream As FileStream
        Dim dsData As New DataSet
        Dim dtfm As Globalization.DateTimeFormatInfo
        Dim sUKShortDate As String
        Try
            CheckPrevousVersion = True

            'Get the Date format
            dtfm = New Globalization.CultureInfo( _
                        Globalization.CultureInfo.CurrentCulture.ToString() _
                        ).DateTimeFormat
            ' The date pattern read here plays no part in the version check.
            sUKShortDate = dtfm.ShortDatePattern


            sFileName = inForm.txtLocation.Text & "\LanleTor.lic"
            ' FileMode.Open throws when the licence file is missing, and the exception goes to the
            ' Catch at the end of this function.
            fsMyStream = New FileStream(sFileName, FileMode.Open)
            dsData.ReadXml(fsMyStream)
            fsMyStream.Close()

            ' IndexOf returns -1 when no table with that name was read. Checking first avoids
            ' indexing Tables with -1.
            If dsData.Tables.IndexOf("M_Version") = -1 Then
                CheckPrevousVersion = False
                Exit Function
            End If

            myTable = dsData.Tables(dsData.Tables.IndexOf("M_Version"))

            If myTable.rows.count > 0 Then
                For i As Integer = 0 To myTable.Rows.Count - 1 Step 1
                    ' Tables(1) is M_Version in the layout UpdateVersion writes, where the
                    ' security table comes first.
                    dRow = myTable.DataSet.Tables(1).Rows(i)
                    With dRow
                        myLicenseStructure.DETVersion = .Item("DETVersion")
                        ' Both comparisons in a branch must hold. For example, DETVersion "3.0.1"
                        ' with PatchVersion "3.1.0" matches neither branch, so that row gives
                        ' False.
                        myLicenseStructure.PatchVersion = .Item("PatchVersion")
                        ' Exact string equality: "3.0.1" matches only "3.0.1", not "3.0.10" or
                        ' "3.0.1 ".
                        If myLicenseStructure.DETVersion = PreviousDetVer And _
                           myLicenseStructure.PatchVersion = PreviouspatchVer Then
                            'OK
                            CheckPrevousVersion = True
                        ElseIf myLicenseStructure.DETVersion = DetVer And _
                               myLicenseStructure.PatchVersion = patchVer Then
                            'OK
                            CheckPrevousVersion = True
                        Else
                            'ER
                            CheckPrevousVersion = False
                        End If
                    End With
                Next

            Else
                ' An M_Version table that exists but has no rows is treated as a mismatch.
                CheckPrevousVersion = False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Check Folder Exists"
    ''' <summary>
    ''' CheckFolderExists()
    ''' </summary>
    ''' <param name="inForm">Fin_DeferTaxPatch</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>check folder exists</remarks>
    Public Function CheckFolderExists(ByRef inForm As Fin_DeferTaxPatch)
        ' Creates the Template subfolder under the install location if it is not there yet.
        ' Directory.CreateDirectory also creates any missing parent folders.
        Dim sErrDescription As String
        ' CType to String leaves the text unchanged. The result is the install folder followed by
        ' \Template.
        Dim DirectoryToCreate As String = CType(inForm.txtLocation.Text & "\Template", String)

        ' Directory.Exists also returns False when the path cannot be checked, for example without
        ' permission. CreateDirectory then throws, and the Catch returns False.
        If Not (System.IO.Directory.Exists(DirectoryToCreate)) Then
            Try
                System.IO.Directory.CreateDirectory(DirectoryToCreate)
                CheckFolderExists = True

            Catch ex As Exception
                ' A failure is kept only in sErrDescription and shown nowhere; the function just
                ' returns False.
                sErrDescription = ex.ToString
                CheckFolderExists = False
            End Try
        Else
            CheckFolderExists = True

        End If
    End Function
#End Region

#Region "CreateNewColumn And Updating Default Value for old databse"
    ''' <summary>
    ''' Create New Column And Updating Default Value for old databse
    ''' </summary>
    ''' <returns>Boolean Value</returns>
    ''' <remarks>Update the old database with default value for Fin_Network nad Fin_Version</remarks>
    Private Function CreateNewColumn() As Boolean
        ' Each column is added as nullable, and then existing rows get a value, because ADD
        ' without a DEFAULT leaves old rows NULL. The existence check makes each add-and-fill pair
        ' run once; DepAsset is the exception, since its fill also runs when the column already
        ' exists.
        Try
            Dim sSQL As String

            ' Only the Catch sets False. The values returned by gf_ExecuteSQL in this function are
            ' never looked at, so a False from any ALTER or UPDATE leaves the result True.
            CreateNewColumn = True

            ' CheckIsNewColumnExits is asked once per column, so a database that already has some
            ' of these columns gets only the missing ones, each with its own fill.
            If Me.CheckIsNewColumnExits("Trx_CapitalAllowance_Detail", "UseFormula") = False Then

                sSQL = "ALTER TABLE Trx_CapitalAllowance_Detail ADD UseFormula Bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                ' Existing capital allowance details get UseFormula 0; only the newly added column
                ' is filled.
                sSQL = "UPDATE Trx_CapitalAllowance_Detail SET UseFormula = 0 WHERE UseFormula IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            'Update M_SystemSetting SET Fin_Network = 0
            If Me.CheckIsNewColumnExits("M_SystemSetting", "Fin_Network") = False Then

                sSQL = "ALTER TABLE M_SystemSetting ADD Fin_Network int"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SystemSetting SET Fin_Network = 0 WHERE Fin_Network IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            'Update M_SystemSetting SET Fin_Version = 0
            If Me.CheckIsNewColumnExits("M_SystemSetting", "Fin_Version") = False Then

                sSQL = "ALTER TABLE M_SystemSetting ADD Fin_Version nvarchar(20)"
                clsConnection.gf_ExecuteSQL(sSQL)

                ' Fin_Version is nvarchar, so SQL Server stores the number 0 as the text '0'.
                sSQL = "UPDATE M_SystemSetting SET Fin_Version = 0 WHERE Fin_Version IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "AuditFile") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD AuditFile nvarchar(50)"
                clsConnection.gf_ExecuteSQL(sSQL)

                ' Existing companies get an empty AuditFile rather than NULL.
                sSQL = "UPDATE M_CompanyProfile SET AuditFile = '' WHERE AuditFile IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "CAValue1") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD CAValue1 int"
                clsConnection.gf_ExecuteSQL(sSQL)

                ' Existing companies get 12 in CAValue1, CAValue2, DepValue1 and DepValue2 alike.
                ' New companies depend on whatever the company profile procedures insert.
                sSQL = "UPDATE M_CompanyProfile SET CAValue1 = 12 WHERE CAValue1 IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If


            If Me.CheckIsNewColumnExits("M_CompanyProfile", "CAValue2") = False Then

                ' Same add-and-fill as CAValue1, with the literal 12 written into each existing
                ' company row.
                sSQL = "ALTER TABLE M_CompanyProfile ADD CAValue2 int"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET CAValue2 = 12 WHERE CAValue2 IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "DepValue1") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD DepValue1 int"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET DepValue1 = 12 WHERE DepValue1 IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "DepValue2") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD DepValue2 int"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET DepValue2 = 12 WHERE DepValue2 IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "DepAsset") = False Then

                ' Existing companies get DepAsset 1. DepDisposal, ShowQly and ShowCADetails below
                ' start at 0.
                sSQL = "ALTER TABLE M_CompanyProfile ADD DepAsset bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET DepAsset = 1 WHERE DepAsset IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            Else
                ' Runs even when the column already exists, so any NULL DepAsset, whatever set it,
                ' becomes 1 on every run.
                sSQL = "UPDATE M_CompanyProfile SET DepAsset = 1 WHERE DepAsset IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "DepDisposal") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD DepDisposal bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                ' Filled with 0 only in the run that adds the column. Unlike DepAsset, a later
                ' NULL here is left alone.
                sSQL = "UPDATE M_CompanyProfile SET DepDisposal = 0 WHERE DepDisposal IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "ShowQly") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD ShowQly bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET ShowQly = 0 WHERE ShowQly IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            If Me.CheckIsNewColumnExits("M_CompanyProfile", "ShowCADetails") = False Then

                sSQL = "ALTER TABLE M_CompanyProfile ADD ShowCADetails bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_CompanyProfile SET ShowCADetails = 0 WHERE ShowCADetails IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            If Me.CheckIsNewColumnExits("M_SubCategory", "DepreciationRatePercentage") = False Then

                ' numeric(22, 7): up to 15 digits before the point and 7 after. Existing
                ' subcategories start at 0 in all four numeric columns added here.
                sSQL = "ALTER TABLE M_SubCategory ADD DepreciationRatePercentage numeric(22, 7)"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET DepreciationRatePercentage = 0 WHERE DepreciationRatePercentage IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If


            If Me.CheckIsNewColumnExits("M_SubCategory", "DepreciationRateDenominator") = False Then

                ' Like the percentage column, the denominator starts at 0 for existing
                ' subcategories.
                sSQL = "ALTER TABLE M_SubCategory ADD DepreciationRateDenominator numeric(22, 7)"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET DepreciationRateDenominator = 0 WHERE DepreciationRateDenominator IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            If Me.CheckIsNewColumnExits("M_SubCategory", "DepreciationRateNumerator") = False Then

                sSQL = "ALTER TABLE M_SubCategory ADD DepreciationRateNumerator numeric(22, 7)"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET DepreciationRateNumerator = 0 WHERE DepreciationRateNumerator IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If


            If Me.CheckIsNewColumnExits("M_SubCategory", "ThresholdAmount") = False Then

                sSQL = "ALTER TABLE M_SubCategory ADD ThresholdAmount numeric(22, 7)"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET ThresholdAmount = 0 WHERE ThresholdAmount IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If


            If Me.CheckIsNewColumnExits("M_SubCategory", "UseThreshold") = False Then

                ' Existing subcategories get UseThreshold 0 and RestrictCarryForward 0, so both
                ' settings start switched off.
                sSQL = "ALTER TABLE M_SubCategory ADD UseThreshold bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET UseThreshold = 0 WHERE UseThreshold IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If


            If Me.CheckIsNewColumnExits("M_SubCategory", "RestrictCarryForward") = False Then

                sSQL = "ALTER TABLE M_SubCategory ADD RestrictCarryForward bit"
                clsConnection.gf_ExecuteSQL(sSQL)

                sSQL = "UPDATE M_SubCategory SET RestrictCarryForward = 0 WHERE RestrictCarryForward IS NULL"
                clsConnection.gf_ExecuteSQL(sSQL)

            End If


        Catch ex As Exception
            ' An exception stops the remaining column adds. Columns handled before it stay added,
            ' and UpdateDatabase skips only one progress step for this False.
            CreateNewColumn = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "Function to insert into M_UserGroupAccess table "
    ''' <summary>
    ''' Seeds M_UserGroup_Access right after the table is created. Logins 1 and 2 get rows for every
    ''' company. Other logins in group 2 get every company too. Logins in any other group get the
    ''' first company found for that group. If M_CompanyProfile has no rows, nothing at all is
    ''' inserted.
    ''' </summary>
    Private Function gf_InsertM_UserGroup_Access()

        Try

            Dim sSQL As String
            Dim iCompanyID As Integer
            Dim ds As DataSet

            ' Every company in M_CompanyProfile is read once here. The same list is read again for
            ' each group 2 login further down.
            ds = clsConnection.gf_ExecuteDataset("Select CompanyID From M_CompanyProfile")
            Dim table As DataTable = ds.Tables(0)
            If table.Rows.Count > 0 Then

                For i As Integer = 0 To table.Rows.Count - 1
                    ' Per company, login 1 is placed in group 1 and login 2 in group 2.
                    sSQL = "INSERT INTO M_UserGroup_Access(GroupId,CompanyId,LoginId) Values ('1','" & table.Rows(i).Item("CompanyID") & "','1')"
                    ' Worked example: with companies 10 and 11, the loop inserts the GroupId,
                    ' CompanyId, LoginId rows (1,10,1), (2,10,2), (1,11,1) and (2,11,2). These
                    ' rows are not checked for duplicates, which is why the caller seeds only in
                    ' the run that creates the table.
                    clsConnection.gf_ExecuteSQL(sSQL)

                    sSQL = "INSERT INTO M_UserGroup_Access(GroupId,CompanyId,LoginId) Values ('2','" & table.Rows(i).Item("CompanyID") & "','2')"
                    clsConnection.gf_ExecuteSQL(sSQL)
                Next

                ds.Dispose()


                ' Logins 1 and 2 were handled in the loop above and are left out here.
                ds = clsConnection.gf_ExecuteDataset("SELECT LoginId,GroupId FROM M_User Where LoginId<>1 and LoginId<>2")
                Dim TableLogin As DataTable = ds.Tables(0)

                If TableLogin.Rows.Count > 0 Then

                    For i As Integer = 0 To TableLogin.Rows.Count - 1

                        ' A group 2 login gets one row per company.
                        If TableLogin.Rows(i).Item("GroupId") = 2 Then
                            ' The GroupId test above compares with the number 2 through late
                            ' binding, so a column value returned as text also matches. LoginId is
                            ' converted to Integer here and used in both queries below.
                            Dim LoginId As Integer = TableLogin.Rows(i).Item("LoginId")

                            Dim dupa As DataSet
                            dupa = clsConnection.gf_ExecuteDataset("SELECT * FROM M_UserGroup_Access Where LoginId='" & LoginId & "'")
                            ' True only when the login has no access row yet, so a login is never
                            ' seeded twice.
                            If Not dupa.Tables(0).Rows.Count <> 0 Then
                                dupa.Dispose()


                                Dim dsComp As DataSet
                                ' The company list is fetched again for each group 2 login instead
                                ' of reusing the table read at the start. Both hold the same rows,
                                ' because M_CompanyProfile is not changed here.
                                dsComp = clsConnection.gf_ExecuteDataset("Select CompanyID From M_CompanyProfile")
                                Dim tableComp As DataTable = dsComp.Tables(0)

                                If tableComp.Rows.Count > 0 Then
                                    For j As Integer = 0 To tableComp.Rows.Count - 1
                                        ' Worked example: login 7 in group 2, with companies 10
                                        ' and 11, gets the rows (2,10,7) and (2,11,7).
                                        sSQL = "INSERT INTO M_UserGroup_Access(GroupId,CompanyId,LoginId) Values ('2','" & tableComp.Rows(j).Item("CompanyID") & "', '" & LoginId & "')"
                                        clsConnection.gf_ExecuteSQL(sSQL)
                                    Next
                                End If
                                tableComp = Nothing
                            End If
                        Else
                            Dim dupa As DataSet
                            ' Same duplicate check as the group 2 branch, keyed on LoginId alone.
                            dupa = clsConnection.gf_ExecuteDataset("SELECT * FROM M_UserGroup_Access Where LoginId='" & TableLogin.Rows(i).Item("LoginId") & "'")
                            If Not dupa.Tables(0).Rows.Count <> 0 Then
                                dupa.Dispose()

                                ' For other groups, only the first company row returned for the
                                ' group is used. If the group has no row in M_UserGroup_Details,
                                ' the login gets no access row.
                                dupa = clsConnection.gf_ExecuteDataset("SELECT CompanyId FROM M_UserGroup_Details " & _
                                                "Where GroupId='" & TableLogin.Rows(i).Item("GroupId") & "'")
                                If dupa.Tables(0).Rows.Count > 0 Then
                                    ' Rows(0) is whichever company the query returns first. The
                                    ' query has no ORDER BY, so the database decides which company
                                    ' that is.
                                    iCompanyID = dupa.Tables(0).Rows(0).Item("CompanyId")

                                    ' Worked example: login 9 in group 3, whose first
                                    ' M_UserGroup_Details row has CompanyId 10, gets the single
                                    ' row (3,10,9).
                                    sSQL = "INSERT INTO M_UserGroup_Access(GroupId,CompanyId,LoginId) Values ('" & _
                                              TableLogin.Rows(i).Item("GroupId") & "','" & iCompanyID & "', " & _
                                              "'" & TableLogin.Rows(i).Item("LoginId") & "')"
                                    clsConnection.gf_ExecuteSQL(sSQL)
                                End If
                            End If
                        End If
                    Next
                End If
                TableLogin = Nothing
            End If
            table = Nothing

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack. UpdateDatabase's
            ' Catch then shows it and returns False.
            Throw
        End Try

    End Function
#End Region

#Region "Gener New tab menu and unique id menu Code"

    ''' <summary>
    ''' Builds the PPE quick-guide menu tree. Every row is inserted only when its Code and Parent
    ''' pair is missing. The exceptions are the three Not Recognized tax incentive entries, whose
    ''' Description and SortSeq are also rewritten when present.
    ''' </summary>
    Private Function gf_InsertNewTab()
        Dim dsMenu As DataSet
        Dim sSQL As String

        ' Moves the existing top-level entries to C, D and E so that PPE, inserted below with
        ' SortSeq B, sits ahead of them.
        sSQL = "UPDATE M_Menu SET SortSeq='C' WHERE Code='QandNQ Expenditures'"
        clsConnection.gf_ExecuteSQL(sSQL)

        sSQL = "UPDATE M_Menu SET SortSeq='D' WHERE Code='Transaction'"
        clsConnection.gf_ExecuteSQL(sSQL)

        sSQL = "UPDATE M_Menu SET SortSeq='E' WHERE Code='Tools'"
        clsConnection.gf_ExecuteSQL(sSQL)

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPE'")
        ' dsMenu is reassigned by every lookup in this function. An empty result means the row is
        ' inserted.
        If dsMenu.Tables(0).Rows.Count < 1 Then
            ' Form is 'False' for the PPE node and the PPEWorkFlow section nodes, and 'True' for
            ' the entries under them.
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPE','Easy Guide','Top','False','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        ' Sections under PPE take SortSeq A to L in the order of their numbered descriptions.
        ' SortSeq is a single letter compared as text, so a 13th section would take M.
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='PPEWorkFlow'")
        ' Section nodes, and W_WorkFlow below, are checked by Code alone. The screen entries under
        ' them are checked by Code and Parent together.
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('PPEWorkFlow','1. Quick Steps for PPE and Capital Allowance','PPE','False','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='W_WorkFlow'")
        ' UpdateDatabase gives rights on W_WorkFlow right after this function returns, so this row
        ' exists before those access rows are written.
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('W_WorkFlow','Wizard for Property,Plant and Equipment (PEE)','PPEWorkFlow','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        ' Trx_BalancingAllowanceCharges also goes under PPEWorkFlow2 with a different description.
        ' Each check includes Parent, so both rows are kept.
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_BalancingAllowanceCharges' and Parent='PPEWorkFlow'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_BalancingAllowanceCharges','PPE-Disposal/Written Off (With Computation of Balancing Allowances/Charges)','PPEWorkFlow','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_TaxWrittenDown' and Parent='PPEWorkFlow'")
        ' Trx_TaxWrittenDown appears twice in the tree, here under PPEWorkFlow and again under
        ' PPEWorkFlow3, with the same Description and SortSeq C.
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_TaxWrittenDown','Capital Allowance Data Entry (Summary)','PPEWorkFlow','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('PPEWorkFlow2','2(a). Qualifying and Non-Qualifying Expenditures','PPE','False','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_MainCategory' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_MainCategory','Main Category','PPEWorkFlow2','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_SubCategory' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_SubCategory','Sub Category','PPEWorkFlow2','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_QualifyingAndNon' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_QualifyingAndNon','Opening Balance Adjustments / Additions','PPEWorkFlow2','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_Transfer' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_Transfer','Transfer','PPEWorkFlow2','True','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_BalancingAllowanceCharges' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_BalancingAllowanceCharges','Disposal/Written Off (With Computation of Balancing Allowances/Charges)','PPEWorkFlow2','True','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_ComputationDepreciation' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_ComputationDepreciation','Computation of Depreciation','PPEWorkFlow2','True','F')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='T_GenerateTemplate' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('T_GenerateTemplate','Generate Template (Qualifying and Non Qualifying)','PPEWorkFlow2','True','G')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='T_ImportQualifyingAndNon' and Parent='PPEWorkFlow2'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('T_ImportQualifyingAndNon','Import Qualifying and Non Qualifying Expenditures','PPEWorkFlow2','True','H')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow3','2(b). Capital Allowance Data Entry','PPE','False','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_CapitalAllowance' and Parent='PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_CapitalAllowance','Rates of Capital Allowances','PPEWorkFlow3','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_CapitalAllowanceDetail' and Parent='PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_CapitalAllowanceDetail','Capital Allowance Data Entry (Detail)','PPEWorkFlow3','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_TaxWrittenDown' and Parent='PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_TaxWrittenDown','Capital Allowance Data Entry (Summary)','PPEWorkFlow3','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        ' T_GenerateTemplate also sits under PPEWorkFlow2 with a different Description. The Parent
        ' in each check keeps the two rows apart.
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='T_GenerateTemplate' and Parent='PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('T_GenerateTemplate','Generate Template (Capital Allowance)','PPEWorkFlow3','True','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='T_CapitalAllowanceDetail' and Parent='PPEWorkFlow3'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('T_CapitalAllowanceDetail','Import Capital Allowance Detail','PPEWorkFlow3','True','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow4'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow4','2(c). Finance Lease Creditor Data Entry','PPE','False','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_FinanceLeaseCreditor' and Parent='PPEWorkFlow4'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_FinanceLeaseCreditor','Finance Lease Opening Balance Adjustments/Additions','PPEWorkFlow4','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_RepaymentSettlement' and Parent='PPEWorkFlow4'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_RepaymentSettlement','Payment of Installment / Settlement','PPEWorkFlow4','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow5'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow5','3. Error Tracking','PPE','False','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='T_ErrorReport' and Parent='PPEWorkFlow5'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('T_ErrorReport','Error Tracking Report','PPEWorkFlow5','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        'section4
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow6','4. Tax Incentive Data Entry','PPE','False','F')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_IndustrialAdjustmentAllowance' and Parent='PPEWorkFlow6'")
        ' Under PPEWorkFlow6, the Not Recognized entries take A, B and C and the Recognized ones
        ' take D, E and F, so all three Not Recognized entries come first.
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_IndustrialAdjustmentAllowance','Industrial Adjustment Allowances (Not Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        Else
            ' An existing row is moved to SortSeq A and relabelled, so it lines up with the
            ' Recognized entries D to F below it.
            sSQL = "UPDATE M_Menu SET Description='Industrial Adjustment Allowances (Not Recognized as Deferred Tax Assets)', SortSeq='A'" & _
                  "WHERE Code='Trx_IndustrialAdjustmentAllowance' and Parent='PPEWorkFlow6'"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_InvestmentTaxAllowance' and Parent='PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_InvestmentTaxAllowance','Investment Tax Allowance (Not Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        Else
            sSQL = "UPDATE M_Menu SET Description='Investment Tax Allowance (Not Recognized as Deferred Tax Assets)', SortSeq='B' " & _
                  "WHERE Code='Trx_InvestmentTaxAllowance' and Parent='PPEWorkFlow6'"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_ReinvestmentAllowance' and Parent='PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_ReinvestmentAllowance','Reinvestment Allowance (Not Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        Else
            sSQL = "UPDATE M_Menu SET Description='Reinvestment Allowance (Not Recognized as Deferred Tax Assets)', SortSeq='C' " & _
                  "WHERE Code='Trx_ReinvestmentAllowance' and Parent='PPEWorkFlow6'"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        ' Inserted only when absent. An existing row keeps its Description and SortSeq.
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_IndustrialAdjustmentAllowance_Deductible' and Parent='PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_IndustrialAdjustmentAllowance_Deductible','Industrial Adjustment Allowance (Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_InvestmentTaxAllowance_Deductible' and Parent='PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_InvestmentTaxAllowance_Deductible','Investment Tax Allowance (Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_ReinvestmentAllowance_Deductible' and Parent='PPEWorkFlow6'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_ReinvestmentAllowance_Deductible','Reinvestment Allowance (Recognized as Deferred Tax Assets)','PPEWorkFlow6','True','F')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow7','5. Income and Expenditure Data Entry','PPE','False','G')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_ProfitLossBeforeTax' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            ' The seven entries under PPEWorkFlow7 take SortSeq A to G in the order they are
            ' inserted here.
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_ProfitLossBeforeTax','Profit/(Loss) Before Taxation','PPEWorkFlow7','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_NonDeductibleExpensesPD' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_NonDeductibleExpensesPD','Non-Deductible Expenses (Permanent Difference)','PPEWorkFlow7','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_NonDeductibleExpensesTD' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_NonDeductibleExpensesTD','Non-Deductible Expenses (Temporary Difference)','PPEWorkFlow7','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_DeferredIncome' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_DeferredIncome','Deferred Income (Temporary Difference)','PPEWorkFlow7','True','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_DoubleDeductNonTax' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_DoubleDeductNonTax','Double Deduction/Tax Exempt Income/Other Additional Tax Deduction (Permanent Difference)','PPEWorkFlow7','True','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_ExpendituresUnrealisedGain' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_ExpendituresUnrealisedGain','Deferred Expenditure/Unrealized Gains (Temporary Difference)','PPEWorkFlow7','True','F')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_NonBusinessIncome' and Parent='PPEWorkFlow7'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_NonBusinessIncome','Non-Business Income','PPEWorkFlow7','True','G')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        'Section 6
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow8'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            ' Sections 6 to 10 follow with SortSeq H to L, and their entries each start again at
            ' A.
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow8','6. Business Losses B/F','PPE','False','H')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_BusinessLosses' and Parent='PPEWorkFlow8'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_BusinessLosses','Business Loss Data Entry','PPEWorkFlow8','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        'Section 7
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow9'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow9','7. Tax Rate Setup and Under/Over Provision In Previous Year','PPE','False','I')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='M_TaxRate' and Parent='PPEWorkFlow9'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('M_TaxRate','Income Tax Rates','PPEWorkFlow9','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_UnderOverProvisionTaxation' and Parent='PPEWorkFlow9'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_UnderOverProvisionTaxation','Under/(Over) Provision of Current Taxation','PPEWorkFlow9','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_UnderOverProvision' and Parent='PPEWorkFlow9'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_UnderOverProvision','Under/(Over) Provision of Deferred Taxation','PPEWorkFlow9','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        'Section 8
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow10'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow10','8. Utilization of Capital Allowance','PPE','False','J')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_CapitalAllowanceSum' and Parent='PPEWorkFlow10'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_CapitalAllowanceSum','Utilisation of Capital Allowance','PPEWorkFlow10','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        'Section 9
        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow11','9. Report','PPE','False','K')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_ChargeableIncome' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_ChargeableIncome','Computation of Chargeable Income','PPEWorkFlow11','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_Schedule0' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_Schedule0','Reconciliation of Income Tax Expenses','PPEWorkFlow11','True','B')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_CapitalAllowance' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_CapitalAllowance','Schedule Of Capital Allowance (Provisional)','PPEWorkFlow11','True','C')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_QualifyingAndNon' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_QualifyingAndNon','Qualifying and Non Qualifying Expenditure','PPEWorkFlow11','True','D')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_FinanceLeaseCreditor' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_FinanceLeaseCreditor','Finance Lease Creditor Report','PPEWorkFlow11','True','E')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Rpt_DeferredTaxationSum' and Parent='PPEWorkFlow11'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Rpt_DeferredTaxationSum','Deferred Taxation movement (Excluding equity component)','PPEWorkFlow11','True','F')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code = 'PPEWorkFlow12'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                 " Values ('PPEWorkFlow12','10. Deferred Tax Assets Not Recognized','PPE','False','L')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

        dsMenu = clsConnection.gf_ExecuteDataset("Select * From M_Menu WHERE Code='Trx_DefferedTaxAssets' and Parent='PPEWorkFlow12'")
        If dsMenu.Tables(0).Rows.Count < 1 Then
            ' Last entry in the tree. The function ends without setting a return value, and
            ' UpdateDatabase calls it as a statement and ignores the result.
            sSQL = "INSERT INTO M_Menu(Code,Description,Parent,Form,SortSeq) " & _
                  " Values ('Trx_DefferedTaxAssets','Deferred Tax Assets Not Recognized','PPEWorkFlow12','True','A')"
            clsConnection.gf_ExecuteSQL(sSQL)
        End If

    End Function
#End Region

#Region "Create New Store Procedure"
    ''' <summary>
    ''' Create New Store Procedure
    ''' </summary>
    ''' <param name="inForm">Form name</param>
    ''' <returns>Boolean Value</returns>
    ''' <remarks>Create new store procedures into the database</remarks>
    Private Function CreateNewStoreprocedure(ByRef inForm As Fin_DeferTaxPatch) As Boolean
        ' Installs the 15 procedures for the three _Deductible tables and their reports. Each
        ' procedure adds one progress step, and the first failing script stops the rest.
        Dim sSQL As String
        ' Starts True and is set False only in the Else branch of a failed script.
        CreateNewStoreprocedure = True

        'Trx_IndustrialAdjustmentAllowance_Deductible_Computation
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation") = True Then
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete") = True Then
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert") = True Then
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate") = True Then
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Trx_InvestmentTaxAllowance_Deductible_Computation
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation") = True Then
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete") = True Then
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert") = True Then
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate") = True Then
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If


        'Finproc_Trx_ReinvestmentAllowance_Deductible_Computation
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_ReinvestmentAllowance_Deductible_Computation") = True Then
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_Deductible_Computation
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_Deductible_Computation_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_ReinvestmentAllowance_DeductibleDelete
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_ReinvestmentAllowance_DeductibleDelete") = True Then
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleDelete
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleDelete_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_ReinvestmentAllowance_DeductibleInsert
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_ReinvestmentAllowance_DeductibleInsert") = True Then
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleInsert
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleInsert_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate
        If Me.CheckIsNewStoredProcExits("Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate") = True Then
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible
        If Me.CheckIsNewStoredProcExits("Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible") = True Then
            sSQL = My.Resources.Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If


        'Finproc_Rpt_InvestmentTaxAllowanceDeductible
        If Me.CheckIsNewStoredProcExits("Finproc_Rpt_InvestmentTaxAllowanceDeductible") = True Then
            sSQL = My.Resources.Finproc_Rpt_InvestmentTaxAllowanceDeductible
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        Else
            sSQL = My.Resources.Finproc_Rpt_InvestmentTaxAllowanceDeductible_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
                Exit Function
            End If
        End If

        'Finproc_Rpt_ReinvestmentAllowanceDeductible
        If Me.CheckIsNewStoredProcExits("Finproc_Rpt_ReinvestmentAllowanceDeductible") = True Then
            sSQL = My.Resources.Finproc_Rpt_ReinvestmentAllowanceDeductible
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                ' This is the last procedure, so after setting False the function reaches its end
                ' and returns the same result Exit Function would give.
                CreateNewStoreprocedure = False
            End If
        Else
            sSQL = My.Resources.Finproc_Rpt_ReinvestmentAllowanceDeductible_Create
            If clsConnection.gf_ExecuteSQL(sSQL) = True Then
                inForm.progressFinDeferTax.Increment(1)
            Else
                CreateNewStoreprocedure = False
            End If
        End If

    End Function
#End Region

#Region "Updating M_TableSequence of the application"
    ''' <summary>
    ''' Updating M_TableSequence of the application
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateM_TableSequence()
        ' Sets positions for 45 tables. Across them, Fin_DeleteSeq and Fin_UpdateSeq each use
        ' every value from 1 to 45 exactly once, so adding a table means renumbering others. The
        ' M_ tables take update positions 1 to 15 and delete positions 31 to 45. M_CompanyProfile,
        ' for example, is update 1 and delete 45.
        Try
            Dim sSQL As String
            Dim dsCheck As DataSet
            ' Each of the three new tables gets insert-or-update, so a rerun resets their
            ' positions to the same numbers.
            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_TableSequence WHERE Fin_TableName='Trx_ReinvestmentAllowance_Deductible'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                ' The three new tables take delete positions 13 to 15 and update positions 34 to
                ' 36. Fin_Identity 'false' matches their CREATE TABLE, which has no identity
                ' column.
                sSQL = "INSERT INTO M_TableSequence(Fin_TableName,Fin_DeleteSeq,Fin_UpdateSeq,Fin_Identity) Values ('Trx_ReinvestmentAllowance_Deductible','13','34','false')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                ' The update branch leaves Fin_Identity as it is. Only the insert sets it.
                sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='13',Fin_UpdateSeq='34' WHERE Fin_TableName='Trx_ReinvestmentAllowance_Deductible'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_TableSequence WHERE Fin_TableName='Trx_IndustrialAdjustmentAllowance_Deductible'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_TableSequence(Fin_TableName,Fin_DeleteSeq,Fin_UpdateSeq,Fin_Identity) Values ('Trx_IndustrialAdjustmentAllowance_Deductible','14','35','false')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='14',Fin_UpdateSeq='35' WHERE Fin_TableName='Trx_IndustrialAdjustmentAllowance_Deductible'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If

            dsCheck = clsConnection.gf_ExecuteDataset("Select * From M_TableSequence WHERE Fin_TableName='Trx_InvestmentTaxAllowance_Deductible'")
            If dsCheck.Tables(0).Rows.Count < 1 Then
                sSQL = "INSERT INTO M_TableSequence(Fin_TableName,Fin_DeleteSeq,Fin_UpdateSeq,Fin_Identity) Values ('Trx_InvestmentTaxAllowance_Deductible','15','36','false')"
                clsConnection.gf_ExecuteSQL(sSQL)
            Else
                sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='15',Fin_UpdateSeq='36' WHERE Fin_TableName='Trx_InvestmentTaxAllowance_Deductible'"
                clsConnection.gf_ExecuteSQL(sSQL)
            End If


            ' Plain updates: a table with no M_TableSequence row is not added by these statements.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='43',Fin_UpdateSeq='2' WHERE Fin_TableName='M_AccCode'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='44',Fin_UpdateSeq='3' WHERE Fin_TableName='M_AuditTeam'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='45',Fin_UpdateSeq='1' WHERE Fin_TableName='M_CompanyProfile'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='39',Fin_UpdateSeq='9' WHERE Fin_TableName='M_FinanceLeaseCreditor'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' M_MainCategory is update 4 and delete 42, and M_SubCategory is update 5 and delete
            ' 41. Of the two, M_MainCategory comes first by update number and last by delete
            ' number.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='42',Fin_UpdateSeq='4' WHERE Fin_TableName='M_MainCategory'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='37',Fin_UpdateSeq='8' WHERE Fin_TableName='M_Period'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' The Main and Details pair follows the same pattern: Main is update 10 and delete 36,
            ' Details update 11 and delete 35.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='36',Fin_UpdateSeq='10' WHERE Fin_TableName='M_QualifyingAndNon_Main'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='35',Fin_UpdateSeq='11' WHERE Fin_TableName='M_QualifyingAndNon_Details'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='38',Fin_UpdateSeq='7' WHERE Fin_TableName='M_Quater'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='34',Fin_UpdateSeq='12' WHERE Fin_TableName='M_RateOfCapitalAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='33',Fin_UpdateSeq='13' WHERE Fin_TableName='M_RateOfIndustrialBuildingAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='32',Fin_UpdateSeq='14' WHERE Fin_TableName='M_ReportReferenceNo'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='41',Fin_UpdateSeq='5' WHERE Fin_TableName='M_SubCategory'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='31',Fin_UpdateSeq='15' WHERE Fin_TableName='M_TaxRate'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='40',Fin_UpdateSeq='6' WHERE Fin_TableName='M_Year'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Details is written first in the code, but its numbers, update 17 and delete 29, put
            ' it after Main (update 16) on update and before Main (delete 30) on delete.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='29',Fin_UpdateSeq='17' WHERE Fin_TableName='Trx_BalanceAllowanceCharges_Details'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='30',Fin_UpdateSeq='16' WHERE Fin_TableName='Trx_BalanceAllowanceCharges_Main'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Of the three capital allowance tables, Main is update 18, SubDetail 19 and Detail
            ' 20. On delete, SubDetail is 26, Detail 27 and Main 28.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='27',Fin_UpdateSeq='20' WHERE Fin_TableName='Trx_CapitalAllowance_Detail'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='28',Fin_UpdateSeq='18' WHERE Fin_TableName='Trx_CapitalAllowance_Main'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='26',Fin_UpdateSeq='19' WHERE Fin_TableName='Trx_CapitalAllowance_SubDetail'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='25',Fin_UpdateSeq='21' WHERE Fin_TableName='Trx_CapitalAllowanceSummary'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='24',Fin_UpdateSeq='22' WHERE Fin_TableName='Trx_DeferredIncomeTD'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' The only table whose delete and update positions are the same number, 23.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='23',Fin_UpdateSeq='23' WHERE Fin_TableName='Trx_DoubleDeductNonTaxPD'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Main is update 24 and Details 25. On delete, Details is 21 and Main 22.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='21',Fin_UpdateSeq='25' WHERE Fin_TableName='Trx_EquityComponents_Details'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='22',Fin_UpdateSeq='24' WHERE Fin_TableName='Trx_EquityComponents_Main'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='20',Fin_UpdateSeq='26' WHERE Fin_TableName='Trx_ExpendituresUnrealizedGain'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Main is update 27 and Details 28. On delete, Details is 18 and Main 19.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='18',Fin_UpdateSeq='28' WHERE Fin_TableName='Trx_FinanceLeaseRepayment_Details'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='19',Fin_UpdateSeq='27' WHERE Fin_TableName='Trx_FinanceLeaseRepayment_Main'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='17',Fin_UpdateSeq='29' WHERE Fin_TableName='Trx_GeneralValue'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='16',Fin_UpdateSeq='30' WHERE Fin_TableName='Trx_GroupRelief'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' The existing allowance tables take update 31 to 33 (Industrial Adjustment 31,
            ' Industrial Building 32, Investment Tax 33), just ahead of the new _Deductible tables
            ' at 34 to 36.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='12',Fin_UpdateSeq='31' WHERE Fin_TableName='Trx_IndustrialAdjustmentAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='11',Fin_UpdateSeq='32' WHERE Fin_TableName='Trx_IndustrialBuildingAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='10',Fin_UpdateSeq='33' WHERE Fin_TableName='Trx_InvestmentTaxAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Takes update 37, the first position after the three _Deductible tables at 34 to 36.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='9',Fin_UpdateSeq='37' WHERE Fin_TableName='Trx_NonBusinessIncome'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='8',Fin_UpdateSeq='38' WHERE Fin_TableName='Trx_NonDeductableExpensesPD'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='7',Fin_UpdateSeq='39' WHERE Fin_TableName='Trx_NonDeductableExpensesTD'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' The Reinvestment table is deleted at 6, before its _Deductible companion at 13, and
            ' updated at 40, after that companion at 34.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='6',Fin_UpdateSeq='40' WHERE Fin_TableName='Trx_ReinvestmentAllowance'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='5',Fin_UpdateSeq='41' WHERE Fin_TableName='Trx_TaxCredit'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='4',Fin_UpdateSeq='42' WHERE Fin_TableName='Trx_TaxWrittenDown'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='3',Fin_UpdateSeq='43' WHERE Fin_TableName='Trx_UnderOverProvision'"
            clsConnection.gf_ExecuteSQL(sSQL)

            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='2',Fin_UpdateSeq='44' WHERE Fin_TableName='Trx_DefferedTaxAssets'"
            clsConnection.gf_ExecuteSQL(sSQL)

            ' Trx_Sec108TaxCredit ends both sequences, with delete 1 and update 45.
            sSQL = "UPDATE M_TableSequence SET Fin_DeleteSeq='1',Fin_UpdateSeq='45' WHERE Fin_TableName='Trx_Sec108TaxCredit'"
            clsConnection.gf_ExecuteSQL(sSQL)


        Catch ex As Exception
            ' Rethrows to UpdateDatabase, whose Catch shows the error and returns False.
            Throw
        End Try
    End Sub

#End Region

End Class
