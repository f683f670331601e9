<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_GroupAccess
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(M_GroupAccess))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ChkSelectAll = New System.Windows.Forms.CheckBox
        Me.cboGroup = New System.Windows.Forms.ComboBox
        Me.lblGroup = New System.Windows.Forms.Label
        Me.lblSMenu = New System.Windows.Forms.Label
        Me.dgSubMenu = New System.Windows.Forms.DataGridView
        Me.lvReports = New System.Windows.Forms.ListView
        Me.lblRemark = New System.Windows.Forms.Label
        Me.lblDependency = New System.Windows.Forms.Label
        Me.dgDependency = New System.Windows.Forms.DataGridView
        Me.chkSelectAllView = New System.Windows.Forms.CheckBox
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        CType(Me.dgSubMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDependency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(834, 541)
        Me.tabInfomation.TabStop = False
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(826, 515)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(826, 515)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.chkSelectAllView)
        Me.bpnlTabPage.Controls.Add(Me.lblDependency)
        Me.bpnlTabPage.Controls.Add(Me.dgDependency)
        Me.bpnlTabPage.Controls.Add(Me.lblRemark)
        Me.bpnlTabPage.Controls.Add(Me.lvReports)
        Me.bpnlTabPage.Controls.Add(Me.lblSMenu)
        Me.bpnlTabPage.Controls.Add(Me.ChkSelectAll)
        Me.bpnlTabPage.Controls.Add(Me.cboGroup)
        Me.bpnlTabPage.Controls.Add(Me.dgSubMenu)
        Me.bpnlTabPage.Controls.Add(Me.lblGroup)
        Me.bpnlTabPage.Size = New System.Drawing.Size(820, 509)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblGroup, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.dgSubMenu, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.cboGroup, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.ChkSelectAll, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblSMenu, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lvReports, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblRemark, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.dgDependency, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblDependency, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.chkSelectAllView, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.ShowDeleteButton = False
        Me.tlbBsForm.ShowDownButton = False
        Me.tlbBsForm.ShowUpButton = False
        Me.tlbBsForm.Size = New System.Drawing.Size(820, 25)
        Me.tlbBsForm.TabIndex = 11
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(834, 541)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "User Group Access"
        Me.dgvSummary.AddFormName = "User Group Access"
        Me.dgvSummary.DGVTitle = "User Group Access"
        Me.dgvSummary.Size = New System.Drawing.Size(820, 509)
        '
        'ChkSelectAll
        '
        Me.ChkSelectAll.AutoSize = True
        Me.ChkSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.ChkSelectAll.Location = New System.Drawing.Point(715, 44)
        Me.ChkSelectAll.Name = "ChkSelectAll"
        Me.ChkSelectAll.Size = New System.Drawing.Size(73, 17)
        Me.ChkSelectAll.TabIndex = 5
        Me.ChkSelectAll.TabStop = False
        Me.ChkSelectAll.Text = "Select All "
        Me.ChkSelectAll.UseVisualStyleBackColor = False
        '
        'cboGroup
        '
        Me.cboGroup.BackColor = System.Drawing.Color.AliceBlue
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Location = New System.Drawing.Point(448, 35)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(238, 21)
        Me.cboGroup.TabIndex = 3
        Me.cboGroup.Tag = My.Resources.errorMessage.MissingTBWorksheet
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(381, 39)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(61, 13)
        Me.lblGroup.TabIndex = 2
        Me.lblGroup.Text = "User Group"
        '
        'lblSMenu
        '
        Me.lblSMenu.AutoSize = True
        Me.lblSMenu.Location = New System.Drawing.Point(338, 73)
        Me.lblSMenu.Name = "lblSMenu"
        Me.lblSMenu.Size = New System.Drawing.Size(56, 13)
        Me.lblSMenu.TabIndex = 4
        Me.lblSMenu.Text = "Sub Menu"
        '
        'dgSubMenu
        '
        Me.dgSubMenu.AllowUserToAddRows = False
        Me.dgSubMenu.AllowUserToDeleteRows = False
        Me.dgSubMenu.AllowUserToResizeColumns = False
        Me.dgSubMenu.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        Me.dgSubMenu.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgSubMenu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSubMenu.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgSubMenu.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSubMenu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgSubMenu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSubMenu.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgSubMenu.Location = New System.Drawing.Point(334, 89)
        Me.dgSubMenu.MultiSelect = False
        Me.dgSubMenu.Name = "dgSubMenu"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSubMenu.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgSubMenu.RowHeadersWidth = 20
        Me.dgSubMenu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgSubMenu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSubMenu.Size = New System.Drawing.Size(486, 205)
        Me.dgSubMenu.TabIndex = 7
        '
        'lvReports
        '
        Me.lvReports.Location = New System.Drawing.Point(0, 27)
        Me.lvReports.Name = "lvReports"
        Me.lvReports.Size = New System.Drawing.Size(332, 475)
        Me.lvReports.TabIndex = 1
        Me.lvReports.UseCompatibleStateImageBehavior = False
        '
        'lblRemark
        '
        Me.lblRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemark.ForeColor = System.Drawing.Color.Black
        Me.lblRemark.Location = New System.Drawing.Point(338, 300)
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Size = New System.Drawing.Size(477, 45)
        Me.lblRemark.TabIndex = 8
        Me.lblRemark.Text = resources.GetString("lblRemark.Text")
        Me.lblRemark.Visible = False
        '
        'lblDependency
        '
        Me.lblDependency.AutoSize = True
        Me.lblDependency.Location = New System.Drawing.Point(338, 347)
        Me.lblDependency.Name = "lblDependency"
        Me.lblDependency.Size = New System.Drawing.Size(165, 13)
        Me.lblDependency.TabIndex = 9
        Me.lblDependency.Text = "Selected Sub Menu Dependency"
        Me.lblDependency.Visible = False
        '
        'dgDependency
        '
        Me.dgDependency.AllowUserToAddRows = False
        Me.dgDependency.AllowUserToDeleteRows = False
        Me.dgDependency.AllowUserToResizeColumns = False
        Me.dgDependency.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        Me.dgDependency.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgDependency.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDependency.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgDependency.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDependency.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgDependency.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDependency.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgDependency.Location = New System.Drawing.Point(334, 366)
        Me.dgDependency.MultiSelect = False
        Me.dgDependency.Name = "dgDependency"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDependency.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgDependency.RowHeadersWidth = 20
        Me.dgDependency.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgDependency.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgDependency.Size = New System.Drawing.Size(486, 130)
        Me.dgDependency.TabIndex = 10
        Me.dgDependency.Visible = False
        '
        'chkSelectAllView
        '
        Me.chkSelectAllView.AutoSize = True
        Me.chkSelectAllView.BackColor = System.Drawing.Color.Transparent
        Me.chkSelectAllView.Location = New System.Drawing.Point(715, 65)
        Me.chkSelectAllView.Name = "chkSelectAllView"
        Me.chkSelectAllView.Size = New System.Drawing.Size(96, 17)
        Me.chkSelectAllView.TabIndex = 6
        Me.chkSelectAllView.TabStop = False
        Me.chkSelectAllView.Text = "Select All View"
        Me.chkSelectAllView.UseVisualStyleBackColor = False
        '
        'M_GroupAccess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 541)
        Me.Name = "M_GroupAccess"
        Me.Text = "M_GroupAccess"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        CType(Me.dgSubMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDependency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblSMenu As System.Windows.Forms.Label
    Friend WithEvents dgSubMenu As System.Windows.Forms.DataGridView
    Friend WithEvents lvReports As System.Windows.Forms.ListView
    Public WithEvents lblRemark As System.Windows.Forms.Label
    Friend WithEvents lblDependency As System.Windows.Forms.Label
    Friend WithEvents dgDependency As System.Windows.Forms.DataGridView
    Friend WithEvents chkSelectAllView As System.Windows.Forms.CheckBox
End Class
