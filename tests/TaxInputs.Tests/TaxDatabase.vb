Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' A copy of the base database DETv1.1 on the SQL Server stand-in with the patch's AR tables (010's
''' gf_CreateNewTable) and the procedures of the tax-input screens (the patch's script resources, create
''' script then full script, as 010 installs them), one company with its periods, AR profile, business
''' sources, locations, departments and account codes; the program's globals point at it.
''' </summary>
Public Class TaxDatabase
    Inherits BaseDatabase

    Public Const CompanyID As Integer = 1
    Public Const FiscalYear As String = "2026"

    Public ReadOnly Property ConnectionString As String
        Get
            Return MasterConnection.Replace("master", DatabaseName)
        End Get
    End Property

    Public Sub New()
        ' The session table the patch's first part makes (008 clsFinDeferTaxPatch), then its table steps in order.
        Execute("CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL)")
        DatabasePatch.clsConnection.strConnection = ConnectionString
        Using frmPatch As New DatabasePatch.Fin_DeferTaxPatch, mwPatch As New MessageWatch(frmPatch)
            Dim clsTable As New DatabasePatch.clsFinDeferTaxPatch_Table
            Dim blnDone As Boolean
            mwPatch.Run(Sub() blnDone = clsTable.gf_CreateNewTable(frmPatch) AndAlso clsTable.gf_CreateNewColumn(frmPatch) AndAlso
                                        clsTable.gf_AlterTableColumn(frmPatch) AndAlso clsTable.gf_DropCONSTRAINTAlterTableColumnAddCONSTRAINT(frmPatch) AndAlso
                                        clsTable.gf_DropAddCONSTRAINT(frmPatch) AndAlso clsTable.gf_DropIndexSTATISTICS(frmPatch) AndAlso clsTable.gf_dropColumn(frmPatch))
            If Not blnDone OrElse mwPatch.Messages.Count > 0 Then Throw New InvalidOperationException("table steps: " & String.Join(" | ", mwPatch.Messages))
        End Using

        ' The screens' procedures from the patch's resources, with the AR profile's and the item checks and deletes the screens call.
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each sName As String In ProcedureNames()
            ' A script without a create step (the Movement_* ones) replaces its procedure whole.
            If rm.GetString(sName & "_Create") IsNot Nothing AndAlso Query("SELECT name FROM sysobjects WHERE id = OBJECT_ID('" & sName & "')").Rows.Count = 0 Then
                Execute(rm.GetString(sName & "_Create"))
            End If
            Execute(rm.GetString(sName))
        Next

        ' The program's globals: this company and year, periods by month, the administrators' group.
        FinDefTax.clsConnection.strConnection = ConnectionString
        ProgramGlobal("gCompanyID") = CStr(CompanyID)
        ProgramGlobal("gCurrentYear") = FiscalYear
        ProgramGlobal("gTransactionYearType") = "MONTH"
        FinDefTax.clsData.UserGroupId = 2
        ProgramGlobal("gclsError") = New FinDefTax.clsError

        Execute("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3)", CompanyID, FiscalYear, New Date(2026, 1, 1), New Date(2026, 12, 31))
        For intMonth As Integer = 1 To 12
            Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                    CompanyID, FiscalYear, CStr(intMonth), CStr((intMonth + 2) \ 3), New Date(2026, intMonth, 1), New Date(2026, intMonth, 1).AddMonths(1).AddDays(-1))
        Next
        For Each sSource As String In {"Manufacturing", "Trading"}
            Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, @p1, @p2, 0)", CompanyID, sSource.Substring(0, 3).ToUpper, sSource)
        Next
        ' The system source the new-company wizard gives every company, on which some screens stand.
        Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'system', 'Combine', 1)", CompanyID)
        Execute("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (@p0, 'HQ', 'Head Office')", CompanyID)
        Execute("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (@p0, 'ADM', 'Administration')", CompanyID)
        For Each sType As String In {"NonDeductExpensesPD", "NonBusinessIncome", "DoubleDeductNonTaxPD", "ExpendUnrealGainTD", "NonDeductExpensesTD", "DeferredIncomeTD"}
            Execute("INSERT INTO M_AR_AccCode (CompanyID, Code, Description, DataType) VALUES (@p0, @p1, @p2, @p1)", CompanyID, sType, sType & " account")
        Next
        Execute("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code) VALUES (@p0, 1, 1, 1)", CompanyID)
        Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA) VALUES (@p0, @p1, 0, 500000, 20, 500000, 25, 24, 0, 0, 0)", CompanyID, FiscalYear)
    End Sub

    ''' <summary>The procedures of the tax-input screens, as named in the patch's resources.</summary>
    Public Shared Function ProcedureNames() As List(Of String)
        Dim lstNames As New List(Of String)
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
            Dim sName As String = CStr(de.Key)
            If sName.StartsWith("Finproc_Trx_AR_") AndAlso Not sName.EndsWith("_Create") AndAlso TaxScreens.Any(Function(s) sName.StartsWith("Finproc_Trx_AR_" & s)) _
               AndAlso Not sName.Contains("RestoreInsert") Then
                lstNames.Add(sName)
            End If
        Next
        ' The item checks and deletes the batch deletes call.
        ' The previous financial year, which the temporary-difference screens read balances from.
        lstNames.Add("Movement_prevFiscalYear")
        lstNames.AddRange({"Finproc_M_AR_ProfileSelect", "Finproc_M_AR_AssetItemDeleteValidated", "Finproc_M_AR_AssetItemDelete", "Finproc_M_AR_CAItemDeleteValidated", "Finproc_M_AR_CAItemDelete"})
        Return lstNames
    End Function

    Private Shared ReadOnly TaxScreens() As String = {"PLBeforeTax", "NonDeductableExpenses", "DoubleDeductNonTaxPD", "NonBusinessIncome", "BusinessLoss",
        "PioneerLoss", "ExemptedPioneerIncome", "IndustrialAdj", "InvestmentTaxAllowance", "ReinvestmentAllowance", "CurrentTax_LiabilitiesAsset_Open",
        "PaymentCurrentTax", "UnderOverProv", "DefferedTaxAssetsNotRecog", "ExpenditureUnrealizedGain", "DeferredIncomeTD", "GroupRelief"}
End Class
