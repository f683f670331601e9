<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_Department
    Inherits bsForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(M_AR_Department))
        Me.txtMainCategoryCode = New DrateTix.FMerge_TextBox
        Me.lblMainCategoryCode = New System.Windows.Forms.Label
        Me.lblMainCategoryLine = New System.Windows.Forms.Label
        Me.lblMainCategory = New System.Windows.Forms.Label
        Me.lblDescSign = New System.Windows.Forms.Label
        Me.txtDescription = New DrateTix.FMerge_TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblCodeSign = New System.Windows.Forms.Label
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        resources.ApplyResources(Me.tabInfomation, "tabInfomation")
        Me.tabInfomation.TabStop = False
        '
        'tabpSummary
        '
        resources.ApplyResources(Me.tabpSummary, "tabpSummary")
        '
        'tabpDetails
        '
        resources.ApplyResources(Me.tabpDetails, "tabpDetails")
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.lblCodeSign)
        Me.bpnlTabPage.Controls.Add(Me.lblDescSign)
        Me.bpnlTabPage.Controls.Add(Me.txtDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblDescription)
        Me.bpnlTabPage.Controls.Add(Me.txtMainCategoryCode)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCategoryCode)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCategoryLine)
        Me.bpnlTabPage.Controls.Add(Me.lblMainCategory)
        resources.ApplyResources(Me.bpnlTabPage, "bpnlTabPage")
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCategory, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCategoryLine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblMainCategoryCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtMainCategoryCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDescSign, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCodeSign, 0)
        '
        'tlbBsForm
        '
        resources.ApplyResources(Me.tlbBsForm, "tlbBsForm")
        '
        'bpnlBsForm
        '
        resources.ApplyResources(Me.bpnlBsForm, "bpnlBsForm")
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "AR Department"
        Me.dgvSummary.AddFormName = "AR Department"
        Me.dgvSummary.DGVTitle = "AR Department"
        resources.ApplyResources(Me.dgvSummary, "dgvSummary")
        '
        'txtMainCategoryCode
        '
        Me.txtMainCategoryCode.BackColor = System.Drawing.Color.LightYellow
        Me.txtMainCategoryCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtMainCategoryCode.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtMainCategoryCode, "txtMainCategoryCode")
        Me.txtMainCategoryCode.Name = "txtMainCategoryCode"
        Me.txtMainCategoryCode.Tag = ""
        '
        'lblMainCategoryCode
        '
        resources.ApplyResources(Me.lblMainCategoryCode, "lblMainCategoryCode")
        Me.lblMainCategoryCode.Name = "lblMainCategoryCode"
        '
        'lblMainCategoryLine
        '
        resources.ApplyResources(Me.lblMainCategoryLine, "lblMainCategoryLine")
        Me.lblMainCategoryLine.ForeColor = System.Drawing.Color.DarkGray
        Me.lblMainCategoryLine.Name = "lblMainCategoryLine"
        '
        'lblMainCategory
        '
        resources.ApplyResources(Me.lblMainCategory, "lblMainCategory")
        Me.lblMainCategory.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblMainCategory.Name = "lblMainCategory"
        '
        'lblDescSign
        '
        resources.ApplyResources(Me.lblDescSign, "lblDescSign")
        Me.lblDescSign.ForeColor = System.Drawing.Color.Red
        Me.lblDescSign.Name = "lblDescSign"
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.LightYellow
        Me.txtDescription.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Tag = ""
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'lblCodeSign
        '
        resources.ApplyResources(Me.lblCodeSign, "lblCodeSign")
        Me.lblCodeSign.ForeColor = System.Drawing.Color.Red
        Me.lblCodeSign.Name = "lblCodeSign"
        '
        'M_AR_Department
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "M_AR_Department"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtMainCategoryCode As DrateTix.FMerge_TextBox
    Friend WithEvents lblMainCategoryCode As System.Windows.Forms.Label
    Friend WithEvents lblMainCategoryLine As System.Windows.Forms.Label
    Friend WithEvents lblMainCategory As System.Windows.Forms.Label
    Friend WithEvents lblDescSign As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DrateTix.FMerge_TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblCodeSign As System.Windows.Forms.Label
End Class
