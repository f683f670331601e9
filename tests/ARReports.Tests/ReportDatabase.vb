Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' The shipped base database attached on the SQL Server stand-in (BaseDatabase) with the patch's AR tables
''' (010's gf_CreateNewTable), one company with two years of monthly periods, tax rates and its asset masters,
''' and the program's globals pointed at it. The entries each test class needs go straight into the tables the
''' transaction screens fill (Insert).
''' </summary>
Public Class ReportDatabase
    Inherits BaseDatabase
    Implements IDisposable

    Public Const CompanyID As Integer = 1
    Public Const FiscalYear As String = "2026"

    Private ReadOnly sLicencePath As String = Path.Combine(Windows.Forms.Application.StartupPath, "LanleTor.lic")
    Private ReadOnly bytOldLicence As Byte()

    Public Sub New()
        ' The patch's table step, as the patch program runs it, and the column its next step (gf_CreateNewColumn,
        ' which first needs the network table of the patch's earlier steps) adds to the business sources.
        DatabasePatch.clsConnection.strConnection = FinDefTax.clsConnection.strConnection
        Using frmPatch As New DatabasePatch.Fin_DeferTaxPatch, mwPatch As New MessageWatch(frmPatch)
            Dim blnCreated As Boolean
            mwPatch.Run(Sub() blnCreated = New DatabasePatch.clsFinDeferTaxPatch_Table().gf_CreateNewTable(frmPatch))
            If Not blnCreated OrElse mwPatch.Messages.Count > 0 Then Throw New InvalidOperationException("table step: " & String.Join(" | ", mwPatch.Messages))
        End Using
        Execute("ALTER TABLE M_AR_BizSource ADD IsSystem BIT")
        ' The business-loss computation of the patch, which the computation of chargeable income calls, and the
        ' current tax computation, which the current taxation report brings its balance forward with (create
        ' script, then full script, as 010 installs them).
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each sName As String In {"Finproc_Trx_AR_BusinessLosses_Computation", "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation"}
            Execute(rm.GetString(sName & "_Create"))
            Execute(rm.GetString(sName))
        Next

        ' The program's globals: this company and year, periods by month, the administrators' group, its messages.
        ProgramGlobal("gCompanyID") = CStr(CompanyID)
        ProgramGlobal("gCompanyName") = "ABC Sdn Bhd"
        ProgramGlobal("gCurrentYear") = FiscalYear
        ProgramGlobal("gTransactionYearType") = "MONTH"
        ProgramGlobal("gclsError") = New FinDefTax.clsError
        ProgramGlobal("gclsReport") = New FMergerReport.clsReportView
        FinDefTax.clsError.resourcesError.InitializeResources()
        FinDefTax.clsData.UserGroupId = 2

        ' The report window reads the licence file beside the program for its trial flag (a registered copy
        ' here); what was there is put back in Dispose.
        If File.Exists(sLicencePath) Then bytOldLicence = File.ReadAllBytes(sLicencePath)
        Dim dsLicence As New DataSet("NewDataSet")
        Dim dtLicence As DataTable = dsLicence.Tables.Add("M_SecurityInformation")
        For Each sColumn As String In {"CompanyName", "CompanyRegister", "RegisterUser", "RegisterEmail", "RegisterUnique", "RegisterKey", "ProductID", "TrialVersion", "ActivationKey"}
            dtLicence.Columns.Add(sColumn, GetType(String))
        Next
        dtLicence.Rows.Add("ABC Sdn Bhd", "12345-X", "Tester", "tester@example.com", "U1", "K1", "P1", "False", "A1")
        dsLicence.WriteXml(sLicencePath)

        Execute("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear) VALUES ('ABC Sdn Bhd', @p0)", FiscalYear)
        For Each intYear As Integer In {2025, 2026}
            Execute("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3)",
                    CompanyID, CStr(intYear), New Date(intYear, 1, 1), New Date(intYear, 12, 31))
            For intMonth As Integer = 1 To 12
                Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                        CompanyID, CStr(intYear), CStr(intMonth), CStr((intMonth + 2) \ 3), New Date(intYear, intMonth, 1), New Date(intYear, intMonth, 1).AddMonths(1).AddDays(-1))
            Next
            ' Tax: 20% on the first 500,000, 24% above; deferred tax at the average rate, 24%.
            Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA) VALUES (@p0, @p1, 0, 500000, 20, 500000, 24, 24, 0, 0, 0)",
                    CompanyID, CStr(intYear))
        Next
        Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'TRD', 'Trading', 0)", CompanyID)
        Execute("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (@p0, 'PPE', 'Plant and equipment')", CompanyID)
        Execute("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (@p0, 'MV', 'Motor vehicles', 1)", CompanyID)
        Execute("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) VALUES (@p0, 'CV', 'Commercial vehicles', 1)", CompanyID)
        ' Capital allowance class: initial allowance 20%, annual allowance 20%.
        Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (@p0, 'MV', 'Motor vehicles', 20, 20)", CompanyID)
    End Sub

    ''' <summary>Runs one statement on the database with the values as @p0, @p1, …; returns the new identity.</summary>
    Public Function Insert(ByVal sSQL As String, ParamArray oValues() As Object) As Integer
        Return CInt(Query(sSQL & " SELECT CAST(SCOPE_IDENTITY() AS int)", oValues).Rows(0)(0))
    End Function

    ''' <summary>An asset register entry as the entry screen writes it: cost (CSR) and accumulated depreciation (AP), qualifying.</summary>
    Public Sub AssetEntry(ByVal iItem As Integer, ByVal sYear As String, ByVal sMonth As String, ByVal dCost As Decimal, ByVal dDepreciation As Decimal)
        Dim iEntry As Integer = Insert("INSERT INTO Trx_AR_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code) VALUES (@p0, @p1, @p2, @p3)", CompanyID, sYear, sMonth, iItem)
        Execute("INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment) VALUES (@p0, 'QUALIFYING', 'AP', 0, @p2, 0), (@p0, 'NONQUALIFYING', 'AP', 0, 0, 0), (@p0, 'QUALIFYING', 'CSR', 0, @p1, 0), (@p0, 'NONQUALIFYING', 'CSR', 0, 0, 0)",
                iEntry, dCost, dDepreciation)
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        MyBase.Dispose()
        If bytOldLicence Is Nothing Then
            File.Delete(sLicencePath)
        Else
            File.WriteAllBytes(sLicencePath, bytOldLicence)
        End If
    End Sub
End Class
