' Lets the user pick a company from a grid and then either open it with the main menu and company
' profile or just load its record. It also launches company creation, import and a server or
' standalone connection switch, reloading the grid after each one. On load, the license file is
' read into myLicenseStructure first, because CheckProductCode decides from its activation key
' whether the connection switch is shown. Only after that is the grid filled through
' clsCompanySelection. The chosen company ID is kept both in sCompanyID and in the global
' gCompanyID, so code outside this form can see the selection.
Imports FMergerSecurity
Imports DrateTix

Public Class M_CompanySelection
    'Declare Variable
    Public myLicenseStructure As LicenseStructure = New LicenseStructure()
    Private sWizard As FMergeWizard.W_NewCompany
    Private sImport As T_Import

    Private clsConnection As New clsConnection
    Private pclsCompanySelection As New clsCompanySelection
    Private pclsMain As New clsMain

    Private sCompanyID As String
    Private sLoginId As String
    Private sForm As New mdiMain

    ''' <summary>
    ''' Points at the main window's shared menu instance, so every company opened reuses the same
    ''' menu window instead of creating a new one.
    ''' </summary>
    Private menu As M_Menu = mdiMain.M_Menu
    Private pclsMenu As New clsMenu
    Private pclsLogin As New clsLogin




    ''' <summary>
    ''' Order matters: security is loaded before the product check reads the activation key, and the
    ''' grid is filled last.
    ''' </summary>
    Private Sub M_CompanySelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gf_LoadSecurity()
        CheckProductCode()
        pclsCompanySelection.gf_IntializeForm(Me, sLoginId)
    End Sub


    Private Sub dgCoSelection_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCoSelection.CellClick

        ' Clicks with no selected row are ignored; the first cell of the current row holds the
        ' company ID.
        If dgCoSelection.SelectedRows.Count <= 0 Then
            'do nth
        Else
            If dgCoSelection.RowCount <= 0 Then Exit Sub
            sCompanyID = dgCoSelection.CurrentRow.Cells(0).Value
            gCompanyID = dgCoSelection.CurrentRow.Cells(0).Value
            ' Column 4 opens the company with its menu and profile; column 5 only loads the record
            ' and closes this dialog.
            If e.ColumnIndex = 4 Then
                If pclsCompanySelection.gf_Validate(sCompanyID) Then

                    pclsCompanySelection.gf_RetrieveRecord(Me, sCompanyID)
                    Me.Close()

                    ' The main window's one menu window is reused for each company opened, so old
                    ' tabs are cleared before CreateMenu rebuilds them.
                    menu.TabMenu.TabPages.Clear()
                    ShowForm(menu, mdiMain)

                    pclsMenu.CreateMenu(menu.TabMenu)

                    ' Once the menu has been rebuilt, the company profile is opened as a child of
                    ' the main window and given its own panel.
                    pclsMain.ShowForm("M_CompanyProfile", mdiMain, "Company Profile", "", Nothing)
                    mdiMain.AddPanel("M_CompanyProfile", "Company Profile")


                End If
            ElseIf e.ColumnIndex = 5 Then
                If pclsCompanySelection.gf_Validate(sCompanyID) Then
                    pclsCompanySelection.gf_RetrieveRecord(Me, sCompanyID)
                    Me.Close()

                End If
            End If


        End If

    End Sub
    ''' <summary>
    ''' Loads the current row's company and closes, like a column 5 click, without rebuilding the
    ''' menu.
    ''' </summary>
    Private Sub dgCoSelection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCoSelection.DoubleClick

        If dgCoSelection.RowCount <= 0 Then Exit Sub

        If pclsCompanySelection.gf_Validate(sCompanyID) Then

            sCompanyID = dgCoSelection.CurrentRow.Cells(0).Value
            gCompanyID = dgCoSelection.CurrentRow.Cells(0).Value
            pclsCompanySelection.gf_RetrieveRecord(Me, sCompanyID)
            Me.Close()

        End If

    End Sub


    Private Sub btnCreateCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateCompany.Click


        ' The wizard is modal; once it closes it is disposed and the grid is reloaded so a newly
        ' created company appears.
        sWizard = New FMergeWizard.W_NewCompany(clsConnection, gGroupId, gLoginName)
        sWizard.ShowDialog()
        sWizard.Dispose()
        pclsCompanySelection.gf_IntializeForm(Me, sLoginId)

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click


        sImport = New T_Import
        ' This shared flag is set before the dialog is shown so the import runs in new-company
        ' mode.
        T_Import.CreateNewCo = True
        sImport.ShowDialog()
        sImport.Dispose()

        pclsCompanySelection.gf_IntializeForm(Me, sLoginId)

    End Sub

    Private Sub btnConnServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnServer.Click
        ' The current connection string and mode are captured before the change and passed to
        ' ChangeGlobalModuleLoginId.
        Dim ConnStr As String = clsConnection.strConnection
        Dim Connse As Integer = Connser

        If gclsConnection.SelCompLoadConnectionInfomation Then
            If gclsConnection.ChangeGlobalModuleLoginId(Me, ConnStr, Connse) Then
                ' Connser of 0 gives the server label and any other value the standalone label.
                If Connser = 0 Then
                    lblConnServer.Text = "Server Connecting..."
                    ' DoEvents lets the label repaint before the grid reload, which may take some
                    ' time.
                    System.Windows.Forms.Application.DoEvents()

                Else
                    lblConnServer.Text = "Standalone Connecting..."
                    System.Windows.Forms.Application.DoEvents()
                End If

                pclsCompanySelection.gf_IntializeForm(Me, sLoginId)

            End If
        End If
    End Sub
