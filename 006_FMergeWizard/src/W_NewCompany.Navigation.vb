' Drives a multi-page new-company wizard inside one form, where each page is a group box. The Next
' and Back click handlers switch pages by hiding every group box through WizardInvisible and then
' showing one target that fills the form. Leaving the company, period, previous tax rate and
' server pages requires pclsNewCompanyWizard.gf_Validate to return True for that page's key, while
' going Back never validates. The constructor stores the connection, user group and user name on
' pclsNewCompanyWizard, and the form passes itself to that object to initialise, validate and
' save. Smaller handlers keep dependent fields in step: period dates, server credential boxes,
' copied text fields and the select-all checkboxes of two grids.
Partial Public Class W_NewCompany
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' One helper instance per form, created with it. The constructor fills it, and every later gf_
    ''' call in this class goes through it.
    ''' </summary>
    Private pclsNewCompanyWizard As New clsNewCompanyWizard
#End Region

#Region "New Constructor"
    Public Sub New(ByVal clsConnc As Object, ByVal UserGroup As String, ByRef UserName As String)

        ' This call is required by the Win Form Designer.
        InitializeComponent()

        ' These are set in the constructor, so they are already in place when the Load handler
        ' calls gf_IntializeForm. UserName is passed ByRef but is only read here.
        pclsNewCompanyWizard.clsConnection = clsConnc
        pclsNewCompanyWizard.UserGroup = UserGroup
        pclsNewCompanyWizard.UserName = UserName


    End Sub

#End Region

#Region "New Company Wizard Loading"
    Private Sub W_NewCompany_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset to False on every load of the form.
        bSkipAllSubCategory = False
        pclsNewCompanyWizard.gf_IntializeForm(Me)
        ' Hiding every page after initialisation means the form always opens on the welcome page,
        ' whatever group boxes were visible before.
        WizardInvisible()
        With grpbWelcome
            .Visible = True
            .Dock = DockStyle.Fill
            .BackColor = Color.Transparent
        End With
    End Sub
#End Region
    '----------------------------------------------------------------------------
    'WIZARD NEXT SETTING
    '----------------------------------------------------------------------------
