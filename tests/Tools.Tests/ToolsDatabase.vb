Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One copy of the base database for the tools: the patch's asset-register tables and columns (010
''' gf_CreateNewTable, gf_CreateNewColumn), the tables 008 creates that the tools read (M_SystemNetwork,
''' M_UserGroup_Access, the three *_Deductible tables the restore clears), and the patch's procedure scripts
''' the tools call, run as 010 runs them (the _Create script when the procedure is missing, then the script). A company "Tools Co" with its year 2026, twelve
''' periods, an asset type, category, business source and two asset items; the program's globals are those
''' of ADMIN (group 2) in it.
''' </summary>
Public Class ToolsDatabase
    Implements IDisposable

    Public ReadOnly Database As New BaseDatabase
    Public ReadOnly CompanyID As String
    ''' <summary>
    ''' A new folder under the temp path for each fixture, named with a GUID in "N" form (32 hex
    ''' digits, no dashes). New creates it, and Dispose deletes it together with everything the
    ''' tests wrote there.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "Tools.Tests." & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' A resource script is picked when its name starts with any of these prefixes, so
    ''' "Finproc_M_AR_" and "Finproc_Trx_AR_" each match a whole family of scripts.
    ''' </summary>
    Private Shared ReadOnly sProcedures() As String = {"Finproc_M_AR_", "Finproc_YearEnd_Summary", "Finproc_ClearTrxData", "Finproc_Trx_AR_", "Finproc_M_CompanyProfile"}

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        ' globalModule is reached by reflection from the patch assembly. Its gf_ApplicationMain
        ' runs first, and only then is the patch's connection string replaced with the program's,
        ' so the patch steps below work on the same database as the tools.
        GetType(DatabasePatch.clsConnection).Assembly.GetType("DatabasePatch.globalModule").GetMethod("gf_ApplicationMain").Invoke(Nothing, Nothing)
        DatabasePatch.clsConnection.strConnection = FinDefTax.clsConnection.strConnection
        Database.Query("CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL, LoginId int NULL, CompanyID int NULL)")
        Database.Query("CREATE TABLE M_UserGroup_Access (GroupId Int NULL, CompanyId Int NULL, LoginId Int NULL)")
        For Each sDeductible As String In {"Trx_IndustrialAdjustmentAllowance", "Trx_InvestmentTaxAllowance", "Trx_ReinvestmentAllowance"}
            ' Each name gets the "_Deductible" suffix, for example
            ' Trx_InvestmentTaxAllowance_Deductible, and each table has three non-null key
            ' columns.
            Database.Query("CREATE TABLE " & sDeductible & "_Deductible (CompanyID Int NOT NULL, FiscalYear nvarchar(20) NOT NULL, FiscalMonth nvarchar(20) NOT NULL)")
        Next
        Dim frmPatch As New DatabasePatch.Fin_DeferTaxPatch
        Dim mwPatch As New MessageWatch(frmPatch)
        ' The table step and the column step both receive frmPatch, and the script loop runs
        ' inside the same mwPatch.Run call.
        mwPatch.Run(Sub()
                        Dim tblSteps As New DatabasePatch.clsFinDeferTaxPatch_Table
                        tblSteps.gf_CreateNewTable(frmPatch)
                        tblSteps.gf_CreateNewColumn(frmPatch)
                        Dim dicScripts As New Dictionary(Of String, String)
                        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
                        ' The resource set is read for the invariant culture. Only string values
                        ' are kept, keyed by resource name.
                        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
                            If TypeOf de.Value Is String Then dicScripts(CStr(de.Key)) = CStr(de.Value)
                        Next
                        ' Names ending in "_Create" are skipped here because they run only as
                        ' companions of their base script. The remaining names run in sorted
                        ' order.
                        For Each sName As String In dicScripts.Keys.Where(Function(s) Not s.EndsWith("_Create") AndAlso sProcedures.Any(Function(p) s.StartsWith(p))).OrderBy(Function(s) s)
                            Dim blnExists As Boolean = DatabasePatch.clsExtended.CheckIsNewStoredProcExits(sName)
                            ' A missing procedure whose "_Create" script exists is created first.
                            ' Checked case by case, the condition below then holds every time, so
                            ' each selected script runs.
                            If Not blnExists AndAlso dicScripts.ContainsKey(sName & "_Create") Then
                                DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName & "_Create"))
                                blnExists = True
                            End If
                            If blnExists OrElse Not dicScripts.ContainsKey(sName & "_Create") Then DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName))
                        Next
                    End Sub)
        frmPatch.Dispose()

        ' The error resources are initialised before the clsError instance is stored as the
        ' program's "gclsError".
        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        Database.Query("INSERT INTO M_CompanyProfile (CompanyNo, CompanyName, CurrentYear) VALUES ('TOOLS', 'Tools Co', '2026')")
        ' CompanyID is generated by the table and read back through CompanyNo 'TOOLS'. Rows(0)
        ' expects exactly that one row.
        CompanyID = CStr(Database.Query("SELECT CompanyID FROM M_CompanyProfile WHERE CompanyNo = 'TOOLS'").Rows(0)(0))
        ' Group 2 and login 2 match what LogIn sets.
        Database.Query("INSERT INTO M_UserGroup_Access (GroupId, CompanyId, LoginId) VALUES (2, " & CompanyID & ", 2)")
        Database.Query("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (" & CompanyID & ", '2026', '2026-01-01', '2026-12-31')")
        For iMonth As Integer = 1 To 12
            Dim dtStart As New Date(2026, iMonth, 1)
            ' A period ends on the first day of the next month minus one day. For example,
            ' February 2026 gives 2026-02-01, plus one month is 2026-03-01, minus a day is
            ' 2026-02-28. Every month gets Quater '1'.
            Database.Query("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (" & CompanyID & ", '2026', '" & iMonth & "', '1', '" & dtStart.ToString("yyyy-MM-dd") & "', '" & dtStart.AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd") & "')")
        Next
        Database.Query("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (" & CompanyID & ", 'PPE', 'Property, plant and equipment')")
        ' The new code is taken as MAX over the whole table, not filtered by company. It is
        ' spliced unquoted into the next insert, and the same pattern repeats for the main
        ' category, sub-category and business source.
        Dim sType As String = CStr(Database.Query("SELECT MAX(Fin_AR_AssetType_Code) FROM M_AR_AssetsType").Rows(0)(0))
        Database.Query("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (" & CompanyID & ", 'MV', 'Motor vehicles', " & sType & ")")
        Dim sMain As String = CStr(Database.Query("SELECT MAX(Fin_AR_MainCategory_Code) FROM M_AR_MainCategory").Rows(0)(0))
        Database.Query("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) VALUES (" & CompanyID & ", 'CAR', 'Cars', " & sMain & ")")
        Dim sSub As String = CStr(Database.Query("SELECT MAX(Fin_AR_SubCategory_Code) FROM M_AR_SubCategory").Rows(0)(0))
        Database.Query("INSERT INTO M_AR_BizSource (CompanyID, Code, Description) VALUES (" & CompanyID & ", 'BS1', 'Main business')")
        Dim sBiz As String = CStr(Database.Query("SELECT MAX(Fin_AR_BizSource_Code) FROM M_AR_BizSource").Rows(0)(0))
        For Each sItem As String In {"CAR01", "CAR02"}
            Database.Query("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, DepreciationRatePercentage, UseThreshold, RestrictCarryForward, NetBookValueRestriction) " & _
                           "VALUES (" & CompanyID & ", " & sSub & ", '" & sItem & "', 'Car " & sItem & "', " & sBiz & ", 20, 0, 0, 0)")
        Next
        ' Opening balance 1000 in month 1 and payment 400 in month 6, so the year-end test expects
        ' 2027 to open at 1000 - 400 = 600.
        Database.Query("INSERT INTO Trx_AR_CurrentTax_LiabilitiesAsset_Open (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Amount) VALUES (" & CompanyID & ", '2026', '1', " & sBiz & ", 1000)")
        Database.Query("INSERT INTO Trx_AR_PaymentCurrentTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount) VALUES (" & CompanyID & ", '2026', '6', " & sBiz & ", 'Instalment', 400)")
        LogIn()
    End Sub

    ''' <summary>The session of ADMIN in the test company, as the log-in and company selection leave it.</summary>
    Public Sub LogIn()
        ' Each test class calls LogIn in its constructor. This puts back globals an earlier test
        ' changed, such as gCurrentYear, which the year end moves to 2027.
        BaseDatabase.ProgramGlobal("gCompanyID") = CompanyID
        BaseDatabase.ProgramGlobal("gCompanyName") = "Tools Co"
        BaseDatabase.ProgramGlobal("gCurrentYear") = "2026"
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        BaseDatabase.ProgramGlobal("gGroupId") = "2"
        BaseDatabase.ProgramGlobal("gLoginName") = "Administrator"
        BaseDatabase.ProgramGlobal("gActivationKey") = "TOOLS-TEST"
        ' clsData keeps the same group and login as integers alongside the string globals.
        FinDefTax.clsData.UserGroupId = 2
        FinDefTax.clsData.LoginId = 2
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Database.Dispose()
        ' The recursive delete removes the template copies and the year-end backup folders the
        ' tests created.
        IO.Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' Every class marked with the "Tools" collection shares this one ToolsDatabase. It is created once
''' before the first of those tests and disposed after the last, and tests in one collection do not
''' run in parallel.
''' </summary>
<CollectionDefinition("Tools")>
Public Class ToolsCollection
    Implements ICollectionFixture(Of ToolsDatabase)
End Class