#Region "License Structure"
    Public Structure LicenseStructure
        Dim CompanyName As String
        Dim CompanyRegister As String
        Dim RegisterUser As String
        Dim RegisterEmail As String
        Dim RegisterUnique As String
        Dim RegisterKey As String
        Dim ProductID As String
        Dim TrialVersion As Boolean
        Dim ActivationKey As String
    End Structure
#End Region

    ''' <summary>
    ''' Hides the connection button and its label when characters 6 to 8 of the activation key match
    ''' a fixed product code. Mid counts from 1, so a key "ABCDE334..." matches. Otherwise both are
    ''' shown, and the label reflects the current mode.
    ''' </summary>
    Private Sub CheckProductCode()
        If Mid(Me.myLicenseStructure.ActivationKey, 6, 3) = "334" Then
            btnConnServer.Visible = False
            lblConnServer.Visible = False
        Else
            btnConnServer.Visible = True
            lblConnServer.Visible = True
            If Connser = 0 Then
                lblConnServer.Text = "Server Connecting..."
                System.Windows.Forms.Application.DoEvents()

            Else
                lblConnServer.Text = "Standalone Connecting..."
                System.Windows.Forms.Application.DoEvents()
            End If

        End If
    End Sub

#Region "Licensing"
    ''' <summary>
    ''' Reads the license file next to the executable as an XML DataSet and copies each row's fields
    ''' into myLicenseStructure, so with several rows the last row wins. A trial license hides the
    ''' connection button. Any failure shows the exception text in a message box.
    ''' </summary>
    Private Function gf_LoadSecurity() As Boolean

        Try
            Dim dtLicense As Object
            Dim dsLicense As DataSet
            Dim drLicense As DataRow
            Dim sPath As String
            Dim fstream As System.IO.FileStream
            Dim j As Integer
            dtLicense = New DataTable
            dsLicense = New DataSet

            sPath = Application.StartupPath() + "\LanleTor.lic"
            ' FileMode.Open throws if the file is missing, and the outer Catch reports it.
            fstream = New System.IO.FileStream(sPath, System.IO.FileMode.Open)
            Try
                dsLicense.ReadXml(fstream)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            fstream.Close()
            fstream.Dispose()
            dtLicense = dsLicense.Tables(dsLicense.Tables.IndexOf("M_SecurityInformation"))
            For j = 0 To dsLicense.Tables(0).Rows.Count - 1
                drLicense = dtLicense.DataSet.Tables(0).Rows(j)
                With drLicense
                    Me.myLicenseStructure.CompanyName = CStr(.Item("CompanyName"))
                    Me.myLicenseStructure.CompanyRegister = CStr(.Item("CompanyRegister"))
                    Me.myLicenseStructure.RegisterUser = CStr(.Item("RegisterUser"))
                    Me.myLicenseStructure.RegisterEmail = CStr(.Item("RegisterEmail"))
                    Me.myLicenseStructure.RegisterUnique = CStr(.Item("RegisterUnique"))
                    Me.myLicenseStructure.RegisterKey = CStr(.Item("RegisterKey"))
                    Me.myLicenseStructure.ProductID = CStr(.Item("ProductID"))
                    Me.myLicenseStructure.ActivationKey = CStr(.Item("ActivationKey"))
                    ' TrialVersion is stored as text and converted; text such as True or False
                    ' converts, while unconvertible text throws into the outer Catch.
                    Me.myLicenseStructure.TrialVersion = CBool(CStr(.Item("TrialVersion")))
                    If Me.myLicenseStructure.TrialVersion Then
                        btnConnServer.Visible = False

                    End If
                End With
                drLicense = Nothing
            Next j
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
#End Region

End Class