#Region "Next Button in Wizard Page"
    ''' <summary>
    ''' Dispatch is by the sender's Name string through late binding. Renaming a button means
    ''' updating both its Handles entry and its Case string. Otherwise the click matches no Case and
    ''' does nothing.
    ''' </summary>
    Private Sub WizardNextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnWelcomeNext.Click, btnCompanyInfoNext.Click, btnYesDefPeriodNext.Click, btnPrevTaxRateNext.Click _
    , btnTaxRateNext.Click, btnTaxIncentiveNext.Click, btnNonDeductPDNext.Click, btnNonDeductTDNext.Click _
    , btnDeferredIncomeNext.Click, btnDoubleNonTaxNext.Click, btnDeferredExpenditureNext.Click _
    , btnNonBusinessIncomeNext.Click, btnProgressNext.Click, btnServerNext.Click, btnFinish.Click

        Select Case sender.name

            Case "btnWelcomeNext"
                ' Go on page for Group of Buttons for page welcome -> rest false except page company info visibility true
                WizardInvisible()
                With grpbCompanyInfo
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnCompanyInfoNext"
                ' If validation fails, nothing is hidden and the current page stays on screen.
                If pclsNewCompanyWizard.gf_Validate(Me, "Company") = True Then 'mandatory
                    'Go to the group of components (Buttons for Page A -> then rest = false execpt page Yes default period behavior set true.)
                    WizardInvisible()
                    With grpbYesDefPeriod
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                End If

            Case "btnYesDefPeriodNext"

                If pclsNewCompanyWizard.gf_Validate(Me, "Period") = True Then
                    WizardInvisible()
                    With grpbPrevTaxRate
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                    ' The current start date is re-derived as the day after the previous end each
                    ' time this page is left. This overwrites any edit to it. The current end date
                    ' is not recalculated here.
                    dtpCurrentStartDate.Value = DateAdd(DateInterval.Day, 1, dtpPrevEndDate.Value)
                End If

            Case "btnPrevTaxRateNext"
                If pclsNewCompanyWizard.gf_Validate(Me, "PrvTaxRate") = True Then
                    WizardInvisible()
                    With grpbNonDeductPDTemplate
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                End If

            ' Neither the tax rate nor the tax incentive page is shown by any Next or Back case
            ' here, so their buttons leave the form unchanged.
            Case "btnTaxRateNext"
                Exit Sub

            Case "btnTaxIncentiveNext"
                Exit Sub

            ' From this page through the non-business income page, Next advances without calling
            ' gf_Validate.
            Case "btnNonDeductPDNext"
                WizardInvisible()
                With grpbNonDeductTDTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnNonDeductTDNext"
                WizardInvisible()
                With grpbDeferredIncomeTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDeferredIncomeNext"
                WizardInvisible()
                With grpbDoubleNonTaxTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDoubleNonTaxNext"
                WizardInvisible()
                With grpbDeferredExpenditureTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDeferredExpenditureNext"
                WizardInvisible()
                With grpbNonBusinessIncomeTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnNonBusinessIncomeNext"


                ' Every page is hidden before branching, so exactly one of the server or progress
                ' pages ends up visible.
                WizardInvisible()
                ' When get_serverInfo returns False, the server page is shown so its fields can be
                ' filled in and validated. Otherwise the save starts at once.
                If pclsNewCompanyWizard.get_serverInfo() = False Then
                    With grpbServer
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                        .Refresh()
                    End With
                Else
                    With grpbProgress
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                        ' Refresh repaints the progress page synchronously, so it is on screen
                        ' before gf_SaveRecord runs on the same UI thread.
                        .Refresh()
                    End With

                    ' On this path the save follows directly. On the server path it runs only
                    ' after the "ServerInfo" validation passes.
                    pclsNewCompanyWizard.gf_SaveRecord(Me)
                End If

            Case "btnServerNext"
                If pclsNewCompanyWizard.gf_Validate(Me, "ServerInfo") = True Then
                    WizardInvisible()
                    With grpbProgress
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                        .Refresh()
                    End With

                    pclsNewCompanyWizard.gf_SaveRecord(Me)
                End If

            ' This handler moves to the finish page without checking any result of gf_SaveRecord.
            Case "btnProgressNext"
                WizardInvisible()
                With grpbFinish
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnFinish"
                Me.Close()

        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Each Back case shows the page that the matching Next case came from. No validation is done,
    ''' and entered values remain in the controls because pages are only hidden.
    ''' </summary>
    Private Sub WizardBackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles btnWelcomeCancel.Click, btnCompanyInfoBack.Click, btnYesDefPeriodBack.Click, _
    btnPrevTaxRateBack.Click, btnNonDeductPDBack.Click, btnNonDeductTDBack.Click, btnDeferredIncomeBack.Click, btnDoubleNonTaxBack.Click, btnDeferredExpenditureback.Click _
    , btnNonBusinessIncomeBack.Click, btnProgressBack.Click, btnServerBack.Click, btnTaxRateBack.Click, btnTaxIncentiveBack.Click

        Select Case sender.name

            ' On the welcome page, Cancel takes the place of Back and closes the wizard.
            Case "btnWelcomeCancel"
                Me.Close()

            Case "btnCompanyInfoBack"
                WizardInvisible()
                With grpbWelcome
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnYesDefPeriodBack"
                WizardInvisible()
                With grpbCompanyInfo
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnPrevTaxRateBack"
                WizardInvisible()
                With grpbYesDefPeriod
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnTaxRateBack"
                Exit Sub

            Case "btnTaxIncentiveBack"
                Exit Sub


            Case "btnNonDeductPDBack"
                WizardInvisible()
                With grpbPrevTaxRate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnNonDeductTDBack"
                WizardInvisible()
                With grpbNonDeductPDTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDeferredIncomeBack"
                WizardInvisible()
                With grpbNonDeductTDTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDoubleNonTaxBack"
                WizardInvisible()
                With grpbDeferredIncomeTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDeferredExpenditureback"
                WizardInvisible()
                With grpbDoubleNonTaxTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnNonBusinessIncomeBack"
                WizardInvisible()
                With grpbDeferredExpenditureTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnServerBack"
                WizardInvisible()
                With grpbNonBusinessIncomeTemplate
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnProgressBack"
                WizardInvisible()
                ' This mirrors the forward branch: get_serverInfo is called again, and its current
                ' result decides whether Back returns to the server page or skips it.
                If pclsNewCompanyWizard.get_serverInfo() = False Then
                    With grpbServer
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                Else
                    With grpbNonBusinessIncomeTemplate
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Hides all 15 page group boxes. Any new page must be added here, or it can stay visible
    ''' alongside the next page docked to fill the form.
    ''' </summary>
    Private Sub WizardInvisible()
        grpbWelcome.Visible = False
        grpbCompanyInfo.Visible = False
        grpbYesDefPeriod.Visible = False
        grpbNonDeductPDTemplate.Visible = False
        grpbProgress.Visible = False
        grpbFinish.Visible = False
        grpbPrevTaxRate.Visible = False
        grpbTaxRate.Visible = False
        grpbTaxIncentive.Visible = False
        grpbNonDeductTDTemplate.Visible = False
        grpbDeferredIncomeTemplate.Visible = False
        grpbDoubleNonTaxTemplate.Visible = False
        grpbDeferredExpenditureTemplate.Visible = False
        grpbNonBusinessIncomeTemplate.Visible = False
        grpbServer.Visible = False
    End Sub

    ''' <summary>
    ''' Runs only after the field has passed validation on losing focus. It overwrites the paired
    ''' box with the same text, so the two always match afterwards.
    ''' </summary>
    Private Sub Field_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrevToCI.Validated, txtToCI.Validated
        Select Case sender.name
            Case "txtToCI"
                txtAboveCI.Text = txtToCI.Text

            Case "txtPrevToCI"
                txtPrevAboveCI.Text = txtPrevToCI.Text

        End Select
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. The second If overrides the first, so the three
    ''' server boxes end up enabled exactly when rbtnNetwork is checked, and disabled when neither
    ''' is checked.
    ''' </summary>
    Private Sub rbtnLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnNetwork.CheckedChanged, rbtnLocal.CheckedChanged


        If rbtnLocal.Checked = True Then
            txtServerName.Enabled = False
            txtServerUserId.Enabled = False
            txtServerPassword.Enabled = False

        Else
            txtServerName.Enabled = True
            txtServerUserId.Enabled = True
            txtServerPassword.Enabled = True
        End If
        If rbtnNetwork.Checked Then
            txtServerName.Enabled = True
            txtServerUserId.Enabled = True
            txtServerPassword.Enabled = True
        Else
            txtServerName.Enabled = False
            txtServerUserId.Enabled = False
            txtServerPassword.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Each change to the previous period's end recalculates the whole current period. The start is
    ''' the next day, and the end is the day before the same day one year on. If the previous period
    ''' ended on the last day of a month, the current one runs from the 1st of the following month
    ''' to the last day of the month before it a year later.
    ''' </summary>
    Private Sub dtpPrevEndDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpPrevEndDate.ValueChanged
        dtpCurrentStartDate.Value = DateAdd(DateInterval.Day, 1, dtpPrevEndDate.Value)
        ' This first moves one year ahead of the new start date.
        dtpCurrentEndDate.Value = DateAdd(DateInterval.Year, 1, dtpCurrentStartDate.Value)
        ' It then steps back one day, so the period covers exactly one year and does not overlap
        ' the next.
        dtpCurrentEndDate.Value = DateAdd(DateInterval.Day, -1, dtpCurrentEndDate.Value)

    End Sub

