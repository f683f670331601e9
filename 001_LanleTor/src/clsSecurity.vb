Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' The licence check of the program's start and the About box. The licence is the row of
''' LanleTor.lic (program folder) whose RegisterUnique is this machine's unique key:
''' a registered row (TrialVersion False) passes when its ProductID is the key of its serial
''' and this machine; a trial row (TrialVersion True, ActivationKey = the day the trial began)
''' passes for 30 days from that day. Otherwise the registration (m_RegisterUser) is shown and
''' the program does not start.
''' </summary>
Public Class clsSecurity

    Public Const TrialDays As Integer = 30

    ''' <summary>The program's theme (clsLoadTheme), laid on the forms shown from here.</summary>
    Public myclsTheme As Object

    Public Function gf_LoadSecurity(ByVal inForm As Form) As Boolean
        Try
            ExportPath = Application.StartupPath & "\LanleTor.lic"
            sUniqueKey = gf_LoadUniqueKey()
            sActivationKey = ""
            pf_LoadLicenceFile()

            For Each drRow As DataRow In drSecurity.Rows
                If drRow("RegisterUnique").ToString = sUniqueKey Then
                    With myLicenseStructure
                        .CompanyName = drRow("CompanyName").ToString
                        .CompanyRegister = drRow("CompanyRegister").ToString
                        .RegisterUser = drRow("RegisterUser").ToString
                        .RegisterEmail = drRow("RegisterEmail").ToString
                        .RegisterUnique = drRow("RegisterUnique").ToString
                        .RegisterKey = drRow("RegisterKey").ToString
                        .ProductID = drRow("ProductID").ToString
                        .ActivationKey = drRow("ActivationKey").ToString
                        .TrialVersion = CBool(drRow("TrialVersion"))

                        If .TrialVersion Then
                            ' ActivationKey holds the day the trial began (moved on by the patch).
                            If IsDate(.ActivationKey) AndAlso Now < DateAdd(DateInterval.Day, TrialDays, CDate(.ActivationKey)) Then
                                Return True
                            End If
                        Else
                            sActivationKey = .ActivationKey
                            If clsEncryption.SimpleHash.VerifyHash(myApplicationProfile.ApplicationCode & .ActivationKey & sUniqueKey, "MD5", .ProductID) Then
                                Return True
                            End If
                        End If
                    End With
                    Exit For
                End If
            Next

            ' No licence for this machine, or its trial is over: the product must be registered.
            pf_ShowForm(New m_RegisterUser, inForm)

        Catch ex As Exception
            MessageBox.Show(ex.Message, myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return False
    End Function

    Public Sub pf_LoadAbout(ByVal inForm As Form)
        Try
            pf_ShowForm(New m_AboutBox, inForm)
        Catch ex As Exception
            MessageBox.Show(ex.Message, myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' This machine's unique key: 16 hex characters of the MD5 of the machine name and the
    ''' hardware address of its first network interface (loopback left out).
    ''' </summary>
    Public Function gf_LoadUniqueKey() As String
        Dim sMachine As String = Environment.MachineName
        Try
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces.OrderBy(Function(n) n.Name)
                If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso nic.GetPhysicalAddress.GetAddressBytes.Length > 0 Then
                    sMachine = sMachine & nic.GetPhysicalAddress.ToString
                    Exit For
                End If
            Next
        Catch ex As NetworkInformationException
            ' No interface list on this machine: the machine name alone.
        End Try
        Return UCase(Mid(clsEncryption.SimpleHash.ComputeHash(sMachine, "MD5", Nothing), 1, 16))
    End Function

    ''' <summary>
    ''' drSecurity: M_SecurityInformation as the registration writes it, filled with the rows of
    ''' the licence file when there is one.
    ''' </summary>
    Private Sub pf_LoadLicenceFile()
        Dim dsSecurity As New DataSet
        drSecurity = New DataTable("M_SecurityInformation")
        pf_AddColumn("CompanyName", GetType(String), 100)
        pf_AddColumn("CompanyRegister", GetType(String), 50)
        pf_AddColumn("RegisterUser", GetType(String), 100)
        pf_AddColumn("RegisterEmail", GetType(String), 100)
        pf_AddColumn("RegisterUnique", GetType(String), 50)
        pf_AddColumn("RegisterKey", GetType(String), 50)
        pf_AddColumn("ProductID", GetType(String), 32)
        pf_AddColumn("TrialVersion", GetType(Boolean), -1)
        pf_AddColumn("ActivationKey", GetType(String), 50)
        dsSecurity.Tables.Add(drSecurity)

        If File.Exists(ExportPath) Then
            Try
                dsSecurity.ReadXml(ExportPath, XmlReadMode.IgnoreSchema)
            Catch ex As Exception
                MessageBox.Show(ex.Message, myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub pf_AddColumn(ByVal sName As String, ByVal oType As Type, ByVal intMaxLength As Integer)
        Dim dcColumn As New DataColumn(sName, oType)
        If intMaxLength > 0 Then dcColumn.MaxLength = intMaxLength
        drSecurity.Columns.Add(dcColumn)
    End Sub

    Private Sub pf_ShowForm(ByVal myForm As Form, ByVal inForm As Form)
        If Not myclsTheme Is Nothing Then myclsTheme.ControlTheme(myForm)
        myForm.MdiParent = inForm
        myForm.Show()
    End Sub

End Class
