Imports System.IO
Imports System.Data.SqlClient

Public Class mdiMain
    Private Shared RestartTimer As New System.Windows.Forms.Timer
    Dim pclsMain As New clsMain
    Dim pclsMenu As New clsMenu
    Dim pclsConnection As New clsConnection
    ''' <summary>
    ''' This is the slot number of the last tab placed on the current row of plntab.
    ''' </summary>
    Public iCounter As Integer

    Public M_Menu As New M_Menu

    Private Sub mdiMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '****************************************
        'Purpose : This is the event runs whenever the Main MDI form is unloaded.
        '          This will mark all the entries in the login table as removed (ie the system is closed).
        '          This will stop running and will terminate the application.
        'Inputs  : None
        'Retruns : None
        '*****************************************
        pclsMain.LogoutRemove()
        ' The login entries are removed before Application.Exit, because the exit ends the message
        ' loop.
        Application.Exit()
    End Sub
    Private Sub mdiMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '****************************************
        'Purpose : This is the load event of the system main form.
        '          This will set the application start up path.
        '          This will open a login form.
        'Inputs  : None
        'Retruns : None
        '*****************************************

        Dim M_Login As M_Login
        Dim parmData As SqlParameter

        Try
            ' This runs first, so a second copy closes before any security, connection or database
            ' work.
            Call CheckInstanceOfApp()
            FinDeferHelp.HelpNamespace = Application.StartupPath & "\FinDeferTax.chm"
            FinDeferHelp.SetHelpKeyword(Me, "Welcome to FindeferTax Expenditures")

            Call gf_ApplicationMain()
            Call clsCloseButtonRemove.Disable(Me)

            ' When security loading fails, nothing further is done in this method and no login is
            ' shown.
            If gclsSecurity.gf_LoadSecurity(Me) Then
                If gclsConnection.LoadConnectionInfomation Then

                    ' Connser is 0 for a network server and 1 for a local one. Only the network
                    ' case shrinks the database, passing the database file name as a 20-character
                    ' parameter.
                    If myServer.IsNetwork Then
                        Connser = 0
                        parmData = New SqlParameter("@DBName", SqlDbType.NVarChar, 20)
                        parmData.Value = pclsConnection.strDbFilename
                        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_ShrinkDBSize", parmData)
                    Else
                        Connser = 1
                        Dim filename As String
                        filename = Application.StartupPath & "\DET_log.ldf"
                        ' The local log file beside the executable is deleted when present. Any
                        ' failure goes to the error handler below.
                        If File.Exists(filename) Then
                            File.Delete(filename)
                        End If
                    End If 'myServer.IsNetwork 

                    M_Login = New M_Login()
                    pclsMain.ShowForm("M_Login", Me, "", "", M_Menu)
                    ' The Home tab is added only after the login form has been shown.
                    AddPanel("Home", "Home")
                Else
                    Application.Exit()
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub tvMainMenu_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        '****************************************
        'Puropose : This is a v common event of the Main menu. This will handle all the events coming from the main menu component.
        'Inputs : None
        'Returns : None
        '****************************************
        Try
            Dim frmForm As Form

            frmForm = New Form
            ' Get the TreeView into a more easily understood variable.
            Dim selectedTreeview As TreeView = CType(sender, TreeView)

            ' Selected node
            Dim selectedNode As TreeNode

            selectedNode = selectedTreeview.SelectedNode

            ' Only leaf nodes whose Tag is "True" open a form and add a tab named after the node.
            ' Any exception goes to the error handler.
            If selectedNode.GetNodeCount(False) = 0 Then
                If selectedNode.Tag = "True" Then
                    pclsMain.ShowForm(selectedNode.Name, Me, "", "", Nothing)
                    AddPanel(selectedNode.Name, selectedNode.Name)
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Public Sub AddPanel(ByVal sFormname As String, ByVal sKey As String)
        '****************************************
        'Purpose : This function is used to generate tabbed screen on the main menu form.
        '          This will generate tabs for the main Menu screen.
        'Inputs  : Key value, Key value
        'Retruns : None
        '*****************************************
        Dim iVar As Integer
        ' The counter advances before the empty-key check, so a call with an empty key still uses
        ' up a slot.
        iCounter = iCounter + 1
        Dim rbMainMenu As RadioButton = New RadioButton

        If sKey = "" Then
            Exit Sub
        Else
            rbMainMenu.Appearance = Appearance.Button
            rbMainMenu.UseVisualStyleBackColor = True
            ' button_Click finds the child window by this name, so it must equal the child form's
            ' Name.
            rbMainMenu.Name = sFormname
            rbMainMenu.Text = sKey
            rbMainMenu.Font = New System.Drawing.Font("Tahoma", 7)
            rbMainMenu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            rbMainMenu.Tag = iCounter
            rbMainMenu.FlatStyle = FlatStyle.Popup
            AddHandler rbMainMenu.Click, AddressOf button_Click

            ' The counter was already advanced above, so this tests where the new tab would start.
            ' With a button width of 104, the third tab sits at x = 2 * 107 + 1 = 215 plus
            ' DisplayRectangle.X. Once that position reaches within 200 pixels of the form's right
            ' edge, the counter is set to 1 and the tab starts a new row one button height lower.
            ' The row is the last tab's; plntab's own scroll bar (its first control) is no tab.
            iVar = 1
            If plntab.Controls.Count > 0 AndAlso TypeOf plntab.Controls(plntab.Controls.Count - 1) Is RadioButton Then
                iVar = plntab.Controls(plntab.Controls.Count - 1).Top
            End If
            If (iCounter - 1) * (rbMainMenu.Width + 3) + 1 + plntab.DisplayRectangle.X >= Me.Width - 200 Then
                iCounter = 1
                iVar = iVar + rbMainMenu.Height
            End If

            rbMainMenu.Location = New System.Drawing.Point((iCounter - 1) * (rbMainMenu.Width + 3) + 1 + plntab.DisplayRectangle.X, iVar)
            plntab.Controls.Add(rbMainMenu)
            ' Radio buttons in one container are exclusive, so checking the new tab unchecks every
            ' other tab in plntab.
            rbMainMenu.Checked = True
        End If
    End Sub

    Private Sub button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '****************************************
        'Purpose : This is the click event whenever any menu item is selected from the main menu sidebar.
        'Inputs : None
        'Retruns : None
        '*****************************************
        Dim i As Integer

        Dim objectButton As RadioButton
        objectButton = DirectCast(sender, RadioButton)

        If objectButton.Checked = True Then

            If Not objectButton Is Nothing Then

                ' When the Home menu is visible, it is brought to the front. Otherwise its tab
                ' pages are cleared first so that CreateMenu does not add them twice.
                If objectButton.Name = "Home" Then
                    If Me.M_Menu.Visible Then
                        Me.M_Menu.BringToFront()
                        SideBarToolStripMenuItem.Checked = True
                    Else
                        SideBarToolStripMenuItem.Checked = True

                        Me.M_Menu.TabMenu.TabPages.Clear()
                        clsData.ShowForm(Me.M_Menu, Me)

                        pclsMenu.CreateMenu(M_Menu.TabMenu)
                    End If
                Else
                    ' Every child whose Name matches is activated, so with duplicates the last
                    ' match ends up active.
                    For i = 0 To Me.MdiChildren.Length - 1
                        If Me.MdiChildren(i).Name = objectButton.Name Then
                            Me.MdiChildren(i).Activate()
                        End If
                    Next
                End If

            End If

        End If
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Status Bar menu item under the View Menu of the Main form.
        'Inputs : none
        'Returns : none
        '****************************************
        plntab.Visible = StatusBarToolStripMenuItem.Checked 'Update Status Bar
    End Sub

    Private Sub SideBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SideBarToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Side Bar menu item under the View Menu of the Main form.
        'Returns : none
        '****************************************
        M_Menu.Visible = SideBarToolStripMenuItem.Checked AndAlso M_Menu.MdiParent Is Me 'Update Side Bar (the menu window, once a company is open)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Cascade menu item under the Windows Menu of the Main form.
        'Returns: none
        '****************************************
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Tile Verticle menu item under the Windows Menu of the Main form.
        'Returns :  None
        '****************************************
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Tile Horizontal menu item under the Windows Menu of the Main form.
        'Returns :  None
        '****************************************
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of Arrange Icon menu item under the Windows Menu of the Main form.
        'Returns :  None
        '****************************************
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        '****************************************
        'Purpose : This event handles the click event of Close All Menu Item of any MDI Container.
        'Returns : None
        '****************************************
        Dim ChildForm As Form

        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name <> "M_Menu" Then
                ChildForm.Hide()
                ChildForm.Close()
            End If
        Next
        ' Clearing the tabs and resetting the counter to 0 lets Home take slot 1 again.
        plntab.Controls.Clear()
        iCounter = 0
        AddPanel("Home", "Home")
    End Sub

    Private Sub mdiMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        '****************************************
        'Purpose : This will be used in future if necessary
        'Returns : None
        '****************************************
    End Sub

    Private Sub SelectCompanyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectCompanyToolStripMenuItem.Click
        '****************************************
        'Purpose : This event handles the click event of Selecct Company Menu Item under Tool Menu of the Main Menu.
        'Returns : None
        '****************************************

        Dim ChildForm As Form
        Dim M_CompanySelection As M_CompanySelection

        Dim strSQL As String
        Dim strLogInKey As String

        ' Every child except M_Menu is closed; M_Menu is only hidden so it can be shown again
        ' after the dialog.
        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name <> "M_Menu" Then
                ChildForm.Hide()
                ChildForm.Close()
            Else
                ChildForm.Hide()
            End If
        Next

        plntab.Controls.Clear()
        iCounter = 0
        AddPanel("Home", "Home")

        strLogInKey = gActivationKey
        ' Single quotes are doubled so a key containing one stays inside the SQL string literal.
        strLogInKey = strLogInKey.Replace("'", "''")
        ' This resets the company for this login key to '0' before the selection dialog asks for a
        ' new one.
        strSQL = "UPDATE M_SystemNetwork " & _
             "SET CompanyID = '0' " & _
             "WHERE LogInKey='" & strLogInKey & "'"
        clsConnection.gf_ExecuteDataset(strSQL)

        M_CompanySelection = New M_CompanySelection()
        ' This is modal, so M_Menu stays hidden until the dialog closes, whatever its result.
        M_CompanySelection.ShowDialog()
        M_CompanySelection.Dispose()

        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name = "M_Menu" Then
                ChildForm.Show()
            End If
        Next
    End Sub

    Private Sub LogOutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogOutToolStripMenuItem.Click
        '****************************************
        'Purpose: :This event handles the click event of Log Out Menu Item under Tool Menu of the Main Menu. This will log the user out and
        ' then restart the application.
        'Returns : None
        '****************************************
        pclsMain.LogoutRemove()
        ' The login entries are removed before the restart, so the new instance starts with no
        ' entry left for this session.
        Application.Restart()
    End Sub

    Private Sub AboutToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        '****************************************
        'Purpose : This event handles the click event of "About" Menu Item under "Tool" menu of the Main Menu. This will show the About form
        'Returns : None
        '****************************************

        gclsSecurity.pf_LoadAbout(Me)
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpToolStripMenuItem.Click
        '****************************************
        'Purpose: This event handles the click event of "Help" Menu Item under "Tool" menu of the Main Menu. This will show the help of active form.
        'Returns : None
        '****************************************
        Dim strActiveForm As String
        ' The help keyword is the active child's caption with trailing spaces removed. It must
        ' match an index keyword in the help file.
        strActiveForm = Me.ActiveMdiChild.Text.TrimEnd(" "c)

        Help.ShowHelp(Me, FinDeferHelp.HelpNamespace, HelpNavigator.KeywordIndex, strActiveForm)
    End Sub

    Private Sub CheckInstanceOfApp()
        Dim sInstancePath As String
        Dim sFormName As String
        Dim cProcesses() As System.Diagnostics.Process

        ' The main form stays hidden while the splash screen is shown modally.
        Me.Hide()
        SplashFrom.ShowDialog()

        ' The running module's file name without its extension is used as the process name. The
        ' current process is counted too, so a count above 1 means another copy is running.
        sInstancePath = System.Diagnostics.Process.GetCurrentProcess.MainModule.ModuleName
        sFormName = System.IO.Path.GetFileNameWithoutExtension(sInstancePath)
        cProcesses = System.Diagnostics.Process.GetProcessesByName(sFormName)
        If cProcesses.Length > 1 Then
            MessageBox.Show("There is an instance of this application running.", "FinDeferTax")
            Me.Close()
            Application.Exit()
            End
        Else
            Me.Show()
        End If
    End Sub

    Private Sub UpgradeExportFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpgradeExportFileToolStripMenuItem.Click
        '****************************************
        'Purpose: :This event handles the click event of Upgrade Export File Menu Item under the Tool Menu of the Main Menu. This will close the open
        ' screens and show the export file upgrade dialog.
        'Returns : None
        '****************************************

        Dim ChildForm As Form
        Dim obj As Object

        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name <> "M_Menu" Then
                ChildForm.Hide()
                ChildForm.Close()
            Else
                ChildForm.Hide()
            End If
        Next

        plntab.Controls.Clear()
        iCounter = 0
        AddPanel("Home", "Home")
        ' The help keyword follows the upgrade dialog. It is set back only when an M_Menu child
        ' exists to be shown again.
        FinDeferHelp.SetHelpKeyword(Me, "Upgrade Export File")
        ' obj is declared As Object, so ShowDialog below is a late-bound call.
        obj = New FMergeUtilities.U_FormatImportXML(gclsConnection, gclsError)
        obj.ShowDialog()
        obj.Dispose()
        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name = "M_Menu" Then
                FinDeferHelp.SetHelpKeyword(Me, "Welcome to FindeferTax Expenditures")
                ChildForm.Show()
            End If
        Next

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' End stops the process at once without raising the form closing events, so the login
        ' entries must be removed here first.
        pclsMain.LogoutRemove()
        End
    End Sub

End Class
