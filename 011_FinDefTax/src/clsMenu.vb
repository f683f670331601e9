' Builds the main window's menu from the M_MENU table and opens the screen a user picks from it.
' CreateMenu turns each row whose Parent is 'Top' into a tab page and calls AddNodeSec, which
' fills that page with a column of buttons, one per child code. Clicking a button runs btn_click,
' which drops the selected page's old "Secpanel" list and calls AddNode to list that button's
' children as icons beside the column. Clicking a list item runs Lv_Click, which opens the
' workflow wizard or a screen through ShowForm, using ScreenOf to map the code and selectIcon to
' pick its image. CreateMenu must run before any button is clicked, because it is what sets
' currentTab, the tab control btn_click works on.
Imports FMergeWizard
Imports System.Data.SqlClient
Imports FMerge.Licensing.Utilities
Imports FMerge.Utilities
Imports System.Text.RegularExpressions

''' <summary>
''' The clsData record members are overridden at the end of the class; the menu work is done by the
''' methods above them.
''' </summary>
Public Class clsMenu
    Inherits clsData


    ''' <summary>
    ''' Opens the chosen screens through ShowForm, both from Lv_Click and from AddNode when a code
    ''' has no children.
    ''' </summary>
    Private pclsMain As New clsMain
    ''' <summary>
    ''' Set by AddNodeSec to the tab control it fills; btn_click reads it to find the selected page
    ''' and passes it on to AddNode.
    ''' </summary>
    Private currentTab As System.Windows.Forms.TabControl
    Private currentPanel As Panel
    Public CloseForm As Boolean
    ''' <summary>
    ''' Runs every M_MENU query in this class and is also handed to the workflow wizard in Lv_Click.
    ''' </summary>
    Private clsConnection As New clsConnection


    ''' <summary>
    ''' Holds the wizard only while Lv_Click shows it modally; a new one is built for each launch.
    ''' </summary>
    Private sWizard As Fin_WorkFlow.W_WorkFlow
    ''' <summary>
    ''' Created once with the menu and passed to every wizard that Lv_Click builds, so all launches
    ''' share this one instance.
    ''' </summary>
    Private fWorkFlow As New Trx_BalancingAllowanceCharges


    Public Function CreateMenu(ByVal Tab As System.Windows.Forms.TabControl) As Boolean
        '-----------------------------------------------------------------------------------------
        'Purpose:   To create Menu
        'Output:    True or False
        '-----------------------------------------------------------------------------------------

        Dim sSQL As String
        Dim dsMenu As DataSet
        Dim intI As Integer
        Dim sTabName As String
        Dim ImageList As ImageList

        ' The query already keeps only top-level rows in SortSeq order, so tabs appear in that
        ' order; the Parent test inside the loop repeats the same filter.
        sSQL = "SELECT * FROM M_MENU WHERE Parent='Top' ORDER BY SortSeq "
        Tab.Font = New System.Drawing.Font("Microsoft Sans Serif", 11)
        dsMenu = clsConnection.gf_ExecuteDataset(sSQL)

        With dsMenu.Tables(0)

            For intI = 0 To .Rows.Count - 1
                If .Rows(intI).Item("Parent") = "Top" Then
                    sTabName = .Rows(intI).Item("Code")

                    'NEW CODING..
                    ImageList = New ImageList
                    ' A new one-image list is built for each row and replaces Tab.ImageList each
                    ' time. Every list holds only the arrow at index 0, so each page's ImageIndex
                    ' of 0 still points to the arrow.
                    ImageList.Images.Add(My.Resources.arrow_next_48_hot)

                    ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
                    ImageList.ImageSize = New System.Drawing.Size(48, 44)

                    'ADD IMAGE
                    Tab.ImageList = ImageList

                    ' TabPages.Add(String) creates a page captioned with the description and puts
                    ' it last. AddNodeSec relies on this, because it writes into the last page.
                    Tab.TabPages.Add(.Rows(intI).Item("Description"))
                    Tab.TabPages(Tab.TabPages.Count - 1).ImageIndex = 0

                    'Set the Color (white text: GDI drew Color.Transparent text white, Mono draws it not at all)
                    Tab.TabPages(Tab.TabCount - 1).ForeColor = Color.White
                    'Add the Secondary Menu
                    AddNodeSec(.Rows(intI).Item("Code"), Tab)

                End If

            Next

        End With

    End Function


    Public Sub AddNodeSec(ByVal sCode As String, ByVal Tab As TabControl)
        Dim ds As New DataSet
        Dim sSQL As String
        Dim intI As Integer
        Dim iTop As Integer = 0
        Dim iLeft As Integer = 0
        Dim SecondaryPanel As Panel
        Dim BackPanel As Panel
        Dim mBtn As Button
        'Setup Sql Statement for Secondary Menu
        sSQL = "SELECT * FROM M_MENU  WHERE Parent='" & Replace(sCode, "'", "''") & "' AND Parent<>'Top' " & "ORDER BY SortSeq"
        ds = clsConnection.gf_ExecuteDataset(sSQL)

        ' For the Nested If
        iLeft = 0
        iTop = 0
        ' Add the Secondary Panel to the Nested Tabs
        SecondaryPanel = New System.Windows.Forms.Panel
        With SecondaryPanel
            ' Fixed width 230 matches each button's width and BackPanel's x of 230. Anchoring top,
            ' bottom and left lets the column grow in height with the window but not in width.
            .Size = New System.Drawing.Size(230, mdiMain.Height - mdiMain.MenuStrip.Height)
            .Location = New System.Drawing.Point(0, 0)
            ' Anchoring top, bottom and left lets the column grow in height with the window but
            ' not in width.
            .Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left)), System.Windows.Forms.AnchorStyles)
            .BackColor = System.Drawing.SystemColors.Highlight

        End With
        BackPanel = New System.Windows.Forms.Panel
        BackPanel.Name = "panelBack"
        With BackPanel
            ' Fills the rest of the width to the right of the column, and is 100 pixels shorter
            ' than it. No Anchor is set, so it keeps the default top-left anchoring and does not
            ' resize with the window.
            .Size = New Size(mdiMain.Width - SecondaryPanel.Width, mdiMain.Height - mdiMain.MenuStrip.Height - 100)
            .Location = New System.Drawing.Point(230, 0)
            .BackgroundImage = My.Resources.ActivateLogo400
            .BackgroundImageLayout = ImageLayout.Stretch
        End With


        With ds.Tables(0)

            ' Add Buttons

            For intI = 0 To .Rows.Count - 1
                mBtn = New System.Windows.Forms.Button
                mBtn.Name = .Rows(intI).Item("Code")
                mBtn.Text = .Rows(intI).Item("Description")
                mBtn.Image = My.Resources.hpoint_right
                mBtn.ImageAlign = ContentAlignment.BottomRight
                mBtn.FlatStyle = Windows.Forms.FlatStyle.Flat
                mBtn.Size = New Size(230, 40)
                mBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9)
                mBtn.BackColor = System.Drawing.SystemColors.Highlight
                ' Buttons stack downward 40 pixels apart at x 0. The first row sits at y 0, the
                ' second at 40 and the third at 80, so each button's height equals the step.
                mBtn.Location = New System.Drawing.Point(iLeft, iTop)
                iTop = iTop + 40

                'Add the Control to the Panel
                SecondaryPanel.Controls.Add(mBtn)
                'Add the Event Handler
                AddHandler mBtn.Click, AddressOf Me.btn_click

                AddHandler mBtn.MouseClick, AddressOf Me.MouseClick

            Next
        End With

        'Add the Panel to the Last Tabpage that was selected , on the MDI Main
        Tab.TabPages(Tab.TabCount - 1).Controls.Add(SecondaryPanel)
        Tab.TabPages(Tab.TabCount - 1).Controls.Add(BackPanel)
        ' Overwritten on every call; CreateMenu passes the same tab control each time, so the
        ' value stays the same.
        currentTab = Tab

    End Sub

    Private Sub AddNode(ByVal sCode As String, ByVal Tab As System.Windows.Forms.TabControl)

        ' sCode - Code of the Parent Menu item
        ' Tab - the TabControl to draw onto!

        ' For Each record in Sql statement, add a NODE.

        Dim ds As New DataSet
        Dim sSQL As String
        Dim intI As Integer
        Dim nImagePosition As Integer
        Dim sImageName As String

        'Setup Sql Statement
        Dim mlv As System.Windows.Forms.ListView

        Dim mlvItem As System.Windows.Forms.ListViewItem
        Dim mImageList As System.Windows.Forms.ImageList

        sSQL = "SELECT * FROM M_MENU  WHERE Parent='" & Replace(sCode, "'", "''") & "' AND Parent<>'Top' " & "ORDER BY SortSeq"
        ds = clsConnection.gf_ExecuteDataset(sSQL)

        ' Only the newest panel is held here. btn_click removes the selected page's panel before the
        ' next AddNode call.
        currentPanel = New System.Windows.Forms.Panel
        ' Anchored on all four sides so the list panel stretches with the page, unlike the button
        ' column beside it.
        currentPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        currentPanel.Name = "Secpanel"
        currentPanel.BackColor = Color.White
        currentPanel.Size = New System.Drawing.Size(580, 580)
        ' x of 230 places the list just right of the 230-wide button column, over the area
        ' BackPanel covers.
        currentPanel.Location = New System.Drawing.Point(230, 0)

        mlv = New System.Windows.Forms.ListView

        mlv.View = System.Windows.Forms.View.List
        mlv.Size = New System.Drawing.Size(580, 600)
        mlv.BackColor = Color.White
        mlv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        mlv.BorderStyle = Windows.Forms.BorderStyle.None

        With ds.Tables(0)

            For intI = 0 To .Rows.Count - 1

                mImageList = New System.Windows.Forms.ImageList
                sImageName = .Rows(intI).Item("Code")
                ' selectIcon loads the complete icon set into this new list and returns the index
                ' for this code. Each row builds its own full list and replaces SmallImageList, so
                ' the list from the last row is the one kept. Every list has the same images in
                ' the same order, so indices taken from earlier rows stay valid.
                nImagePosition = selectIcon(sImageName, mImageList)

                mImageList.ImageSize = New System.Drawing.Size(48, 46)
                mlv.SmallImageList = mImageList

                mImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
                ' The item text is the row's Description, which Lv_Click later passes to ShowForm
                ' as SubItems(0).
                mlvItem = New System.Windows.Forms.ListViewItem(CStr(.Rows(intI).Item("Description")), nImagePosition)
                mlvItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9)
                ' The Code becomes SubItems(1), which Lv_Click reads to pick the wizard or the
                ' screen.
                mlvItem.SubItems.Add(.Rows(intI).Item("Code"))
                ' Lv_Click opens an item only when this Form value equals "True"; any other value
                ' makes the item do nothing when clicked.
                mlvItem.Tag = .Rows(intI).Item("Form")
                mlv.Items.Add(mlvItem)

            Next
        End With

        currentPanel.Controls.Add(mlv)

        AddHandler mlv.Click, AddressOf Me.Lv_Click

        ' Goes on the selected page, not the last one. BringToFront lifts it above BackPanel,
        ' which occupies the same spot.
        Tab.TabPages(Tab.SelectedIndex).Controls.Add(currentPanel)
        currentPanel.BringToFront()
        'No Item..
        If mlv.Items.Count = 0 Then
            Dim strFilePath As String
            ' strFilePath is never assigned here. An unassigned VB String is Nothing, and Nothing
            ' = "" is True, so if ShowForm leaves it unset the panel fallback below runs.
            pclsMain.ShowForm(sCode, mdiMain, sCode, strFilePath, My.Forms.M_Menu)

            If strFilePath = "" Then
                mdiMain.AddPanel(sCode, sCode)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the previous child list from the selected page and shows the children of the clicked
    ''' button's code. The lists of the other pages stay.
    ''' </summary>
    Public Sub btn_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim sSQL As String
        Dim ds As DataSet
        Dim btn As Button


        'Remove Any Controls
        ' The list panel of the selected page is the one replaced; other pages keep theirs.
        Dim pnlOld As Control = Me.currentTab.TabPages(Me.currentTab.SelectedIndex).Controls("Secpanel")
        ' Controls("Secpanel") looks the panel up by the name AddNode gives it. Nothing comes back
        ' when the page has no list yet, for example on the first click.
        If pnlOld IsNot Nothing Then
            For Each ctl As Control In pnlOld.Controls
                ' Disposing the panel disposes its child controls but not an ImageList assigned to
                ' a ListView. Each list's SmallImageList is therefore released here, before the
                ' panel goes.
                If TypeOf ctl Is ListView AndAlso CType(ctl, ListView).SmallImageList IsNot Nothing Then
                    CType(ctl, ListView).SmallImageList.Dispose()
                End If
            Next
            ' Dispose also removes the panel from the page.
            pnlOld.Dispose()
        End If


        ' Only the buttons built in AddNodeSec are wired to this handler, so the sender is always
        ' one of them.
        btn = CType(sender, Button)

        ' The button's Name is the menu Code that AddNodeSec copied from its row, so AddNode
        ' queries that code's children. Both branches make the same call.
        If btn.Name = "T_YearEnd" Then
            AddNode(btn.Name, currentTab)
        Else
            AddNode(btn.Name, currentTab)

        End If

    End Sub
    Public Sub MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim intI As Integer
        Dim btn As Button
        btn = CType(sender, Button)


        ' Walks every sibling in the button column and compares names. The clicked button becomes
        ' bold on light steel blue, and every other button goes back to the Highlight colour with
        ' white regular text. Two buttons with the same code would both be highlighted.
        For intI = 0 To btn.Parent.Controls.Count - 1
            If btn.Parent.Controls(intI).Name = btn.Name Then
                btn.Parent.Controls(intI).BackColor = Color.LightSteelBlue
                btn.Parent.Controls(intI).ForeColor = Color.Beige
                ' A new Font object is created for each control on every click.
                btn.Parent.Controls(intI).Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
            Else
                btn.Parent.Controls(intI).BackColor = System.Drawing.SystemColors.Highlight
                btn.Parent.Controls(intI).ForeColor = Color.White
                btn.Parent.Controls(intI).Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the focused item. The W_WorkFlow code launches the asset wizard as a modal dialog; any
    ''' other code goes through ShowForm (as the screen ScreenOf names), with a panel as the fallback when no
    ''' file path comes back.
    ''' </summary>
    Public Sub Lv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The product is set before either path, so the wizard and ShowForm both see FinDefTax.
        clsWizard.Field.Product = clsWizard.Field.Product.FinDefTax
        Dim lv As System.Windows.Forms.ListView
        lv = CType(sender, System.Windows.Forms.ListView)
        Dim lvItem As System.Windows.Forms.ListViewItem
        ' The item Lv_Click opens is the focused one, which the click has just focused.
        lvItem = lv.FocusedItem
        Dim strFilePath As String


        ' Tag holds the row's Form column from AddNode and is compared with the string "True".
        ' Items whose value differs do nothing when clicked.
        If lvItem.Tag = "True" Then
            If lvItem.SubItems(1).Text = "W_WorkFlow" Then

                ' The global company ID and year are converted with CInt. They go to the wizard
                ' together with the shared connection and the single fWorkFlow instance.
                sWizard = New Fin_WorkFlow.W_WorkFlow(clsConnection, fWorkFlow, CInt(gCompanyID), CInt(gCurrentYear), gTransactionYearType, UserGroupId, gLoginName)
                With sWizard
                    .StartPosition = FormStartPosition.CenterScreen
                    .Text = "Wizard for Property,Plant and Equipment (PEE)"
                    ' The help keyword is the title with trailing spaces trimmed. This title has
                    ' none, so the keyword equals the title text.
                    mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, .Text.TrimEnd(" "))
                    .ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here before sWizard is replaced on the next launch.
                    .Dispose()
                End With
            Else
                ' Example: "Trx_BusinessLosses" opens "Trx_AR_BusinessLoss". A code that is not
                ' listed, such as "Trx_AR_Entry", is passed through unchanged.
                Dim sScreen As String = ScreenOf(lvItem.SubItems(1).Text)
                ' The description (SubItems(0)) goes to ShowForm alongside the screen name;
                ' strFilePath is passed in unassigned.
                pclsMain.ShowForm(sScreen, mdiMain, lvItem.SubItems(0).Text, strFilePath, My.Forms.M_Menu)

                ' As in AddNode, an unassigned strFilePath is Nothing, which VB treats as equal to
                ' "", so the fallback panel also opens when ShowForm sets nothing.
                If strFilePath = "" Then
                    ' The panel gets the same screen name and description that were passed to ShowForm.
                    mdiMain.AddPanel(sScreen, lvItem.SubItems(0).Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The screen a menu code opens: a code of the older menu (the Easy Guide) that selectIcon pairs
    ''' with a current screen opens that screen; any other code is its screen's class name.
    ''' </summary>
    Public Shared Function ScreenOf(ByVal sCode As String) As String
        ' Matching is by exact string under the default binary compare, so a code differing only
        ' in case falls to Case Else. Every pair listed here also shares a Case in selectIcon; for
        ' example, "M_Transfer" and "Trx_AR_Transfer" both get icon 12.
        Select Case sCode
            Case "M_Transfer" : Return "Trx_AR_Transfer"
            Case "M_FinanceLeaseCreditor" : Return "Trx_AR_FLEntry"
            Case "Trx_RepaymentSettlement" : Return "Trx_AR_FLPayment_Entry"
            Case "Trx_ProfitLossBeforeTax" : Return "Trx_AR_PLBeforeTax"
            Case "Trx_DoubleDeductNonTax" : Return "Trx_AR_DoubleDeductNonTaxPD"
            Case "Trx_NonBusinessIncome" : Return "Trx_AR_NonBusinessIncome"
            Case "Trx_NonDeductibleExpensesPD" : Return "Trx_AR_NonDeductExpensesPD"
            Case "Trx_NonDeductibleExpensesTD" : Return "Trx_AR_NonDeductExpensesTD"
            Case "Trx_DeferredIncome" : Return "Trx_AR_DeferredIncomeTD"
            Case "Trx_ExpendituresUnrealisedGain" : Return "Trx_AR_ExpenditureUnrealizedGain"
            Case "Trx_IndustrialAdjustmentAllowance" : Return "Trx_AR_IndustrialAdjustmentAllowance"
            Case "Trx_InvestmentTaxAllowance" : Return "Trx_AR_InvestmentTaxAllowance"
            Case "Trx_ReinvestmentAllowance" : Return "Trx_AR_ReinvestmentAllowance"
            Case "Trx_CapitalAllowanceSum" : Return "Trx_AR_UtilisationCA"
            Case "Trx_BusinessLosses" : Return "Trx_AR_BusinessLoss"
            Case "Trx_UnderOverProvisionTaxation" : Return "Trx_AR_UnderOverProvCurrentTax"
            Case "Trx_DefferedTaxAssets" : Return "Trx_AR_DefferedTaxAssetsNotRecog"
            Case "Trx_UnderOverProvision" : Return "Trx_AR_UnderOverProvDeferTax"
            Case "Rpt_QualifyingAndNon" : Return "Rpt_AR_QualifyingAndNon"
            Case "Rpt_FinanceLeaseCreditor" : Return "Rpt_AR_FinanceLeaseCreditor"
            Case "M_ComputationDepreciation" : Return "Trx_AR_ComputeDepn"
            Case "Trx_IndustrialAdjustmentAllowance_Deductible" : Return "Trx_AR_IndustrialAdjAllowance_Deduct"
            Case "Trx_InvestmentTaxAllowance_Deductible" : Return "Trx_AR_InvestmentTaxAllowance_Deduct"
            Case "Trx_ReinvestmentAllowance_Deductible" : Return "Trx_AR_ReinvestmentAllowance_Deduct"
            Case "T_CapitalAllowanceDetail" : Return "Trx_AR_CAEntry"
            Case Else : Return sCode
        End Select
    End Function

    ''' <summary>
    ''' Declares no return type, so the Integer it sets comes back as Object and is converted when
    ''' AddNode assigns it to nImagePosition.
    ''' </summary>
    Private Function selectIcon(ByVal sCode As String, ByVal imglist As ImageList)

        ' The order of these Add calls fixes each image's index. There are 69 images, indexed 0 to
        ' 68, and the Case values below point at them. Inserting or removing an Add shifts every
        ' later index, so the Case numbers must be shifted to match.
        imglist.Images.Add(My.Resources.M_CompanyProfile)
        imglist.Images.Add(My.Resources.M_AuditTeam)
        imglist.Images.Add(My.Resources.M_Period)
        imglist.Images.Add(My.Resources.M_ReportReferenceNo)
        imglist.Images.Add(My.Resources.M_TaxRate)

        imglist.Images.Add(My.Resources.M_CapitalAllowance)
        imglist.Images.Add(My.Resources.M_UserGroup)
        imglist.Images.Add(My.Resources.M_user)
        imglist.Images.Add(My.Resources.M_GroupAccess)
        imglist.Images.Add(My.Resources.M_MainCategory)
        imglist.Images.Add(My.Resources.M_SubCategory)
        imglist.Images.Add(My.Resources.M_QualifyingAndNon)
        imglist.Images.Add(My.Resources.M_Transfer)
        imglist.Images.Add(My.Resources.Trx_BalancingAllowanceCharges)

        imglist.Images.Add(My.Resources.M_FinanceLeaseCreditor)
        imglist.Images.Add(My.Resources.Trx_RepaymentSettlement)
        imglist.Images.Add(My.Resources.Trx_ProfitLossBeforeTax)
        imglist.Images.Add(My.Resources.Trx_NonDeductibleExpensesPD)
        imglist.Images.Add(My.Resources.Trx_DoubleDeductNonTax)

        imglist.Images.Add(My.Resources.Trx_NonBusinessIncome)
        imglist.Images.Add(My.Resources.Trx_NonDeductibleExpensesTD)
        imglist.Images.Add(My.Resources.Trx_DeferredIncome)
        imglist.Images.Add(My.Resources.Trx_ExpendituresUnrealisedGain)

        imglist.Images.Add(My.Resources.Trx_IndustrialAdjustmentAllowance)
        imglist.Images.Add(My.Resources.Trx_InvestmentTaxAllowance)
        imglist.Images.Add(My.Resources.Trx_ReinvestmentAllowance)
        imglist.Images.Add(My.Resources.Trx_CapitalAllowanceDetail)
        imglist.Images.Add(My.Resources.Trx_TaxWrittenDown)

        imglist.Images.Add(My.Resources.Trx_CapitalAllowanceSum)
        imglist.Images.Add(My.Resources.Trx_GroupRelief)
        imglist.Images.Add(My.Resources.Trx_BusinessLosses)

        imglist.Images.Add(My.Resources.Trx_CurrentTaxLiabilities)
        imglist.Images.Add(My.Resources.Trx_PaymentRecoveryTax)
        imglist.Images.Add(My.Resources.Trx_UnderOverProvisionTaxation)
        imglist.Images.Add(My.Resources.Trx_DeferredTaxLiabilities)
        imglist.Images.Add(My.Resources.Trx_EquityComponent)

        'Add for Trx_DefferedTaxAssets
        imglist.Images.Add(My.Resources.Trx_DefferedTaxAssets)


        imglist.Images.Add(My.Resources.Trx_UnderOverProvision)

        imglist.Images.Add(My.Resources.Rpt_ChargeableIncome)
        imglist.Images.Add(My.Resources.Rpt_Schedule0)
        imglist.Images.Add(My.Resources.Rpt_BalancingAllowanceCharges)
        imglist.Images.Add(My.Resources.Rpt_CapitalAllowance)
        imglist.Images.Add(My.Resources.Rpt_QualifyingAndNon)

        imglist.Images.Add(My.Resources.Rpt_FinanceLeaseCreditor)
        imglist.Images.Add(My.Resources.Rpt_DeferredTaxationSum)
        imglist.Images.Add(My.Resources.Rpt_TaxationSummary)
        imglist.Images.Add(My.Resources.Rpt_EquityMovement)

        imglist.Images.Add(My.Resources.Trx_Sec108TaxCredit)

        imglist.Images.Add(My.Resources.M_ComputationDepreciation)
        imglist.Images.Add(My.Resources.M_UserUtility)

        imglist.Images.Add(My.Resources.Trx_IndustrialAdjustmentAllowance_Deductible)
        imglist.Images.Add(My.Resources.Trx_InvestmentTaxAllowance_Deductible)
        imglist.Images.Add(My.Resources.Trx_ReinvestmentAllowance_Deductible)
        imglist.Images.Add(My.Resources.T_GenerateTemplate)

        imglist.Images.Add(My.Resources.T_CapitalAllowanceDetail)
        imglist.Images.Add(My.Resources.T_ImportQualifyingAndNon)
        imglist.Images.Add(My.Resources.M_LoginTool)

        imglist.Images.Add(My.Resources.Batch)

        'ADD COA
        imglist.Images.Add(My.Resources.COA_2)
        imglist.Images.Add(My.Resources.COA_3)
        imglist.Images.Add(My.Resources.COA_4)

        'ADD INDUSTRY CONFIG
        imglist.Images.Add(My.Resources.industry_config_48)

        'ADD SUBCATEGORY
        imglist.Images.Add(My.Resources.SubCategory)

        'ADD REGIONSUBGROUP
        imglist.Images.Add(My.Resources.RegionSubGroup)

        'ADD MECHTABLE and MECHNORM
        imglist.Images.Add(My.Resources.IS_Sophisticpercentage_sign_48)
        'ADD REPORT
        imglist.Images.Add(My.Resources.Report)
        'ADD MECHNORMAT
        imglist.Images.Add(My.Resources.gear_config_48)


        'AR
        imglist.Images.Add(My.Resources.FormatExcelTool)
        imglist.Images.Add(My.Resources.BatchDelete)

        ' H is the Position of the image in the Image List. This is what you would return
        Dim H As Integer


        ' Several codes can share one Case, usually an older code and its matching screen.
        ' Example: "Trx_AR_Disposal" matches the Trx_BalancingAllowanceCharges case, gets 13, and
        ' so shows the fourteenth image added above.
        Select Case sCode

            ' FinDefTax
            ' Code          Description                 Tab            Form
            ' -------------------------------------------------------------------
            'M_CompanyProfile M_CompanyProfile          Basic Data      M_CompanyProfile
            Case "M_CompanyProfile", "M_AR_Profile"
                H = 0

                'M_AuditTeam   M_AuditTeam               Basic Data      M_AuditTeam
            Case "M_AuditTeam"
                H = 1
                'M_Period      M_Period                  Basic Data      M_Period
            Case "M_Period"
                H = 2
                'M_ReportReferenceNo M_ReportReferenceNo    Basic Data      Rpt_ReportReferenceNo
            Case "M_ReportReferenceNo"
                H = 3

                'M_TaxRate     M_TaxRate                   Basic Data      M_TaxRate
            Case "M_TaxRate"
                H = 4

                'M_CapitalAllowance M_CapitalAllowance     Basic Data      M_CapitalAllowance
            Case "M_CapitalAllowance"
                H = 5
                'M_UserGroup   User-Defined Group         User Account   M_UserGroup
            Case "M_UserGroup"
                H = 6
                'M_User        User Account               User Account   M_User
            Case "M_User"
                H = 7
                'M_GroupAccess Grant Access             User Account   M_GroupAccess
            Case "M_GroupAccess"
                H = 8

            Case "M_UserUtility"
                H = 49

                'M_MainCategory M_MainCategory            Basic Data      M_MainCategory
            Case "M_MainCategory"
                H = 9
                'M_SubCategory M_MainCategory             Basic Data      M_MainCategory
            Case "M_SubCategory"
                H = 10
                'M_QualifyingAndNon M_QualifyingAndNon      Basic Data      M_QualifyingAndNon
            Case "M_QualifyingAndNon", "Trx_AR_Entry"
                H = 11
                'M_Transfer M_Transfer                   Basic Data      M_Transfer
            Case "M_Transfer", "Trx_AR_Transfer"
                H = 12
                'Trx_BalancingAllowanceCharges               Transaction     Trx_BalancingAllowanceCharges
            Case "Trx_BalancingAllowanceCharges", "Trx_AR_Disposal"
                H = 13
            Case "M_FinanceLeaseCreditor", "Trx_AR_FLEntry"
                H = 14
                'Trx_RepaymentSettlement                    Transaction     Trx_RepaymentSettlement
            Case "Trx_RepaymentSettlement", "Trx_AR_FLPayment_Entry"
                H = 15

                'Trx_ProfitLossBeforeTax                    Transaction     Trx_ProfitLossBeforeTax
            Case "Trx_ProfitLossBeforeTax", "Trx_AR_PLBeforeTax"
                H = 16

                'Trx_NonDeductibleExpensesPD                Transaction     Trx_NonDeductibleExpensesPD
            Case "Trx_NonDeductibleExpensesPD", "Trx_AR_NonDeductExpensesPD"
                H = 17

                'Trx_DoubleDeductNonTax                     Transaction     Trx_DoubleDeductNonTax
            Case "Trx_DoubleDeductNonTax", "Trx_AR_DoubleDeductNonTaxPD"
                H = 18
                'Trx_NonBusinessIncome                     Transaction     Trx_NonBusinessIncome
            Case "Trx_NonBusinessIncome", "Trx_AR_NonBusinessIncome"
                H = 19
                'Trx_NonDeductibleExpensesTD                Transaction     Trx_NonDeductibleExpensesTD
            Case "Trx_NonDeductibleExpensesTD", "Trx_AR_NonDeductExpensesTD"
                H = 20
                'Trx_DeferredIncome                     Transaction     Trx_DeferredIncome
            Case "Trx_DeferredIncome", "Trx_AR_DeferredIncomeTD"
                H = 21
                'Trx_ExpendituresUnrealisedGain        Transaction     Trx_ExpendituresUnrealisedGain
            Case "Trx_ExpendituresUnrealisedGain", "Trx_AR_ExpenditureUnrealizedGain"
                H = 22
                'Trx_IndustrialAdjustmentAllowance         Transaction     Trx_IndustrialAdjustmentAllowance
            Case "Trx_IndustrialAdjustmentAllowance", "Trx_AR_IndustrialAdjustmentAllowance"
                H = 23
                'Trx_InvestmentTaxAllowance           Transaction     Trx_InvestmentTaxAllowance
            Case "Trx_InvestmentTaxAllowance", "Trx_AR_InvestmentTaxAllowance"
                H = 24
                'Trx_ReinvestmentAllowance Transaction Trx_ReinvestmentAllowance
            Case "Trx_ReinvestmentAllowance", "Trx_AR_ReinvestmentAllowance"
                H = 25
                'Trx_CapitalAllowanceDetail             Transaction     Trx_CapitalAllowanceDetail
            Case "Trx_CapitalAllowanceDetail"
                H = 26
                'Trx_CapitalAllowanceSum                    Transaction     Trx_CapitalAllowanceSum
            Case "Trx_CapitalAllowanceSum", "Trx_AR_UtilisationCA"
                ' 28 is Trx_CapitalAllowanceSum's image; Trx_TaxWrittenDown below gets 27, because
                ' the Add order puts TaxWrittenDown first.
                H = 28
                'Trx_TaxWrittenDown                         Transaction     Trx_TaxWrittenDown
            Case "Trx_TaxWrittenDown"
                H = 27
            Case "Trx_GroupRelief", "Trx_AR_GroupRelief"
                H = 29
                'Trx_BusinessLosses                         Transaction     Trx_BusinessLosses
            Case "Trx_BusinessLosses", "Trx_AR_BusinessLoss"
                H = 30
                'Trx_CurrentTaxLiabilities Transaction Trx_CurrentTaxLiabilities
            Case "Trx_CurrentTaxLiabilities", "Trx_AR_CurrentTax_LiabilitiesAsset_Open"
                H = 31

                'Trx_PaymentRecoveryTax                     Transaction     Trx_PaymentRecoveryTax
            Case "Trx_PaymentRecoveryTax", "Trx_AR_PaymentCurrentTax"
                H = 32
                'Trx_UnderOverProvisionTaxation             Transaction     Trx_UnderOverProvisionTaxation
            Case "Trx_UnderOverProvisionTaxation", "Trx_AR_UnderOverProvCurrentTax"
                H = 33
                'Trx_DeferredTaxLiabilities            Transaction     Trx_DeferredTaxLiabilities
            Case "Trx_DeferredTaxLiabilities"
                H = 34
                'Trx_EquityComponent                        Transaction     Trx_EquityComponent
            Case "Trx_EquityComponent", "Trx_AR_EquityComponent"
                H = 35
            Case "Trx_DefferedTaxAssets", "Trx_AR_DefferedTaxAssetsNotRecog"
                H = 36
                'Trx_UnderOverProvision                     Transaction     Trx_UnderOverProvision
            Case "Trx_UnderOverProvision", "Trx_AR_UnderOverProvDeferTax"
                H = 37
                'Rpt_ChargeableIncome                       Report          Rpt_ChargeableIncome
            Case "Rpt_ChargeableIncome", "Rpt_AR_ChargeableIncome"
                H = 38
                'Rpt_Schedule0                             Report          Rpt_Schedule0
            Case "Rpt_Schedule0", "Rpt_AR_Schedule0"
                H = 39
                'Rpt_BalancingAllowanceCharges              Report          Rpt_BalancingAllowanceCharges
            Case "Rpt_BalancingAllowanceCharges", "Rpt_AR_BalancingAllowanceCharges"
                H = 40
                'Rpt_CapitalAllowance                       Report          Rpt_CapitalAllowance
            Case "Rpt_CapitalAllowance", "Rpt_AR_CapitalAllowance"
                H = 41
                'Rpt_QualifyingAndNon                       Report          Rpt_QualifyingAndNon
            Case "Rpt_QualifyingAndNon", "Rpt_AR_QualifyingAndNon"
                H = 42

            Case "Rpt_FinanceLeaseCreditor", "Rpt_AR_FinanceLeaseCreditor"
                H = 43

                'Rpt_DeferredTaxationSum                    Report          Rpt_DeferredTaxationSum
            Case "Rpt_DeferredTaxationSum", "Rpt_AR_DeferredTaxationSum"
                H = 44
                'Rpt_TaxationSummary                        Report          Rpt_TaxationSummary
            Case "Rpt_TaxationSummary", "Rpt_AR_TaxationSummary"
                H = 45
                'Rpt_EquityMovement                         Report          Rpt_EquityMovement
            Case "Rpt_EquityMovement", "Rpt_AR_EquityMovement"
                H = 46

                'Trx_Sec108TaxCredit                        Transaction     Trx_Sec108TaxCredit
            Case "Trx_Sec108TaxCredit"
                H = 47
                'Rpt_CapitalAllowanceSum                        Transaction     Trx_Sec108TaxCredit
            Case "Rpt_CapitalAllowanceSum"
                ' Reuses the Trx_CapitalAllowanceSum image at 28; W_WorkFlow below does the same.
                H = 28

                'Trx_DeferredIncome                     Transaction     Trx_DeferredIncome
            Case "Rpt_DeferredIncome"
                ' The report codes from here to Rpt_ExpendituresUnrealisedGain reuse the images of
                ' their transaction screens, for example 21 for the deferred income image.
                H = 21

            Case "Rpt_IndustrialAdjustmentAllowanceSummary"
                H = 23

            Case "Rpt_InvestmentTaxAllowanceSummary"
                H = 24

            Case "Rpt_NonBusinessIncome"
                H = 19
            Case "Rpt_NonDeductibleExpensesTD"
                H = 20

            Case "Rpt_ReinvestmentAllowanceSummary"
                H = 25


            Case "Rpt_Section108"
                H = 47

            Case "Rpt_CurrentTaxationLiabilities", "Rpt_AR_CurrentTaxationLiabilities"
                H = 31

            Case "Rpt_ExpendituresUnrealisedGain"
                H = 22

                'New Computes Depreciation Added 
            Case "M_ComputationDepreciation", "Trx_AR_ComputeDepn"
                ' 48 is the M_ComputationDepreciation image, added just before M_UserUtility at
                ' 49.
                H = 48
            Case "W_WorkFlow"
                H = 28
                'Add Deductible
            Case "Trx_IndustrialAdjustmentAllowance_Deductible", "Trx_AR_IndustrialAdjAllowance_Deduct"
                H = 50
            Case "Trx_InvestmentTaxAllowance_Deductible", "Trx_AR_InvestmentTaxAllowance_Deduct"
                H = 51
            Case "Trx_ReinvestmentAllowance_Deductible", "Trx_AR_ReinvestmentAllowance_Deduct"
                H = 52
            Case "T_GenerateTemplate"
                H = 53

            Case "T_CapitalAllowanceDetail", "Trx_AR_CAEntry"
                H = 54

            Case "T_ImportQualifyingAndNon"
                H = 55

            ' The three deductible summary reports reuse the deductible transaction images 50, 51
            ' and 52, in a different Case order from their Add order.
            Case "Rpt_IndustrialAdjustmentAllowanceDeductibleSummary"
                H = 50

            Case "Rpt_ReinvestmentAllowanceDeductibleSummary"
                H = 52

            Case "Rpt_InvestmentTaxAllowanceDeductibleSummary"
                H = 51

                'User Login
            Case "M_UserLoginTool"
                H = 56

            ' All four automation codes share image 57, the Batch image.
            Case "T_AR_Automation_AREntry", "T_AR_Automation_ARItem", "T_AR_Automation_Mapping", "T_AR_Automation_TBImport"
                H = 57
            Case "M_AR_AssetType"
                H = 58
            Case "M_AR_MainCategory"
                H = 59
            Case "M_AR_SubCategory"
                H = 60
            Case "M_AR_CAItem", "M_AR_AssetRegister"
                H = 61
            Case "M_AR_Department"
                H = 62
            Case "M_AR_Location"
                H = 63
            Case "M_AR_CAClass"
                H = 64


            ' Every code in this list shares image 65, the Report image.
            Case "Rpt_AR_AdditionAdjET", "Rpt_AR_DepnETReport", "Rpt_AR_TransferCA", "Rpt_AR_J2StatutoryIncET", "Rpt_AR_JStatutoryIncET", "Rpt_JStatutoryIncET", "Rpt_AR_NonBizIncET", "Rpt_NonBizIncET", "Rpt_Reports_AuditTrial_GroupFile", "Rpt_Reports_AuditTrial", "Rpt_AR_QualiNetCarryingET", "Rpt_AR_FLDispET"
                H = 65

            Case "M_AR_AccCode"
                H = 66
            Case "T_AR_FormatTB"
                H = 67
            Case "T_AR_BatchDeleteAssetRegister", "T_AR_BatchDeleteCAItem"
                H = 68

            Case Else
                ' Any code not listed above shows the same icon as M_CompanyProfile.
                H = 0
        End Select

        ' Assigning to the function name sets the value the function returns.
        selectIcon = H

    End Function
    ''' <summary>
    ''' The body is empty, so it returns False, the Boolean default; the menu's work is done by the
    ''' methods above.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
        'Purpose:   delete record from table
        'Input:     none
        'Output:    true / false

    End Function

    ''' <summary>
    ''' The body is empty, so it returns False.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' The body is empty, so it returns Nothing for the DataSet.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    ''' <summary>
    ''' The body is empty, so it returns False.
    ''' </summary>
    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    ''' <summary>
    ''' The body is empty, so it returns False.
    ''' </summary>
    Public Overrides Function gf_Validate() As Boolean

    End Function


End Class
