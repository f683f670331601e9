Imports System.IO
Imports Xunit

''' <summary>
''' The licence check of the program's start (clsSecurity.gf_LoadSecurity) and the registration
''' (m_RegisterUser), each start run as its own program in a new temporary program folder that
''' holds LanleTor.lic (LicenceRun.vb). Needs a display (xvfb-run) and mono.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' The copy of the program that this test runs in. xUnit builds a new instance for each Fact,
    ''' so every test starts in its own folder, which holds no licence file until the program or the
    ''' test writes one.
    ''' </summary>
    Private ReadOnly sProgramFolder As String
    Private ReadOnly sLicenceFile As String

    Shared Sub New()
        ' Holds a connection to the display while the tests run: Xvfb resets, and refuses
        ' connections meanwhile, each time its last client leaves.
        Dim rctScreen As Drawing.Rectangle = Windows.Forms.SystemInformation.WorkingArea
    End Sub

    Public Sub New()
        ' Format "N" gives the GUID as 32 hex digits with no hyphens, so no two tests share a
        ' folder.
        sProgramFolder = Path.Combine(Path.GetTempPath, "LanleTor.Tests." & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sProgramFolder)
        ' Only .dll, .exe and .config files are copied, which is what mono needs to load
        ' LanleTor.Tests.exe from the new folder. Path.GetExtension returns the extension with its
        ' dot, and the list check is case-sensitive.
        For Each sFile As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If {".dll", ".exe", ".config"}.Contains(Path.GetExtension(sFile)) Then
                File.Copy(sFile, Path.Combine(sProgramFolder, Path.GetFileName(sFile)))
            End If
        Next
        ' Only the path is set here. The file itself comes from the program's demo step or from
        ' RunWithTrialRowChanged, and several tests assert that it does not exist.
        sLicenceFile = Path.Combine(sProgramFolder, "LanleTor.lic")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The folder is removed recursively after each test, together with any licence written
        ' into it.
        Directory.Delete(sProgramFolder, True)
    End Sub

    ''' <summary>Starts the program in the program folder; returns its "name=value" lines.</summary>
    Private Function Run(ByVal sScenario As String) As List(Of KeyValuePair(Of String, String))
        ' The scenario goes as the first argument, which LicenceRun.Main reads and which defaults
        ' to "start". The exe path is quoted so that a temp path with spaces stays one argument.
        Dim psiRun As New ProcessStartInfo("mono", """" & Path.Combine(sProgramFolder, "LanleTor.Tests.exe") & """ " & sScenario)
        psiRun.WorkingDirectory = sProgramFolder
        psiRun.UseShellExecute = False
        psiRun.RedirectStandardOutput = True
        psiRun.RedirectStandardError = True
        ' MONO_IOMAP=all asks Mono to map file paths without regard to case or separator style.
        psiRun.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim lstSeen As New List(Of KeyValuePair(Of String, String))
        Using prcRun As Process = Process.Start(psiRun)
            ' Standard error is read in the background while standard output is read to its end.
            ' Reading both in turn could block if the process filled the error pipe while the test
            ' waited on output.
            Dim tskError = prcRun.StandardError.ReadToEndAsync
            Dim sOutput As String = prcRun.StandardOutput.ReadToEnd
            ' The wait allows up to 120000 ms, which is two minutes.
            Assert.True(prcRun.WaitForExit(120000), "the program did not end")
            ' On a non-zero exit, the failure message carries both streams so the cause is
            ' visible.
            Assert.True(prcRun.ExitCode = 0, "the program ended with " & prcRun.ExitCode & ": " & sOutput & tskError.Result)
            ' The output is split on line feeds and each value is TrimEnd'ed, which drops a
            ' trailing carriage return. Lines with no '=' or with '=' at index 0 are skipped. Only
            ' the first '=' splits, so "about=a=b" keeps "a=b" as its value.
            For Each sLine As String In sOutput.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim intEquals As Integer = sLine.IndexOf("="c)
                If intEquals > 0 Then lstSeen.Add(New KeyValuePair(Of String, String)(sLine.Substring(0, intEquals), sLine.Substring(intEquals + 1).TrimEnd))
            Next
        End Using
        Return lstSeen
    End Function

    Private Shared Function Seen(ByVal lstSeen As List(Of KeyValuePair(Of String, String)), ByVal sName As String) As String
        ' A name may be reported more than once; every "message" line is one example. Its values
        ' are joined with spaces, so Assert.Contains searches all of them. A name never reported
        ' fails the test and lists everything seen.
        Dim lstValues = lstSeen.Where(Function(kv) kv.Key = sName).Select(Function(kv) kv.Value).ToList
        Assert.True(lstValues.Count > 0, "the program did not report " & sName & ": " & String.Join("; ", lstSeen))
        Return String.Join(" ", lstValues)
    End Function

    Private Function ReadLicence() As DataSet
        Dim dsLicence As New DataSet
        dsLicence.ReadXml(sLicenceFile)
        Return dsLicence
    End Function

    ''' <summary>Chooses Demo, changes the trial row it wrote, and starts again.</summary>
    Private Function RunWithTrialRowChanged(ByVal changeRow As Action(Of DataRow)) As List(Of KeyValuePair(Of String, String))
        Run("demo")
        Dim dsLicence As DataSet = ReadLicence()
        ' Only the first trial row is changed. The file is then rewritten with its schema so the
        ' next start reads the same column types.
        changeRow(dsLicence.Tables("M_SecurityInformation").Rows(0))
        dsLicence.WriteXml(sLicenceFile, XmlWriteMode.WriteSchema)
        Return Run("start")
    End Function

    <Fact>
    Public Sub NewMachineWithoutLicenceShowsRegistrationAndDoesNotStart()
        Dim lstSeen = Run("start")

        ' Booleans arrive as CStr gives them, "True" or "False".
        Assert.Equal("False", Seen(lstSeen, "passed"))
        Assert.Equal("True", Seen(lstSeen, "registration"))
        Assert.False(File.Exists(sLicenceFile))
    End Sub

    <Fact>
    Public Sub DemoWritesTrialRowAndNextStartPasses()
        Dim lstSeen = Run("demo")
        Assert.Equal("True", Seen(lstSeen, "completeDemo"))

        Dim dsLicence As DataSet = ReadLicence()
        Dim drTrial As DataRow = dsLicence.Tables("M_SecurityInformation").Rows(0)
        Assert.True(CBool(drTrial("TrialVersion")))
        ' In a trial row, ActivationKey holds the trial's start time, which must fall within the
        ' five minutes before now.
        Assert.InRange(CDate(drTrial("ActivationKey")), Now.AddMinutes(-5), Now)
        Assert.Equal("Test User", drTrial("RegisterUser"))
        Assert.Equal("3.1.0", dsLicence.Tables("M_Version").Rows(0)("DETVersion"))

        ' This second start reads the licence that the demo run left in the same folder.
        lstSeen = Run("start")
        Assert.Equal("True", Seen(lstSeen, "passed"))
        Assert.Equal("False", Seen(lstSeen, "registration"))
        Assert.Contains("License to : Test User", Seen(lstSeen, "about"))
        Assert.Contains("EVALUATION DEMO COPY", Seen(lstSeen, "about"))
    End Sub

    <Fact>
    Public Sub TrialOf31DaysDoesNotPassAndOffersNoNewTrial()
        ' The trial start is moved 31 days back, stored as a date string. The start must then
        ' fail, and the registration must keep Demo disabled so a lapsed trial cannot be begun
        ' again.
        Dim lstSeen = RunWithTrialRowChanged(Sub(drRow) drRow("ActivationKey") = CStr(Now.AddDays(-31)))

        Assert.Equal("False", Seen(lstSeen, "passed"))
        Assert.Equal("True", Seen(lstSeen, "registration"))
        Assert.Equal("False", Seen(lstSeen, "demoEnabled"))
    End Sub

    <Fact>
    Public Sub RegisteredRowWhoseKeyDoesNotFitDoesNotPass()
        ' The row is turned into a registered one whose serial and product ID do not fit each
        ' other, so the start must refuse it and show the registration.
        Dim lstSeen = RunWithTrialRowChanged(Sub(drRow)
                                                 drRow("TrialVersion") = False
                                                 drRow("ActivationKey") = "SERIAL0001"
                                                 drRow("ProductID") = New String("0"c, 32)
                                             End Sub)

        Assert.Equal("False", Seen(lstSeen, "passed"))
        Assert.Equal("True", Seen(lstSeen, "registration"))
    End Sub

    <Fact>
    Public Sub WrongProductKeyIsRefusedByTheConfirmStep()
        Dim lstSeen = Run("confirm")

        Assert.Equal("True", Seen(lstSeen, "confirmation"))
        ' The key typed by the confirm scenario must be refused. The refusal appears as a message
        ' containing "invalid", the completion group stays hidden and no licence is written.
        Assert.Contains("invalid", Seen(lstSeen, "message"))
        Assert.Equal("False", Seen(lstSeen, "complete"))
        Assert.False(File.Exists(sLicenceFile))
    End Sub

    <Fact>
    Public Sub OnlineActivationReachesTheLicenceServiceAndIsRefused()
        Dim blnStarted As Boolean = False
        Try
            ' This starts the licence service on its default port. An HttpListenerException means
            ' the port is already in use, and the running listener answers instead.
            Global.LicenceService.LicenceService.Start(Global.LicenceService.LicenceService.DefaultPort)
            blnStarted = True
        Catch ex As Net.HttpListenerException
            ' Already running on this machine (README start command): that one answers.
        End Try
        Try
            Dim lstSeen = Run("online")

            Assert.Contains("Activation refused", Seen(lstSeen, "message"))
            Assert.Equal("False", Seen(lstSeen, "confirmation"))
            Assert.Equal("True", Seen(lstSeen, "activationOption"))
            ' After the refusal, the first key box is still empty and the screen stays on the
            ' activation options.
            Assert.Equal("", Seen(lstSeen, "key"))
            Assert.False(File.Exists(sLicenceFile))
        Finally
            ' The service is stopped only if this test started it, so a service that was already
            ' running is left alone.
            If blnStarted Then Global.LicenceService.LicenceService.Stop()
        End Try
    End Sub

End Class
