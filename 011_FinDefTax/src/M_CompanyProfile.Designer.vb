<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_CompanyProfile
    Inherits FinDefTax.bsFormSingle

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.lblCompanyNo = New System.Windows.Forms.Label
        Me.txtCompanyNo = New System.Windows.Forms.TextBox
        Me.lblCurrentYear = New System.Windows.Forms.Label
        Me.txtCurrentYear = New System.Windows.Forms.TextBox
        Me.lblAuditFile = New System.Windows.Forms.Label
        Me.txtAuditFile = New System.Windows.Forms.TextBox
        Me.lblFinancialController = New System.Windows.Forms.Label
        Me.txtFinancialController = New System.Windows.Forms.TextBox
        Me.lblAccountantInCharge = New System.Windows.Forms.Label
        Me.txtAccountantInCharge = New System.Windows.Forms.TextBox
        Me.lblAccountsExecutive = New System.Windows.Forms.Label
        Me.txtAccountsExecutive = New System.Windows.Forms.TextBox
        Me.lblAddress1 = New System.Windows.Forms.Label
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.txtAddress3 = New System.Windows.Forms.TextBox
        Me.lblTelephoneNo = New System.Windows.Forms.Label
        Me.txtTelephoneNo = New System.Windows.Forms.TextBox
        Me.lblFaxNo = New System.Windows.Forms.Label
        Me.txtFaxNo = New System.Windows.Forms.TextBox
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Controls.Add(Me.lblCompanyName)
        Me.bpnlBsForm.Controls.Add(Me.txtCompanyName)
        Me.bpnlBsForm.Controls.Add(Me.lblCompanyNo)
        Me.bpnlBsForm.Controls.Add(Me.txtCompanyNo)
        Me.bpnlBsForm.Controls.Add(Me.lblCurrentYear)
        Me.bpnlBsForm.Controls.Add(Me.txtCurrentYear)
        Me.bpnlBsForm.Controls.Add(Me.lblAuditFile)
        Me.bpnlBsForm.Controls.Add(Me.txtAuditFile)
        Me.bpnlBsForm.Controls.Add(Me.lblFinancialController)
        Me.bpnlBsForm.Controls.Add(Me.txtFinancialController)
        Me.bpnlBsForm.Controls.Add(Me.lblAccountantInCharge)
        Me.bpnlBsForm.Controls.Add(Me.txtAccountantInCharge)
        Me.bpnlBsForm.Controls.Add(Me.lblAccountsExecutive)
        Me.bpnlBsForm.Controls.Add(Me.txtAccountsExecutive)
        Me.bpnlBsForm.Controls.Add(Me.lblAddress1)
        Me.bpnlBsForm.Controls.Add(Me.txtAddress1)
        Me.bpnlBsForm.Controls.Add(Me.txtAddress2)
        Me.bpnlBsForm.Controls.Add(Me.txtAddress3)
        Me.bpnlBsForm.Controls.Add(Me.lblTelephoneNo)
        Me.bpnlBsForm.Controls.Add(Me.txtTelephoneNo)
        Me.bpnlBsForm.Controls.Add(Me.lblFaxNo)
        Me.bpnlBsForm.Controls.Add(Me.txtFaxNo)
        Me.bpnlBsForm.Size = New System.Drawing.Size(560, 401)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowExportButton = False
        Me.tlbBsForm.ShowGenerateButton = False
        Me.tlbBsForm.ShowImportButton = False
        Me.tlbBsForm.ShowPrintButton = False
        Me.tlbBsForm.ShowProcessButton = False
        Me.tlbBsForm.ShowSaveNCloseButton = True
        Me.tlbBsForm.Size = New System.Drawing.Size(560, 25)
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Location = New System.Drawing.Point(20, 48)
        Me.lblCompanyName.TabIndex = 0
        Me.lblCompanyName.Text = "Company Name"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Location = New System.Drawing.Point(160, 45)
        Me.txtCompanyName.Size = New System.Drawing.Size(360, 20)
        Me.txtCompanyName.MaxLength = 100
        Me.txtCompanyName.TabIndex = 1
        '
        'lblCompanyNo
        '
        Me.lblCompanyNo.Name = "lblCompanyNo"
        Me.lblCompanyNo.AutoSize = True
        Me.lblCompanyNo.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyNo.Location = New System.Drawing.Point(20, 76)
        Me.lblCompanyNo.TabIndex = 2
        Me.lblCompanyNo.Text = "Company No."
        '
        'txtCompanyNo
        '
        Me.txtCompanyNo.Name = "txtCompanyNo"
        Me.txtCompanyNo.Location = New System.Drawing.Point(160, 73)
        Me.txtCompanyNo.Size = New System.Drawing.Size(360, 20)
        Me.txtCompanyNo.MaxLength = 100
        Me.txtCompanyNo.TabIndex = 3
        '
        'lblCurrentYear
        '
        Me.lblCurrentYear.Name = "lblCurrentYear"
        Me.lblCurrentYear.AutoSize = True
        Me.lblCurrentYear.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentYear.Location = New System.Drawing.Point(20, 104)
        Me.lblCurrentYear.TabIndex = 4
        Me.lblCurrentYear.Text = "Current Year"
        '
        'txtCurrentYear
        '
        Me.txtCurrentYear.Name = "txtCurrentYear"
        Me.txtCurrentYear.Location = New System.Drawing.Point(160, 101)
        Me.txtCurrentYear.Size = New System.Drawing.Size(360, 20)
        Me.txtCurrentYear.MaxLength = 20
        Me.txtCurrentYear.TabIndex = 5
        Me.txtCurrentYear.ReadOnly = True
        '
        'lblAuditFile
        '
        Me.lblAuditFile.Name = "lblAuditFile"
        Me.lblAuditFile.AutoSize = True
        Me.lblAuditFile.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditFile.Location = New System.Drawing.Point(20, 132)
        Me.lblAuditFile.TabIndex = 6
        Me.lblAuditFile.Text = "Audit File No."
        '
        'txtAuditFile
        '
        Me.txtAuditFile.Name = "txtAuditFile"
        Me.txtAuditFile.Location = New System.Drawing.Point(160, 129)
        Me.txtAuditFile.Size = New System.Drawing.Size(360, 20)
        Me.txtAuditFile.MaxLength = 50
        Me.txtAuditFile.TabIndex = 7
        '
        'lblFinancialController
        '
        Me.lblFinancialController.Name = "lblFinancialController"
        Me.lblFinancialController.AutoSize = True
        Me.lblFinancialController.BackColor = System.Drawing.Color.Transparent
        Me.lblFinancialController.Location = New System.Drawing.Point(20, 160)
        Me.lblFinancialController.TabIndex = 8
        Me.lblFinancialController.Text = "Financial Controller"
        '
        'txtFinancialController
        '
        Me.txtFinancialController.Name = "txtFinancialController"
        Me.txtFinancialController.Location = New System.Drawing.Point(160, 157)
        Me.txtFinancialController.Size = New System.Drawing.Size(360, 20)
        Me.txtFinancialController.MaxLength = 100
        Me.txtFinancialController.TabIndex = 9
        '
        'lblAccountantInCharge
        '
        Me.lblAccountantInCharge.Name = "lblAccountantInCharge"
        Me.lblAccountantInCharge.AutoSize = True
        Me.lblAccountantInCharge.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountantInCharge.Location = New System.Drawing.Point(20, 188)
        Me.lblAccountantInCharge.TabIndex = 10
        Me.lblAccountantInCharge.Text = "Accountant In Charge"
        '
        'txtAccountantInCharge
        '
        Me.txtAccountantInCharge.Name = "txtAccountantInCharge"
        Me.txtAccountantInCharge.Location = New System.Drawing.Point(160, 185)
        Me.txtAccountantInCharge.Size = New System.Drawing.Size(360, 20)
        Me.txtAccountantInCharge.MaxLength = 100
        Me.txtAccountantInCharge.TabIndex = 11
        '
        'lblAccountsExecutive
        '
        Me.lblAccountsExecutive.Name = "lblAccountsExecutive"
        Me.lblAccountsExecutive.AutoSize = True
        Me.lblAccountsExecutive.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountsExecutive.Location = New System.Drawing.Point(20, 216)
        Me.lblAccountsExecutive.TabIndex = 12
        Me.lblAccountsExecutive.Text = "Accounts Executive"
        '
        'txtAccountsExecutive
        '
        Me.txtAccountsExecutive.Name = "txtAccountsExecutive"
        Me.txtAccountsExecutive.Location = New System.Drawing.Point(160, 213)
        Me.txtAccountsExecutive.Size = New System.Drawing.Size(360, 20)
        Me.txtAccountsExecutive.MaxLength = 100
        Me.txtAccountsExecutive.TabIndex = 13
        '
        'lblAddress1
        '
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.AutoSize = True
        Me.lblAddress1.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress1.Location = New System.Drawing.Point(20, 244)
        Me.lblAddress1.TabIndex = 14
        Me.lblAddress1.Text = "Address"
        '
        'txtAddress1
        '
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Location = New System.Drawing.Point(160, 241)
        Me.txtAddress1.Size = New System.Drawing.Size(360, 20)
        Me.txtAddress1.MaxLength = 100
        Me.txtAddress1.TabIndex = 15
        '
        'txtAddress2
        '
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Location = New System.Drawing.Point(160, 269)
        Me.txtAddress2.Size = New System.Drawing.Size(360, 20)
        Me.txtAddress2.MaxLength = 100
        Me.txtAddress2.TabIndex = 16
        '
        'txtAddress3
        '
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.Location = New System.Drawing.Point(160, 297)
        Me.txtAddress3.Size = New System.Drawing.Size(360, 20)
        Me.txtAddress3.MaxLength = 100
        Me.txtAddress3.TabIndex = 17
        '
        'lblTelephoneNo
        '
        Me.lblTelephoneNo.Name = "lblTelephoneNo"
        Me.lblTelephoneNo.AutoSize = True
        Me.lblTelephoneNo.BackColor = System.Drawing.Color.Transparent
        Me.lblTelephoneNo.Location = New System.Drawing.Point(20, 328)
        Me.lblTelephoneNo.TabIndex = 18
        Me.lblTelephoneNo.Text = "Telephone No."
        '
        'txtTelephoneNo
        '
        Me.txtTelephoneNo.Name = "txtTelephoneNo"
        Me.txtTelephoneNo.Location = New System.Drawing.Point(160, 325)
        Me.txtTelephoneNo.Size = New System.Drawing.Size(360, 20)
        Me.txtTelephoneNo.MaxLength = 20
        Me.txtTelephoneNo.TabIndex = 19
        '
        'lblFaxNo
        '
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.AutoSize = True
        Me.lblFaxNo.BackColor = System.Drawing.Color.Transparent
        Me.lblFaxNo.Location = New System.Drawing.Point(20, 356)
        Me.lblFaxNo.TabIndex = 20
        Me.lblFaxNo.Text = "Fax No."
        '
        'txtFaxNo
        '
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Location = New System.Drawing.Point(160, 353)
        Me.txtFaxNo.Size = New System.Drawing.Size(360, 20)
        Me.txtFaxNo.MaxLength = 20
        Me.txtFaxNo.TabIndex = 21
        '
        'M_CompanyProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 401)
        Me.Name = "M_CompanyProfile"
        Me.Text = "Company Profile"
        Me.bpnlBsForm.ResumeLayout(False)
        Me.bpnlBsForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyNo As System.Windows.Forms.Label
    Friend WithEvents txtCompanyNo As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrentYear As System.Windows.Forms.Label
    Friend WithEvents txtCurrentYear As System.Windows.Forms.TextBox
    Friend WithEvents lblAuditFile As System.Windows.Forms.Label
    Friend WithEvents txtAuditFile As System.Windows.Forms.TextBox
    Friend WithEvents lblFinancialController As System.Windows.Forms.Label
    Friend WithEvents txtFinancialController As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountantInCharge As System.Windows.Forms.Label
    Friend WithEvents txtAccountantInCharge As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountsExecutive As System.Windows.Forms.Label
    Friend WithEvents txtAccountsExecutive As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress1 As System.Windows.Forms.Label
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents lblTelephoneNo As System.Windows.Forms.Label
    Friend WithEvents txtTelephoneNo As System.Windows.Forms.TextBox
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents txtFaxNo As System.Windows.Forms.TextBox
End Class
