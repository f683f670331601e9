Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' A copy of the base database DETv1.1 on the SQL Server stand-in with the patch's AR tables (010's
''' gf_CreateNewTable) and the procedures of the asset-register screens, the profit before tax and industrial adjustment allowance
''' screens and the business-loss computation (the patch's script resources, create script then full script, as 010 installs them); one company by period (12 periods of 2026,
''' the year before ending in 2025, both in M_Year), its AR profile, one asset type / main / sub category, two rates of
''' capital allowance and asset items with their CA items; the program's globals point at it.
''' </summary>
Public Class AssetDatabase
    Inherits BaseDatabase

    Public Const CompanyID As Integer = 1
    Public Const FiscalYear As String = "2026"

    Public ReadOnly Property ConnectionString As String
        Get
            Return MasterConnection.Replace("master", DatabaseName)
        End Get
    End Property

    Public Sub New()
        ' The patch's table steps, as the patch program runs them: the tables, then the columns it adds.
        DatabasePatch.clsConnection.strConnection = ConnectionString
        Using frmPatch As New DatabasePatch.Fin_DeferTaxPatch, mwPatch As New MessageWatch(frmPatch)
            Dim blnCreated As Boolean
            Dim clsTable As New DatabasePatch.clsFinDeferTaxPatch_Table
            mwPatch.Run(Sub() blnCreated = clsTable.gf_CreateNewTable(frmPatch))
            If Not blnCreated OrElse mwPatch.Messages.Count > 0 Then Throw New InvalidOperationException("table step: " & String.Join(" | ", mwPatch.Messages))
            ' The column step goes on past the tables the base database lacks (M_SystemNetwork, M_SubCategory);
            ' the asset register's columns (IsDisposalItem, IsSystem) are what these screens need of it.
            mwPatch.Run(Sub() clsTable.gf_CreateNewColumn(frmPatch))
        End Using

        ' The screens' procedures from the patch's resources.
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each sName As String In ProcedureNames()
                        If Query("SELECT name FROM sysobjects WHERE id = OBJECT_ID('" & sName & "')").Rows.Count = 0 Then
                Execute(rm.GetString(sName & "_Create"))
            End If
            Execute(rm.GetString(sName))
        Next
        ' The previous financial year the entry screen reads balances from: a script the patch runs whole.
        Execute(rm.GetString("Movement_prevFiscalYear"))
        ' Year End's procedure (clsYearEnd.ProcessYearEnd), which writes the closed year's period-99 rows.
        Execute(rm.GetString("Finproc_YearEnd_Summary"))

        ' The program's globals: this company and year, periods by month, the administrators' group.
        FinDefTax.clsConnection.strConnection = ConnectionString
        ProgramGlobal("gCompanyID") = CStr(CompanyID)
        ProgramGlobal("gCurrentYear") = FiscalYear
        ProgramGlobal("gTransactionYearType") = "PERIOD"
        ProgramGlobal("gDepValue1") = 1.0
        ProgramGlobal("gDepValue2") = 1.0
        ProgramGlobal("gDepAsset") = True
        ProgramGlobal("gDepDisposal") = False
        ProgramGlobal("gLoginName") = "ADMIN"
        FinDefTax.clsData.UserGroupId = 2
        ProgramGlobal("gclsError") = New FinDefTax.clsError

        ' The base database holds no company: the first one gets CompanyID 1.
        Execute("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear, ParameterID, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, DepDisposal) " &
                "VALUES ('Asset Test Sdn Bhd', @p0, 'PERIOD', 1, 1, 1, 1, 1, 0)", FiscalYear)
        Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (@p0, '2025', '12', '4', @p1, @p2)",
                CompanyID, New Date(2025, 12, 1), New Date(2025, 12, 31))
        For intMonth As Integer = 1 To 12
            Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                    CompanyID, FiscalYear, CStr(intMonth), CStr((intMonth + 2) \ 3), New Date(2026, intMonth, 1), New Date(2026, intMonth, 1).AddMonths(1).AddDays(-1))
        Next
        Execute("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (@p0, '2025', @p1, @p2)", CompanyID, New Date(2025, 1, 1), New Date(2025, 12, 31))
        Execute("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3)", CompanyID, FiscalYear, New Date(2026, 1, 1), New Date(2026, 12, 31))
        Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'MAN', 'Manufacturing', 0)", CompanyID)
        Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'TRD', 'Trading', 0)", CompanyID)
        Execute("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (@p0, 'HQ', 'Head Office')", CompanyID)
        Execute("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (@p0, 'ADM', 'Administration')", CompanyID)
        Execute("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) VALUES (@p0, 1, 1, 1, 0)", CompanyID)
        Execute("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (@p0, 'PPE', 'Property, plant and equipment')", CompanyID)
        Execute("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (@p0, 'PM', 'Plant and machinery', 1)", CompanyID)
        Execute("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) VALUES (@p0, 'MAC', 'Machinery', 1)", CompanyID)
        Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (@p0, 'PM', 'Plant and machinery', 20, 14)", CompanyID)
        Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (@p0, 'MV', 'Motor vehicles', 20, 20)", CompanyID)
    End Sub

    ''' <summary>
    ''' Adds an asset item (sub-category Machinery, business source Manufacturing) and, for hire purchase
    ''' (FINTYPE2), its CA item of the given rate class; returns the asset item's code (and the CA item's).
    ''' </summary>
    Public Function AddItem(ByVal sCode As String, ByVal sFinancing As String, ByVal dblPercentage As Double, ByVal intClass As Integer, ByRef intCAItem As Integer) As Integer
        Execute("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, " &
                "DepreciationRatePercentage, DepreciationRateDenominator, DepreciationRateNumerator, TypeOfFinancingCode, ThresholdAmount, UseThreshold, RestrictCarryForward, " &
                "NetBookValueRestriction) VALUES (@p0, 1, @p1, @p2, 1, 1, 1, @p3, 0, 0, @p4, 0, 0, 0, 0)",
                CompanyID, sCode, "Asset " & sCode, dblPercentage, sFinancing)
        Dim intItem As Integer = CInt(Query("SELECT MAX(Fin_AR_Item_Code) FROM M_AR_AssetItem").Rows(0)(0))
        intCAItem = 0
        If sFinancing = "FINTYPE2" Then
            Execute("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, DateOfPurchase, Fin_Class_Code, AnnualAllowanceRateFactor) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0)", CompanyID, "CA-" & sCode, "Allowance " & sCode, intItem, New Date(2026, 1, 1), intClass)
            intCAItem = CInt(Query("SELECT MAX(Fin_AR_CAItem_Code) FROM M_AR_CAItem").Rows(0)(0))
        End If
        Return intItem
    End Function

    ''' <summary>A year of a company: its twelve periods, as the new-company wizard and Year End write them.</summary>
    Public Sub AddYear(ByVal intCompany As Integer, ByVal intYear As Integer)
        Execute("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3)", intCompany, CStr(intYear), New Date(intYear, 1, 1), New Date(intYear, 12, 31))
        For intMonth As Integer = 1 To 12
            Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (@p0, @p1, @p2, '1', @p3, @p4)",
                    intCompany, CStr(intYear), CStr(intMonth), New Date(intYear, intMonth, 1), New Date(intYear, intMonth, 1).AddMonths(1).AddDays(-1))
        Next
    End Sub

    ''' <summary>The program's globals back on the shared company after a test of a company of its own.</summary>
    Public Shared Sub BackOnTheSharedCompany()
        ProgramGlobal("gCompanyID") = CStr(CompanyID)
        ProgramGlobal("gCurrentYear") = FiscalYear
        ProgramGlobal("gTransactionYearType") = "PERIOD"
    End Sub

    ''' <summary>
    ''' Year End of a company's year as clsYearEnd runs it: the next year's periods, then Finproc_YearEnd_Summary with its tax
    ''' rates; the program's current year moves on.
    ''' </summary>
    Public Sub YearEnd(ByVal intCompany As Integer, ByVal intYear As Integer)
        AddYear(intCompany, intYear + 1)
        Execute("EXEC Finproc_YearEnd_Summary @p0, @p1, @p2, 0, 500000, 20, 500000, 25, 24, 0, 0, 0", CStr(intCompany), CStr(intYear), CStr(intYear + 1))
        ProgramGlobal("gCurrentYear") = CStr(intYear + 1)
    End Sub

    ''' <summary>The procedures of the asset-register screens, as named in the patch's resources.</summary>
    Public Shared Function ProcedureNames() As List(Of String)
        Dim lstNames As New List(Of String)
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
            Dim sName As String = CStr(de.Key)
            If Not sName.EndsWith("_Create") AndAlso Not sName.Contains("RestoreInsert") AndAlso
               (Screens.Any(Function(s) sName.StartsWith("Finproc_Trx_AR_" & s)) OrElse sName = "Movement_AR_ComputeDepreciation" OrElse sName = "Finproc_M_AR_ProfileSelect" OrElse sName = "Movement_AR_Trx_ComputationDepreciation_Select") Then
                lstNames.Add(sName)
            End If
        Next
        Return lstNames
    End Function

    Private Shared ReadOnly Screens() As String = {"Entry_", "CAEntry_", "Transfer_", "Disposal_", "HPEntry_", "FLEntry_", "FLPayment_Entry_", "ComputationDepreciation_",
        "EquityComponents_", "TransferCA", "UtilisationCA", "PLBeforeTax", "BusinessLosses_Computation", "IndustrialAdjustmentAllowance_"}
End Class
