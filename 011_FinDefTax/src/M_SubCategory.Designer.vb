<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_SubCategory
    Inherits System.Windows.Forms.Form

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
        Me.tsSubCategory = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.dgvSubCategory = New System.Windows.Forms.DataGridView
        Me.lblMainCat = New System.Windows.Forms.Label
        Me.cmbMainCat = New System.Windows.Forms.ComboBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblType = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblRate = New System.Windows.Forms.Label
        Me.txtRate = New DrateTix.FMerge_NumberBox
        Me.chkUseThreshold = New System.Windows.Forms.CheckBox
        Me.txtThreshold = New DrateTix.FMerge_NumberBox
        Me.chkRestrictCarryForward = New System.Windows.Forms.CheckBox
        Me.chkNBVRestriction = New System.Windows.Forms.CheckBox
        Me.cmbNBVType = New System.Windows.Forms.ComboBox
        Me.txtNBVAmount = New DrateTix.FMerge_NumberBox
        Me.tsSubCategory.SuspendLayout()
        CType(Me.dgvSubCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsSubCategory
        '
        Me.tsSubCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.CloseToolStripButton})
        Me.tsSubCategory.Name = "tsSubCategory"
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        '
        'dgvSubCategory
        '
        Me.dgvSubCategory.AllowUserToAddRows = False
        Me.dgvSubCategory.AllowUserToDeleteRows = False
        Me.dgvSubCategory.ReadOnly = True
        Me.dgvSubCategory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSubCategory.Location = New System.Drawing.Point(12, 32)
        Me.dgvSubCategory.Name = "dgvSubCategory"
        Me.dgvSubCategory.Size = New System.Drawing.Size(660, 200)
        '
        'the sub category
        '
        Me.lblMainCat.Location = New System.Drawing.Point(12, 248)
        Me.lblMainCat.Size = New System.Drawing.Size(150, 20)
        Me.lblMainCat.Text = "Main Category"
        Me.cmbMainCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainCat.Location = New System.Drawing.Point(170, 245)
        Me.cmbMainCat.Name = "cmbMainCat"
        Me.cmbMainCat.Size = New System.Drawing.Size(300, 21)
        Me.lblDescription.Location = New System.Drawing.Point(12, 276)
        Me.lblDescription.Size = New System.Drawing.Size(150, 20)
        Me.lblDescription.Text = "Sub Category"
        Me.txtDescription.Location = New System.Drawing.Point(170, 273)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(300, 20)
        Me.lblType.Location = New System.Drawing.Point(12, 304)
        Me.lblType.Size = New System.Drawing.Size(150, 20)
        Me.lblType.Text = "Type of Financing"
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Location = New System.Drawing.Point(170, 301)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(200, 21)
        Me.lblRate.Location = New System.Drawing.Point(12, 332)
        Me.lblRate.Size = New System.Drawing.Size(150, 20)
        Me.lblRate.Text = "Depreciation Rate (%)"
        Me.txtRate.Location = New System.Drawing.Point(170, 329)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(100, 20)
        Me.chkUseThreshold.Location = New System.Drawing.Point(12, 357)
        Me.chkUseThreshold.Name = "chkUseThreshold"
        Me.chkUseThreshold.Size = New System.Drawing.Size(155, 20)
        Me.chkUseThreshold.Text = "Threshold Amount"
        Me.txtThreshold.Location = New System.Drawing.Point(170, 357)
        Me.txtThreshold.Name = "txtThreshold"
        Me.txtThreshold.Size = New System.Drawing.Size(100, 20)
        Me.chkRestrictCarryForward.Location = New System.Drawing.Point(12, 385)
        Me.chkRestrictCarryForward.Name = "chkRestrictCarryForward"
        Me.chkRestrictCarryForward.Size = New System.Drawing.Size(300, 20)
        Me.chkRestrictCarryForward.Text = "Restrict Carry Forward"
        Me.chkNBVRestriction.Location = New System.Drawing.Point(12, 413)
        Me.chkNBVRestriction.Name = "chkNBVRestriction"
        Me.chkNBVRestriction.Size = New System.Drawing.Size(155, 20)
        Me.chkNBVRestriction.Text = "NBV Restriction"
        Me.cmbNBVType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNBVType.Location = New System.Drawing.Point(170, 413)
        Me.cmbNBVType.Name = "cmbNBVType"
        Me.cmbNBVType.Size = New System.Drawing.Size(150, 21)
        Me.txtNBVAmount.Location = New System.Drawing.Point(330, 413)
        Me.txtNBVAmount.Name = "txtNBVAmount"
        Me.txtNBVAmount.Size = New System.Drawing.Size(100, 20)
        '
        'M_SubCategory
        '
        Me.ClientSize = New System.Drawing.Size(684, 450)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgvSubCategory, Me.lblMainCat, Me.cmbMainCat, Me.lblDescription, Me.txtDescription, Me.lblType, Me.cmbType,
            Me.lblRate, Me.txtRate, Me.chkUseThreshold, Me.txtThreshold, Me.chkRestrictCarryForward, Me.chkNBVRestriction, Me.cmbNBVType, Me.txtNBVAmount, Me.tsSubCategory})
        Me.Name = "M_SubCategory"
        Me.Text = "Sub Category"
        Me.tsSubCategory.ResumeLayout(False)
        Me.tsSubCategory.PerformLayout()
        CType(Me.dgvSubCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsSubCategory As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvSubCategory As System.Windows.Forms.DataGridView
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents cmbMainCat As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents txtRate As DrateTix.FMerge_NumberBox
    Friend WithEvents chkUseThreshold As System.Windows.Forms.CheckBox
    Friend WithEvents txtThreshold As DrateTix.FMerge_NumberBox
    Friend WithEvents chkRestrictCarryForward As System.Windows.Forms.CheckBox
    Friend WithEvents chkNBVRestriction As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNBVType As System.Windows.Forms.ComboBox
    Friend WithEvents txtNBVAmount As DrateTix.FMerge_NumberBox
End Class
