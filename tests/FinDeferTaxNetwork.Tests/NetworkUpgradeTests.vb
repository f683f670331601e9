Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports FinDeferTaxNetwork
Imports Xunit

''' <summary>
''' The network upgrade wizard (Fin_DeferTaxNetwork) used as a user uses it, on an install folder of
''' its own, and clsNetworkUpgrade's attach against the SQL Server stand-in.
''' </summary>
Public Class NetworkUpgradeTests
    Implements IDisposable

    ''' <summary>
    ''' The attach test connects to each new database by replacing "master" in this string with that
    ''' database's name.
    ''' </summary>
    Private Const MasterConnection As String = "Data Source=127.0.0.1;Initial Catalog=master;User ID=sa;Password=FinDefTax2026"
    ''' <summary>
    ''' Each test gets its own temp folder named with a 32-digit GUID, and Dispose deletes it with
    ''' everything written into it.
    ''' </summary>
    Private ReadOnly sFolder As String = Path.Combine(Path.GetTempPath, "FinDeferTaxNetwork.Tests." & Guid.NewGuid.ToString("N"))
    Private ReadOnly frmWizard As New Fin_DeferTaxNetwork
    ''' <summary>
    ''' Click routes every button press through this watch, so the wizard's message boxes end up in
    ''' Messages.
    ''' </summary>
    Private ReadOnly mwMessages As New MessageWatch(frmWizard)

    Public Sub New()
        Directory.CreateDirectory(sFolder)
        ' The wizard is shown and its pending messages are pumped before its controls are changed;
        ' chkDefault is cleared before txtLocation is set, because the tests write their licence
        ' files into this folder and expect the wizard to read them from there.
        frmWizard.Show()
        Application.DoEvents()
        CType(Find("chkDefault"), CheckBox).Checked = False
        Find("txtLocation").Text = sFolder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The watch is disposed before the form it watches, and the folder is deleted last.
        mwMessages.Dispose()
        frmWizard.Dispose()
        Directory.Delete(sFolder, True)
    End Sub

    Private Function Find(ByVal sName As String) As Control
        ' Controls.Find searches nested containers too; indexing the first match throws if no
        ' control has the name.
        Return frmWizard.Controls.Find(sName, True)(0)
    End Function

    Private Sub Click(ByVal sButton As String)
        mwMessages.Run(Sub() CType(Find(sButton), Button).PerformClick())
    End Sub

    ''' <summary>A licence file of a registered single-user install, with a server licence when given.</summary>
    Private Sub WriteLicence(ByVal blnWithServer As Boolean)
        ' Both versions are written as 3.1.0; the M_SecurityServer table exists only when
        ' blnWithServer is set, and the tests that start without a server licence rely on that.
        Dim dsLicence As New DataSet("NewDataSet")
        Dim tblSecurity As DataTable = dsLicence.Tables.Add("M_SecurityInformation")
        tblSecurity.Columns.Add("CompanyName", GetType(String))
        tblSecurity.Rows.Add("Example Trading Sdn Bhd")
        Dim tblVersion As DataTable = dsLicence.Tables.Add("M_Version")
        tblVersion.Columns.Add("DETVersion", GetType(String))
        tblVersion.Columns.Add("PatchVersion", GetType(String))
        tblVersion.Rows.Add("3.1.0", "3.1.0")
        If blnWithServer Then
            Dim tblServer As DataTable = dsLicence.Tables.Add("M_SecurityServer")
            tblServer.Columns.Add("ServerLicense", GetType(String))
            tblServer.Columns.Add("ServerAllowUser", GetType(String))
            tblServer.Columns.Add("ServerActivation", GetType(String))
            ' The first test expects these values back: the licence in txtProductKey, "5" as 5 in
            ' numUserCount, and characters nine to sixteen of the activation in txtKey2.
            tblServer.Rows.Add("PK-1234", "5", "0123456789abcdef0123456789abcdef")
        End If
        dsLicence.WriteXml(Path.Combine(sFolder, "LanleTor.lic"), XmlWriteMode.WriteSchema)
    End Sub

    <Fact>
    Public Sub Next_OnAnInstallWithAServerLicence_ShowsStep2WithIt()
        WriteLicence(True)
        Click("btnStep1Confirm")
        Assert.True(Find("pnlStep2").Visible)
        Assert.Equal("PK-1234", Find("txtProductKey").Text)
        Assert.Equal(5D, CType(Find("numUserCount"), NumericUpDown).Value)
        Assert.Equal("89abcdef", Find("txtKey2").Text)
        Assert.Empty(mwMessages.Messages)
    End Sub

    <Fact>
    Public Sub Next_OnAFolderWithoutLicence_StaysOnStep1()
        ' With no licence in the folder, Next must show exactly one message and leave step 1 in
        ' front.
        Click("btnStep1Confirm")
        Assert.True(Find("pnlStep1").Visible)
        Assert.False(Find("pnlStep2").Visible)
        Assert.Single(mwMessages.Messages)
    End Sub

    <Fact>
    Public Sub Next_WithAnActivationKeyThatDoesNotVerify_IsRefused()
        WriteLicence(False)
        Click("btnStep1Confirm")
        Find("txtProductKey").Text = "PK-1234"
        CType(Find("numUserCount"), NumericUpDown).Value = 5
        ' All four key boxes get the same value, which the test expects the wizard to reject,
        ' leaving step 2 in front and step 3 hidden.
        For Each sBox As String In {"txtKey1", "txtKey2", "txtKey3", "txtKey4"}
            Find(sBox).Text = "0badc0de"
        Next
        Click("btnStep2Confirm")
        Assert.False(Find("pnlStep3").Visible)
        Assert.True(Find("pnlStep2").Visible)
    End Sub

    <Fact>
    Public Sub Next_WithOnlineActivation_IsRefusedByTheLicenceService()
        Const intPort As Integer = 8741
        WriteLicence(False)
        Dim dsInfo As New DataSet("NewDataSet")
        dsInfo.Tables.Add("M_Info").Columns.Add("WebService", GetType(String))
        dsInfo.Tables(0).Rows.Add("http://127.0.0.1:" & intPort & "/Service.asmx")
        ' The info file sends the wizard's web service calls to the local LicenceService on
        ' intPort, which runs only around the two clicks.
        dsInfo.WriteXml(Path.Combine(sFolder, "FMerge_Info.lic"), XmlWriteMode.WriteSchema)
        Global.LicenceService.LicenceService.Start(intPort)
        Try
            Click("btnStep1Confirm")
            Find("txtProductKey").Text = "PK-1234"
            CType(Find("numUserCount"), NumericUpDown).Value = 5
            CType(Find("chkOnline"), CheckBox).Checked = True
            Click("btnStep2Confirm")
        Finally
            ' Stop is in Finally so the listener does not outlive a test that fails partway
            ' through.
            Global.LicenceService.LicenceService.Stop()
        End Try
        Assert.Contains(mwMessages.Messages, Function(m) m.Contains("could not be activated online"))
        ' After the refusal, the first key box must be empty again, with step 2 still in front.
        Assert.Equal("", Find("txtKey1").Text)
        Assert.False(Find("pnlStep3").Visible)
        Assert.True(Find("pnlStep2").Visible)
    End Sub

    <Fact>
    Public Sub UpdateVersion_WritesTheServerLicenceAndPointsTheThemeAtTheServer()
        WriteLicence(False)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FMerge_theme.xml"), Path.Combine(sFolder, "FMerge_theme.xml"))
        Find("txtProductKey").Text = "PK-1234"
        CType(Find("numUserCount"), NumericUpDown).Value = 5
        Find("txtServerName").Text = "127.0.0.1"

        ' UpdateVersion is called directly on the wizard's values, with no button clicks, and must
        ' return True.
        Assert.True(New clsNetworkUpgrade().UpdateVersion(frmWizard))

        Dim dsTheme As New DataSet
        dsTheme.ReadXml(Path.Combine(sFolder, "FMerge_theme.xml"))
        ' The theme must end with exactly one M_MimetiaServer row naming the server with IsNetwork
        ' set, while its M_MimetiaTheme table remains.
        Dim tblServer As DataTable = dsTheme.Tables("M_MimetiaServer")
        Assert.Equal(1, tblServer.Rows.Count)
        Assert.Equal("127.0.0.1", tblServer.Rows(0)("ServerName"))
        Assert.True(CBool(tblServer.Rows(0)("IsNetwork")))
        Assert.NotNull(dsTheme.Tables("M_MimetiaTheme"))
        Dim dsLicence As New DataSet
        dsLicence.ReadXml(Path.Combine(sFolder, "LanleTor.lic"))
        Assert.Equal("PK-1234", dsLicence.Tables("M_SecurityServer").Rows(0)("ServerLicense"))
        ' The user count is stored as the string "5" in the licence's M_SecurityServer row.
        Assert.Equal("5", dsLicence.Tables("M_SecurityServer").Rows(0)("ServerAllowUser"))
    End Sub

    <Fact>
    Public Sub AttachDatabase_AttachesTheShippedFile_AndAttachesAgainOverTheSameName()
        ' Eight GUID digits make the database name unique for each run, so the test does not
        ' collide with a database left by an earlier one.
        Dim sDatabase As String = "DETv1.1_Network" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' Only the data file is copied in; the third entry stays Nothing.
        Dim sFiles() As String = {Path.Combine(sFolder, "DETv1.1.mdf"), Path.Combine(sFolder, "DETv1.1_log.LDF"), Nothing}
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DETv1.1.mdf"), sFiles(0))
        Dim clsUpgrade As New clsNetworkUpgrade
        Try
            Assert.True(clsUpgrade.gf_AttachDatabase(MasterConnection, sDatabase, sFiles))
            Assert.True(clsUpgrade.CHECKDB(MasterConnection, sDatabase))
            ' A second attach under the same name must also return True.
            Assert.True(clsUpgrade.gf_AttachDatabase(MasterConnection, sDatabase, sFiles))

            Using cnn As New SqlConnection(MasterConnection.Replace("master", sDatabase))
                cnn.Open()
                ' Any count passes; the check is that the query runs against M_SystemSetting in
                ' the attached database.
                Assert.True(CInt(New SqlCommand("SELECT COUNT(*) FROM M_SystemSetting", cnn).ExecuteScalar) >= 0)
            End Using
        Finally
            ' Pooled connections to the database would keep it in use, and sp_detach_db fails on a
            ' database in use, so the pools are cleared first.
            SqlConnection.ClearAllPools()
            Using cnn As New SqlConnection(MasterConnection)
                cnn.Open()
                Dim cmd As New SqlCommand("sp_detach_db", cnn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@dbname", sDatabase)
                cmd.ExecuteNonQuery()
            End Using
        End Try
        ' Once detached, CHECKDB must report that the database is gone.
        Assert.False(clsUpgrade.CHECKDB(MasterConnection, sDatabase))
    End Sub

End Class
