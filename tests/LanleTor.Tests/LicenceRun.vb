Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The program the tests start in a temporary program folder: one start of the licence check as
''' mdiMain makes it (an MDI main form handed to gf_LoadSecurity), then the registration steps
''' the scenario names, clicked on the real m_RegisterUser. Writes what it saw as "name=value"
''' lines. Scenarios: start, demo, confirm, online.
''' </summary>
Public Module LicenceRun

    Private frmMain As Form
    Private lstMessages As New List(Of String)
    Private WithEvents tmrMessages As Timer

    <STAThread()>
    Public Sub Main(ByVal args() As String)
        Dim sScenario As String = If(args.Length > 0, args(0), "start")
        frmMain = New Form
        frmMain.IsMdiContainer = True
        frmMain.Size = New Drawing.Size(700, 560)
        frmMain.Show()
        Application.DoEvents()

        Dim oSecurity As New LanleTor.clsSecurity
        Dim blnPassed As Boolean = oSecurity.gf_LoadSecurity(frmMain)
        Application.DoEvents()
        Report("passed", blnPassed)

        Dim frmRegister As Form = frmMain.MdiChildren.FirstOrDefault(Function(f) TypeOf f Is LanleTor.m_RegisterUser)
        Report("registration", Not frmRegister Is Nothing)
        If blnPassed Then
            oSecurity.pf_LoadAbout(frmMain)
            Application.DoEvents()
            Dim frmAbout As Form = frmMain.MdiChildren.FirstOrDefault(Function(f) TypeOf f Is LanleTor.m_AboutBox)
            Report("about", Find(frmAbout, "TextBoxDescription").Text)
        End If

        If Not frmRegister Is Nothing Then
            Report("demoEnabled", Find(frmRegister, "chkDemo").Enabled)
            Select Case sScenario
                Case "demo"
                    pf_ChooseOption(frmRegister, "chkDemo")
                    Report("completeDemo", Find(frmRegister, "GrpCompleteDemo").Visible)
                Case "confirm"
                    pf_ChooseOption(frmRegister, "chkSupport")
                    Report("confirmation", Find(frmRegister, "GrpConfirmation").Visible)
                    For Each sBox As String In {"txtKey1", "txtKey2", "txtKey3", "txtKey4"}
                        Find(frmRegister, sBox).Text = "0badc0de"
                    Next
                    pf_Click(frmRegister, "BtnConfirmFinish")
                    Report("complete", Find(frmRegister, "GrpComplete").Visible)
                Case "online"
                    pf_ChooseOption(frmRegister, "chkOnline")
                    Report("confirmation", Find(frmRegister, "GrpConfirmation").Visible)
                    Report("activationOption", Find(frmRegister, "GrpActivationOption").Visible)
                    Report("key", Find(frmRegister, "txtKey1").Text)
            End Select
        End If

        For Each sMessage As String In lstMessages
            Report("message", sMessage)
        Next
        Console.Out.Flush()
    End Sub

    ''' <summary>Fills the user information, goes on, ticks one activation option and goes on.</summary>
    Private Sub pf_ChooseOption(ByVal frmRegister As Form, ByVal sOption As String)
        Find(frmRegister, "txtCompanyName").Text = "Example Trading Sdn Bhd"
        Find(frmRegister, "txtCompanyRegister").Text = "123456-X"
        Find(frmRegister, "txtUserName").Text = "Test User"
        Find(frmRegister, "txtUserEmail").Text = "user@example.com"
        pf_Click(frmRegister, "btnUserNext")
        Dim chkOption As Object = Find(frmRegister, sOption)
        chkOption.Checked = True
        pf_Click(frmRegister, "btnActivationNext")
    End Sub

    ''' <summary>
    ''' Clicks a button. A message box shown meanwhile is read and closed by a timer, as a user
    ''' would read and close it.
    ''' </summary>
    Private Sub pf_Click(ByVal frmRegister As Form, ByVal sButton As String)
        tmrMessages = New Timer
        tmrMessages.Interval = 300
        tmrMessages.Start()
        CType(Find(frmRegister, sButton), Button).PerformClick()
        tmrMessages.Stop()
        Application.DoEvents()
    End Sub

    Private Sub tmrMessages_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMessages.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If frmOpen IsNot frmMain AndAlso Not frmOpen.IsMdiChild AndAlso frmOpen.Visible Then
                lstMessages.Add(frmOpen.Text & ": " & pf_MessageText(frmOpen))
                frmOpen.Close()
            End If
        Next
    End Sub

    ''' <summary>The text of a message box: its text fields other than the caption.</summary>
    Private Function pf_MessageText(ByVal frmMessage As Form) As String
        Dim lstText As New List(Of String)
        For Each fiText As FieldInfo In frmMessage.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fiText.FieldType Is GetType(String) Then
                Dim sText As String = CStr(fiText.GetValue(frmMessage))
                If Len(sText) > 0 AndAlso sText <> frmMessage.Text Then lstText.Add(sText)
            End If
        Next
        For Each ctlText As Control In frmMessage.Controls
            If TypeOf ctlText Is Label Then lstText.Add(ctlText.Text)
        Next
        Return String.Join(" ", lstText)
    End Function

    Private Function Find(ByVal frmIn As Form, ByVal sName As String) As Control
        Return frmIn.Controls.Find(sName, True)(0)
    End Function

    Private Sub Report(ByVal sName As String, ByVal oValue As Object)
        Console.WriteLine(sName & "=" & CStr(oValue).Replace(vbCr, "").Replace(vbLf, " | "))
    End Sub

End Module
