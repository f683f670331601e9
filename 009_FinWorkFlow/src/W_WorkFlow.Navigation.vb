' Runs a step-by-step wizard in which one group box at a time fills the form, in this order:
' welcome, main category, subcategory, Q and NQ, transfer, progress, disposal, finish. All forward
' buttons share one handler. It checks permissions or validates the current step through
' pclsWorkFlow before switching panels. All back buttons share another handler that only switches
' panels. The constructor hands the connection, user name and context values to pclsWorkFlow and
' to form state, and the permission checks and period handling read those values later. The record
' is saved only when leaving the transfer step, and only after the save permission check and step
' validation both pass.
Partial Public Class W_WorkFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created with the form, so the constructor can set its connection and user name before Load
    ''' and the click handlers use it.
    ''' </summary>
    Private pclsWorkFlow As New clsWorkFlow

    ''' <summary>
    ''' Every navigation path calls this before making exactly one panel visible. A new step panel
    ''' must also be hidden here, or it will stay shown alongside the others.
    ''' </summary>
    Private Sub WizardInvisible()
        grpbWelcome.Visible = False
        grpbMainCat.Visible = False
        grpbSubCat.Visible = False
        grpbQandNQ.Visible = False
        grpbTransfer.Visible = False
        grpbProgress.Visible = False
        grpbDisposal.Visible = False
        grpbFinish.Visible = False
    End Sub

    Private Sub W_WorkFlow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before the welcome panel is made visible, so anything it sets on the form is in
        ' place when the first step appears.
        pclsWorkFlow.gf_IntializeForm(Me)

        WizardInvisible()
        With grpbWelcome
            .Visible = True
            .Dock = DockStyle.Fill
            .BackColor = Color.Transparent
        End With

    End Sub

    Private Sub W_WorkFlow_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The view permission is checked in Shown, after Load has already built the welcome panel.
        ' If the check fails, the form closes as soon as it first appears.
        If pclsWorkFlow.gf_ValidateAllowViewForm("SingleSetupTranx", UserGroupId) = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub WizardNextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles btnWelcomeNext.Click, btnMainCatNext.Click, btnSubCatNext.Click, _
               btnQandNQNext.Click, btnTransferNext.Click, btnDisposalNext.Click, btnProgressNext.Click, btnFinish.Click

        ' Dispatches on the clicked button's Name through late binding on sender. Renaming a
        ' button in the designer silently drops its branch.
        Select Case sender.Name

            Case "btnWelcomeNext"
                ' Leaving the welcome step needs process permission, not field validation. If the
                ' check is denied, the welcome panel stays visible.
                If pclsWorkFlow.gf_ValidateAllowProcessForm("SingleSetupTranx", UserGroupId) = False Then Exit Sub
                WizardInvisible()
                With grpbMainCat

                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With
                txtMainCat.Focus()

            Case "btnMainCatNext"
                ' gf_Validate is given a step key. Only a True result moves forward; otherwise the
                ' current panel stays.
                If pclsWorkFlow.gf_Validate(Me, "MainCat") = True Then
                    WizardInvisible()
                    With grpbSubCat
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                    txtSubCat.Focus()
                End If

            Case "btnSubCatNext"
                If pclsWorkFlow.gf_Validate(Me, "SubCat") = True Then
                    WizardInvisible()
                    With grpbQandNQ
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                    txtTotalHA_AC.Focus()
                End If
            Case "btnQandNQNext"
                If pclsWorkFlow.gf_Validate(Me, "QandNQ") = True Then
                    WizardInvisible()
                    With grpbTransfer
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                    txtTotalTransfer.Focus()
                End If
            Case "btnTransferNext"
                ' Save permission is checked before validation, so a user without it stays on the
                ' transfer step even when the input is valid.
                If pclsWorkFlow.gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId) = False Then Exit Sub
                If pclsWorkFlow.gf_Validate(Me, "Transfer") = True Then
                    WizardInvisible()
                    With grpbProgress
                        .Visible = True
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                    End With
                    ' The progress panel is already visible when the save runs. Going back from
                    ' progress and forward again repeats validation and calls gf_SaveRecord again.
                    pclsWorkFlow.gf_SaveRecord(Me)
                End If


            ' The steps after the save do no checks and only switch panels.
            Case "btnProgressNext"
                WizardInvisible()
                With grpbDisposal
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With
            Case "btnDisposalNext"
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

    Private Sub WizardBackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles btnWelcomeCancel.Click, btnMainCatBack.Click, btnSubCatBack.Click, _
               btnQandNQBack.Click, btnTransferBack.Click, btnProgressBack.Click, btnDisposalBack.Click


        ' Back buttons reverse the forward order without validating or saving. The welcome cancel
        ' button closes the form instead. The finish panel has no back case.
        Select Case sender.name
            Case "btnWelcomeCancel"
                Me.Close()

            Case "btnMainCatBack"
                WizardInvisible()
                With grpbWelcome
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnSubCatBack"

                WizardInvisible()
                With grpbMainCat
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnQandNQBack"

                WizardInvisible()
                With grpbSubCat
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnTransferBack"

                WizardInvisible()
                With grpbQandNQ
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnProgressBack"

                WizardInvisible()
                With grpbTransfer
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

            Case "btnDisposalBack"

                WizardInvisible()
                With grpbProgress
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

        End Select

    End Sub

    ''' <summary>
    ''' fMWorkFlow becomes the form that the disposal button opens. clsConnc and UserName go to the
    ''' helper. The other values are stored for permission checks and period handling.
    ''' </summary>
    Public Sub New(ByVal clsConnc As Object, ByRef fMWorkFlow As Object, _
                   ByRef gCompID As Integer, ByRef gCYear As Integer, ByRef gTYType As String, ByRef UserTempGroupId As Integer, ByRef UserName As String)
        InitializeComponent()
        fWorkFlow = fMWorkFlow
        pclsWorkFlow.clsConnection = clsConnc
        gCompanyID = gCompID
        gCurrentYear = gCYear
        gTransactionYearType = gTYType
        UserGroupId = UserTempGroupId
        pclsWorkFlow.UserName = UserName
    End Sub

    Private Sub btnDisposal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisposal.Click
        ' Centers and opens the passed-in form modally on each click, so this wizard waits until
        ' that form closes.
        fWorkFlow.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        fWorkFlow.ShowDialog()
    End Sub

    Private Sub text_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQA_AC.Validated, txtQA_DEP.Validated

        ' Runs when either box is validated, and both boxes are checked whichever one raised the
        ' event. A negative number is flipped to positive, so -12.5 becomes 12.5, while zero and
        ' positive values are left as typed.
        If clsWorkFlow.IsDBNumberNull(txtQA_AC.Text) < 0 Then
            txtQA_AC.Text = clsWorkFlow.IsDBNumberNull(txtQA_AC.Text) * -1
        End If

        If clsWorkFlow.IsDBNumberNull(txtQA_DEP.Text) < 0 Then
            txtQA_DEP.Text = clsWorkFlow.IsDBNumberNull(txtQA_DEP.Text) * -1
        End If

    End Sub

    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.TextChanged
        If sender.Equals(cmbPeriod) Then
            ' For any transaction year type other than "YEAR", the historical adjustment period is
            ' checked first. The data lock check runs in both branches.
            If gTransactionYearType <> "YEAR" Then
                pclsWorkFlow.gf_CheckHistoricalAdjPeriod(Me)
                pclsWorkFlow.gf_CheckHisAdjDataLock(Me)
            Else
                pclsWorkFlow.gf_CheckHisAdjDataLock(Me)
            End If
        End If

    End Sub


End Class