#Region " Section Tax Treatment "

    ''' <summary>
    ''' Sets column index 4 of every row to the checkbox's state, overwriting any per-row choice.
    ''' Unchecking clears all rows rather than restoring earlier values.
    ''' </summary>
    Private Sub ChkNonDedExpPD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNonDedExpPD.CheckedChanged
        Dim i As Integer
        With dgvNonDeductPD
            If ChkNonDedExpPD.Checked = True Then
                ' With an empty grid, the loop is skipped and nothing changes.
                If dgvNonDeductPD.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Cells(4).Value = True
                    Next
                End If
            Else
                If dgvNonDeductPD.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Cells(4).Value = False
                    Next
                End If
            End If
        End With
    End Sub


#End Region

#Region " Section Timing Difference "
    ''' <summary>
    ''' Same select-all behaviour as the tax treatment grid, applied to column index 4 of
    ''' dgvNonDeductTD.
    ''' </summary>
    Private Sub ChkNonDedExpTD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNonDedExpTD.CheckedChanged
        Dim i As Integer
        With dgvNonDeductTD
            If ChkNonDedExpTD.Checked = True Then
                If dgvNonDeductTD.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Cells(4).Value = True
                    Next
                End If
            Else
                ' Unchecking sets every row to False. An empty grid is left untouched.
                If dgvNonDeductTD.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Cells(4).Value = False
                    Next
                End If
            End If
        End With
    End Sub
#End Region

End Class
