' Runs a three-step wizard that upgrades a networked installation. It checks for a previous
' version, then validates the user count, the product key and a four-part activation key, which
' can be fetched online. It then updates the version, attaches the database files on a SQL Server
' and updates the user licence. All navigation goes through pf_Step, which takes the Tag of the
' pressed step button. pf_Step shows one panel or another depending on what the calls to the
' shared clsNetworkUpgrade instance return. The database folder comes from txtLocation and
' defaults to strDefLocation.
Imports FMergeControl.FMerge_CircularProgress
Imports System.IO

Public Class Fin_DeferTaxNetwork
    ''' <summary>
    ''' Default folder, put into txtLocation on load and whenever chkDefault is checked.
    ''' </summary>
    Dim strDefLocation = "C:\Program Files\Mimetia Technologies\FinDeferTax"
    ''' <summary>
    ''' strDbFilename is the database name used for the attach and as the Initial Catalog
    ''' afterwards; the .mdf and .LDF names below are joined to the chosen folder.
    ''' </summary>
    Public strDbFilename = "DETv1.1"
    Public strDbFilenameLocal = "DETv1.1.mdf"
    Public strDblogfileLocal = "DETv1.1_log.LDF"
    ''' <summary>
    ''' One helper instance is used by load, by every step and by the simulate-key button.
    ''' </summary>
    Dim gclsNetworkUpgrade As New clsNetworkUpgrade

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            txtLocation.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Checking locks the folder to the default; unchecking re-enables editing but keeps whatever
    ''' text is there.
    ''' </summary>
    Private Sub chkDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        If chkDefault.Checked = True Then
            txtLocation.Text = strDefLocation
            txtLocation.Enabled = False
            btnBrowse.Enabled = False
        Else
            txtLocation.Enabled = True
            btnBrowse.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Step numbers: 1 closes the form, 2 and 4 advance with checks, 3 and 5 go back to panels 1
    ''' and 2, and 6 confirms the upgrade.
    ''' </summary>
    Private Sub pf_Step(ByVal iStep As Integer)
        FMerge_CircularProgress1.Visible = True
        System.Threading.Thread.Sleep(10)
        Me.Cursor = Cursors.WaitCursor
        ' All panels are hidden first, so each case makes at most one visible.
        pnlStep1.Visible = False
        pnlStep2.Visible = False
        pnlStep3.Visible = False

        pnlStep1.BackColor = Color.White
        pnlStep2.BackColor = Color.White
        pnlStep3.BackColor = Color.White

        Dim bCheck As Boolean = True

        Try

            Select Case iStep
                Case 1    'cancel
                    Me.Dispose()
                Case 2     'next step
                    ' bCheck starts True; if it is False after the call, the user stays on step 1.
                    gclsNetworkUpgrade.CheckPrevousVersion(Me, bCheck)
                    If bCheck = False Then
                        pnlStep1.Visible = True
                        pnlStep1.Dock = DockStyle.Fill
                    Else
                        pnlStep2.Visible = True
                        pnlStep2.Dock = DockStyle.Fill
                    End If
                Case 3     'back
                    pnlStep1.Visible = True
                    pnlStep1.Dock = DockStyle.Fill
                Case 4     'Next
                    If Me.pf_Validate = True Then
                        If gclsNetworkUpgrade.LicenseKeyValidation(Me) = True Then
                            pnlStep3.Visible = True
                            pnlStep3.Dock = DockStyle.Fill
                        Else
                            ' A failed licence check reruns step 2 recursively, which repeats the
                            ' previous-version check and shows panel 1 or 2.
                            pf_Step(2)
                        End If
                    End If
                Case 5         'back
                    pnlStep2.Visible = True
                    pnlStep2.Dock = DockStyle.Fill
                Case 6         'confirm
                    ' Panel 3 is shown again on any failure, so the user can retry the confirm.
                    If gclsNetworkUpgrade.UpdateVersion(Me) = True Then
                        If pf_Initialize() = False Then
                            pnlStep3.Visible = True
                            pnlStep3.Dock = DockStyle.Fill
                        Else
                            MsgBox("Network Upgrade Completed")
                            Me.Dispose()
                        End If
                    Else
                        pnlStep3.Visible = True
                        pnlStep3.Dock = DockStyle.Fill
                    End If
            End Select

        Catch ex As Exception
            ' The Finally block restores the cursor and hides the spinner even after an error.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
            FMerge_CircularProgress1.Visible = False
        End Try

    End Sub

    Private Sub Fin_DeferTaxNetwork_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Step 3 is used here only to show panel 1 as the start page.
        pf_Step(3)
        txtLocation.Enabled = False
        btnBrowse.Enabled = False
        chkDefault.Checked = True
        txtLocation.Text = strDefLocation
        ' The secure code is displayed and is also sent with an online key request.
        txtSecureCode.Text = gclsNetworkUpgrade.SecureCode
    End Sub

    Private Sub BtnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep1Cancel.Click, btnStep1Confirm.Click, btnStep2Cancel.Click, btnStep2Confirm.Click, btnStep3Clear.Click, btnStep3Confirm.Click
        Dim BtnSelected As Button = CType(sender, Button)
        ' The Tag holds the step number 1 to 6 and is converted to Integer when passed.
        pf_Step(BtnSelected.Tag)
    End Sub

    Private Function pf_Initialize() As Boolean
        Try


            Dim strServerName, strLogFile(2) As String

            ' The first connection targets master because the database is not attached yet.
            strServerName = "Data Source=" & txtServerName.Text & " ;Initial Catalog=master;Integrated Security=True"
            ' With the default location this gives C:\Program Files\Mimetia
            ' Technologies\FinDeferTax\DETv1.1.mdf.
            strLogFile(0) = txtLocation.Text & "\" & strDbFilenameLocal
            strLogFile(1) = txtLocation.Text & "\" & strDblogfileLocal
            ' Index 0 holds the data file and index 1 holds the log file.
            If gclsNetworkUpgrade.gf_AttachDatabase(strServerName, strDbFilename, strLogFile) = True Then
                ' After a successful attach, this reconnects to the attached database by name for
                ' the licence update.
                strServerName = "Data Source=" & txtServerName.Text & ";" & "Initial Catalog=" & strDbFilename & " " & ";Integrated Security=True "
                If gclsNetworkUpgrade.gf_UserLicenseUpdate(strServerName, Me) = True Then
                    pf_Initialize = True
                Else
                    pf_Initialize = False
                End If

            Else
                pf_Initialize = False
            End If

            ' The result is already set, so the function leaves here.
            Exit Function

        Catch ex As Exception
            MsgBox(ex.Message)
            pf_Initialize = False
        End Try

    End Function

    Private Sub BtnSimulateKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSimulateKey.Click
        gclsNetworkUpgrade.SimulateKey(Me)
    End Sub


    ''' <summary>
    ''' Clears only the error shown on the form itself.
    ''' </summary>
    Private Function pf_Validate() As Boolean
        ErrorProvider.SetError(Me, "")
        Try

            Dim fs As FileStream
            Dim strKey, strFile, strWeb As String

            ' The online path reads the web service address from the WebService column of the
            ' first row in FMerge_Info.lic, an XML file in the chosen folder.
            If chkOnline.Checked = True Then
                Dim objclsRegister As New LanleTor.clsM_RegisterUser
                Dim objdsInfo As New DataSet
                Dim objdrNew As DataRow
                strFile = txtLocation.Text & "\" & "FMerge_Info.lic"

                fs = New FileStream(strFile, FileMode.Open)
                objdsInfo.ReadXml(fs)
                fs.Close()
                fs.Dispose()
                If objdsInfo.Tables(0).Rows.Count > 0 Then
                    objdrNew = objdsInfo.Tables(0).Rows(0)
                    strWeb = objdrNew.Item("WebService")

                End If
                ' Requests the activation key using the product key, the secure code and the user
                ' count.
                strKey = objclsRegister.gf_RetrieveServerKey(txtProductKey.Text, txtSecureCode.Text, numUserCount.Value, strWeb)
                If Len(strKey) > 0 Then
                    ' Splits the key into 8-character chunks starting at positions 1, 9, 17 and
                    ' 25. A 20-character key fills txtKey1, txtKey2 and the first 4 characters of
                    ' txtKey3 and leaves txtKey4 empty.
                    txtKey1.Text = Mid(strKey, 1, 8)
                    txtKey2.Text = Mid(strKey, 9, 8)
                    txtKey3.Text = Mid(strKey, 17, 8)
                    txtKey4.Text = Mid(strKey, 25, 8)
                End If
            End If

            ' Each missing value is flagged next to its control with the ErrorProvider.
            If numUserCount.Value = 0 Then
                ErrorProvider.SetError(numUserCount, "Number of user is invalid")
            End If
            If txtProductKey.Text = "" Then
                ErrorProvider.SetError(txtProductKey, "Product key is mandatory")
            End If
            If txtKey1.Text = "" Then
                ErrorProvider.SetError(txtKey1, "Activation key is mandatory")
            End If
            If txtKey2.Text = "" Then
                ErrorProvider.SetError(txtKey2, "Activation key is mandatory")
            End If
            If txtKey3.Text = "" Then
                ErrorProvider.SetError(txtKey3, "Activation key is mandatory")
            End If
            If txtKey4.Text = "" Then
                ErrorProvider.SetError(txtKey4, "Activation key is mandatory")
            End If

            pf_Validate = True

        Catch ex As Exception
            ' Any exception, such as a missing licence file while online is checked, returns
            ' False, so step 4 does not advance.
            pf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' The phone and online options are kept mutually exclusive; unchecking one does not check the
    ''' other.
    ''' </summary>
    Private Sub chkPhone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPhone.CheckedChanged
        If chkPhone.Checked = True Then
            chkOnline.Checked = False
        End If
    End Sub

    Private Sub chkOnline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnline.CheckedChanged
        If chkOnline.Checked = True Then
            chkPhone.Checked = False
        End If
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub
End Class
