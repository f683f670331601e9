<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_CompanySelection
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgCoSelection = New System.Windows.Forms.DataGridView
        Me.btnCreateCompany = New System.Windows.Forms.Button
        Me.pnlSelCompany = New System.Windows.Forms.Panel
        Me.lblConnServer = New System.Windows.Forms.Label
        Me.btnConnServer = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        CType(Me.dgCoSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelCompany.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgCoSelection
        '
        Me.dgCoSelection.AllowUserToAddRows = False
        Me.dgCoSelection.AllowUserToDeleteRows = False
        Me.dgCoSelection.AllowUserToResizeColumns = False
        Me.dgCoSelection.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgCoSelection.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCoSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCoSelection.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCoSelection.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgCoSelection.Location = New System.Drawing.Point(0, -1)
        Me.dgCoSelection.MultiSelect = False
        Me.dgCoSelection.Name = "dgCoSelection"
        Me.dgCoSelection.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCoSelection.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgCoSelection.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCoSelection.Size = New System.Drawing.Size(737, 454)
        Me.dgCoSelection.TabIndex = 0
        '
        'btnCreateCompany
        '
        Me.btnCreateCompany.Image = My.Resources.Resources.sendcontactdetails
        Me.btnCreateCompany.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateCompany.Location = New System.Drawing.Point(560, 463)
        Me.btnCreateCompany.Name = "btnCreateCompany"
        Me.btnCreateCompany.Size = New System.Drawing.Size(165, 28)
        Me.btnCreateCompany.TabIndex = 0
        Me.btnCreateCompany.Text = "Create New Company"
        Me.btnCreateCompany.UseVisualStyleBackColor = True
        '
        'pnlSelCompany
        '
        Me.pnlSelCompany.Controls.Add(Me.lblConnServer)
        Me.pnlSelCompany.Controls.Add(Me.btnConnServer)
        Me.pnlSelCompany.Controls.Add(Me.btnImport)
        Me.pnlSelCompany.Controls.Add(Me.btnCreateCompany)
        Me.pnlSelCompany.Controls.Add(Me.dgCoSelection)
        Me.pnlSelCompany.Location = New System.Drawing.Point(1, 2)
        Me.pnlSelCompany.Name = "pnlSelCompany"
        Me.pnlSelCompany.Size = New System.Drawing.Size(740, 500)
        Me.pnlSelCompany.TabIndex = 2
        '
        'lblConnServer
        '
        Me.lblConnServer.AutoSize = True
        Me.lblConnServer.Location = New System.Drawing.Point(8, 471)
        Me.lblConnServer.Name = "lblConnServer"
        Me.lblConnServer.Size = New System.Drawing.Size(39, 13)
        Me.lblConnServer.TabIndex = 3
        Me.lblConnServer.Text = "Label1"
        '
        'btnConnServer
        '
        Me.btnConnServer.Image = My.Resources.Resources.sendcontactdetails
        Me.btnConnServer.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConnServer.Location = New System.Drawing.Point(218, 463)
        Me.btnConnServer.Name = "btnConnServer"
        Me.btnConnServer.Size = New System.Drawing.Size(165, 28)
        Me.btnConnServer.TabIndex = 2
        Me.btnConnServer.Text = "Connect Server"
        Me.btnConnServer.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Image = My.Resources.Resources.sendcontactdetails
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(389, 463)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(165, 28)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "Import Company"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'M_CompanySelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 505)
        Me.Controls.Add(Me.pnlSelCompany)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "M_CompanySelection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Company Selection"
        CType(Me.dgCoSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelCompany.ResumeLayout(False)
        Me.pnlSelCompany.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgCoSelection As System.Windows.Forms.DataGridView
    Friend WithEvents btnCreateCompany As System.Windows.Forms.Button
    Friend WithEvents pnlSelCompany As System.Windows.Forms.Panel
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnConnServer As System.Windows.Forms.Button
    Friend WithEvents lblConnServer As System.Windows.Forms.Label
End Class
