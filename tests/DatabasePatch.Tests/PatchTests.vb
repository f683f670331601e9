Imports System.IO
Imports Xunit

''' <summary>
''' The database patch (008+010): the Patch button of Fin_DeferTaxPatch and the steps PatchApplication
''' runs, against the SQL Server stand-in with a copy of the base database attached.
''' </summary>
Public Class PatchTests

    ''' <summary>A licence file of a trial copy of version 3.0.1, as the program's registration writes it.</summary>
    Private Shared Sub WriteTrialLicence(ByVal sFolder As String, ByVal datActivation As Date)
        Dim dsLicence As New DataSet("NewDataSet")
        Dim tblSecurity As DataTable = dsLicence.Tables.Add("M_SecurityInformation")
        For Each sColumn As String In {"CompanyName", "CompanyRegister", "RegisterUser", "RegisterEmail", "RegisterUnique", "RegisterKey", "ProductID", "TrialVersion", "ActivationKey"}
            tblSecurity.Columns.Add(sColumn, GetType(String))
        Next
        tblSecurity.Rows.Add("Example Trading Sdn Bhd", "123456-X", "Test User", "user@example.com", "U1", "", "P1", "true", Format(datActivation, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern))
        Dim tblVersion As DataTable = dsLicence.Tables.Add("M_Version")
        tblVersion.Columns.Add("DETVersion", GetType(String))
        tblVersion.Columns.Add("PatchVersion", GetType(String))
        tblVersion.Rows.Add("3.0.1", "3.0.1")
        dsLicence.WriteXml(Path.Combine(sFolder, "LanleTor.lic"), XmlWriteMode.WriteSchema)
    End Sub

    <Fact>
    Public Sub PatchButton_UpgradesTheBaseDatabaseTheLicenceAndTheProgramFolder()
        Using prg As New PatchProgram
            prg.WriteTheme(True)
            prg.AttachBaseDatabase()
            Dim datActivation As Date = Date.Today
            WriteTrialLicence(prg.Folder, datActivation)

            prg.PressPatch(prg.Folder)

            Assert.True(prg.Messages.Last = "Patch query success", String.Join(" | ", prg.Messages))
            Assert.DoesNotContain("Patch query failed", prg.Messages)
            Assert.False(prg.Control("btnPatch").Enabled)

            ' Every table and procedure the patch holds a script for is in the database.
            Dim lstCatalog As List(Of String) = prg.Catalog
            For Each kvScript In PatchProgram.Scripts()
                If kvScript.Value.TrimStart.StartsWith("CREATE TABLE", StringComparison.OrdinalIgnoreCase) Then
                    Assert.True(prg.TableExists(kvScript.Key), "table " & kvScript.Key)
                ElseIf kvScript.Key.StartsWith("Fin") OrElse kvScript.Key.StartsWith("Movement") Then
                    Dim sProcedure As String = kvScript.Key.Replace("_Create", "")
                    If sProcedure <> "Finproc_Rpt_AR_ComputationIncomeStutoryIncomeLoss" Then
                        Assert.Contains("procedure " & sProcedure, lstCatalog, StringComparer.OrdinalIgnoreCase)
                    End If
                End If
            Next
            ' The one seed row of Sys_SystemPatch comes with the table.
            Assert.Equal(1, prg.Query("SELECT UserSecurities FROM Sys_SystemPatch").Rows.Count)

            ' The trial row moves forward 14 days once, and the licence carries the new version.
            Dim dsLicence As New DataSet
            dsLicence.ReadXml(Path.Combine(prg.Folder, "LanleTor.lic"))
            Dim drSecurity As DataRow = dsLicence.Tables("M_SecurityInformation").Rows(0)
            Assert.Equal(datActivation.AddDays(14), CDate(drSecurity("ActivationKey")))
            Assert.Equal("1", drSecurity("RegisterKey").ToString)
            Assert.Equal("3.1.0", dsLicence.Tables("M_Version").Rows(0)("DETVersion"))
            Assert.True(File.Exists(Path.Combine(prg.Folder, "Template", "ImportQualiAndNon.xls")))
            Assert.True(File.Exists(Path.Combine(prg.Folder, "FMergeControl.dll")))
        End Using
    End Sub

    <Fact>
    Public Sub PatchButton_TableThatCannotBeCreated_ReportsTheFailure()
        Using prg As New PatchProgram
            prg.WriteTheme(True)
            prg.AttachBaseDatabase()
            WriteTrialLicence(prg.Folder, Date.Today)
            ' A view holds the name of a table the patch creates, so its CREATE TABLE fails.
            prg.Query("CREATE VIEW Trx_AR_FormatExcel_Batch AS SELECT 1 AS BatchNo")

            prg.PressPatch(prg.Folder)

            Assert.Contains("Patch query failed", prg.Messages)
            Assert.DoesNotContain("Patch query success", prg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PatchButton_FolderWithoutTheProgram_ReportsInvalidLocation()
        Using prg As New PatchProgram
            File.Delete(Path.Combine(prg.Folder, "FinDefTax.exe"))
            prg.PressPatch(prg.Folder)
            Assert.Equal({"Invalid File location."}, prg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PatchButton_ThemeWithoutServer_ReportsNoDbConnection()
        Using prg As New PatchProgram
            prg.WriteTheme(False)
            prg.PressPatch(prg.Folder)
            Assert.Equal({"No database connection"}, prg.Messages)
            Assert.True(prg.Control("btnPatch").Enabled)
        End Using
    End Sub

End Class
