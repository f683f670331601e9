' About dialog that fills its caption and labels from the application's assembly information when
' it loads, then appends license details read from the shared myLicenseStructure. For a trial
' license it shows a link that opens the registration form and hides the about box.
Imports System.Reflection

Public NotInheritable Class m_AboutBox


    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' When the title attribute is empty, the caption falls back to the assembly name without
        ' its extension.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = "License to : " + myLicenseStructure.RegisterUser + vbCrLf
        ' A trial license shows a fixed placeholder and the registration link. Otherwise the
        ' product number is the activation key and the unique value, joined by " - ".
        If myLicenseStructure.TrialVersion = True Then
            Me.TextBoxDescription.Text = Me.TextBoxDescription.Text + "Your Product Number : " + "EVALUATION DEMO COPY" + vbCrLf
            Me.LinkLabel1.Visible = True
        Else
            Me.TextBoxDescription.Text = Me.TextBoxDescription.Text + "Your Product Number : " + myLicenseStructure.ActivationKey + " - " + myLicenseStructure.RegisterUnique + vbCrLf
            Me.LinkLabel1.Visible = False
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim myregForm As New m_RegisterUser
        ' The registration form gets this form's ParentForm as its MDI parent. The about box is
        ' then hidden rather than closed.
        myregForm.MdiParent = Me.ParentForm
        myregForm.Show()
        Me.Hide()

    End Sub
End Class
