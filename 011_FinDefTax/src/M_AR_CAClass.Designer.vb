<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_CAClass
    Inherits FinDefTax.bsForm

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
        Me.lblCALine = New System.Windows.Forms.Label
        Me.lblCA = New System.Windows.Forms.Label
        Me.txtDescription = New DrateTix.FMerge_TextBox
        Me.lblNameClass = New System.Windows.Forms.Label
        Me.lblIARate = New System.Windows.Forms.Label
        Me.lblAARate = New System.Windows.Forms.Label
        Me.txtIARate = New DrateTix.FMerge_NumberBox
        Me.txtAARate = New DrateTix.FMerge_NumberBox
        Me.lblIARateNote = New System.Windows.Forms.Label
        Me.lblAARateNote = New System.Windows.Forms.Label
        Me.txtCode = New DrateTix.FMerge_TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.tabInfomation.SuspendLayout()
        Me.tabpSummary.SuspendLayout()
        Me.tabpDetails.SuspendLayout()
        Me.bpnlTabPage.SuspendLayout()
        Me.bpnlBsForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInfomation
        '
        Me.tabInfomation.Size = New System.Drawing.Size(584, 362)
        Me.tabInfomation.TabStop = False
        '
        'tabpSummary
        '
        Me.tabpSummary.Size = New System.Drawing.Size(576, 336)
        '
        'tabpDetails
        '
        Me.tabpDetails.Size = New System.Drawing.Size(576, 336)
        '
        'bpnlTabPage
        '
        Me.bpnlTabPage.Controls.Add(Me.txtCode)
        Me.bpnlTabPage.Controls.Add(Me.lblCode)
        Me.bpnlTabPage.Controls.Add(Me.lblAARateNote)
        Me.bpnlTabPage.Controls.Add(Me.lblIARateNote)
        Me.bpnlTabPage.Controls.Add(Me.txtAARate)
        Me.bpnlTabPage.Controls.Add(Me.txtIARate)
        Me.bpnlTabPage.Controls.Add(Me.lblAARate)
        Me.bpnlTabPage.Controls.Add(Me.lblIARate)
        Me.bpnlTabPage.Controls.Add(Me.txtDescription)
        Me.bpnlTabPage.Controls.Add(Me.lblNameClass)
        Me.bpnlTabPage.Controls.Add(Me.lblCALine)
        Me.bpnlTabPage.Controls.Add(Me.lblCA)
        Me.bpnlTabPage.Size = New System.Drawing.Size(570, 330)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.tlbBsForm, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCA, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCALine, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblNameClass, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblIARate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAARate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtIARate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtAARate, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblIARateNote, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblAARateNote, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.lblCode, 0)
        Me.bpnlTabPage.Controls.SetChildIndex(Me.txtCode, 0)
        '
        'tlbBsForm
        '
        Me.tlbBsForm.Size = New System.Drawing.Size(570, 25)
        Me.tlbBsForm.TabIndex = 13
        '
        'bpnlBsForm
        '
        Me.bpnlBsForm.Size = New System.Drawing.Size(584, 362)
        '
        'dgvSummary
        '
        Me.dgvSummary.AddFormDescription = "Class of Capital Allowance"
        Me.dgvSummary.AddFormName = "Class of Capital Allowance"
        Me.dgvSummary.DGVTitle = "Class of Capital Allowance"
        Me.dgvSummary.Size = New System.Drawing.Size(570, 330)
        '
        'lblCALine
        '
        Me.lblCALine.AutoSize = True
        Me.lblCALine.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCALine.Location = New System.Drawing.Point(199, 46)
        Me.lblCALine.Name = "lblCALine"
        Me.lblCALine.Size = New System.Drawing.Size(355, 13)
        Me.lblCALine.TabIndex = 2
        Me.lblCALine.Text = "__________________________________________________________"
        '
        'lblCA
        '
        Me.lblCA.AutoSize = True
        Me.lblCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCA.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCA.Location = New System.Drawing.Point(11, 46)
        Me.lblCA.Name = "lblCA"
        Me.lblCA.Size = New System.Drawing.Size(176, 15)
        Me.lblCA.TabIndex = 1
        Me.lblCA.Text = "Class of Capital Allowance"
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.LightYellow
        Me.txtDescription.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtDescription.Location = New System.Drawing.Point(177, 108)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(370, 20)
        Me.txtDescription.TabIndex = 6
        Me.txtDescription.Tag = ""
        '
        'lblNameClass
        '
        Me.lblNameClass.AutoSize = True
        Me.lblNameClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNameClass.Location = New System.Drawing.Point(19, 111)
        Me.lblNameClass.Name = "lblNameClass"
        Me.lblNameClass.Size = New System.Drawing.Size(87, 15)
        Me.lblNameClass.TabIndex = 5
        Me.lblNameClass.Text = "Name of Class"
        '
        'lblIARate
        '
        Me.lblIARate.AutoSize = True
        Me.lblIARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIARate.Location = New System.Drawing.Point(19, 148)
        Me.lblIARate.Name = "lblIARate"
        Me.lblIARate.Size = New System.Drawing.Size(146, 15)
        Me.lblIARate.TabIndex = 7
        Me.lblIARate.Text = "Initial Allowance Rate (%)"
        '
        'lblAARate
        '
        Me.lblAARate.AutoSize = True
        Me.lblAARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAARate.Location = New System.Drawing.Point(19, 184)
        Me.lblAARate.Name = "lblAARate"
        Me.lblAARate.Size = New System.Drawing.Size(155, 15)
        Me.lblAARate.TabIndex = 10
        Me.lblAARate.Text = "Annual Allowance Rate (%)"
        '
        'txtIARate
        '
        Me.txtIARate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtIARate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtIARate.DecimalPoint = 0
        Me.txtIARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIARate.Location = New System.Drawing.Point(177, 144)
        Me.txtIARate.Name = "txtIARate"
        Me.txtIARate.Size = New System.Drawing.Size(277, 21)
        Me.txtIARate.TabIndex = 8
        Me.txtIARate.Text = "0"
        Me.txtIARate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAARate
        '
        Me.txtAARate.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtAARate.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtAARate.DecimalPoint = 0
        Me.txtAARate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAARate.Location = New System.Drawing.Point(177, 181)
        Me.txtAARate.Name = "txtAARate"
        Me.txtAARate.Size = New System.Drawing.Size(277, 21)
        Me.txtAARate.TabIndex = 11
        Me.txtAARate.Text = "0"
        Me.txtAARate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIARateNote
        '
        Me.lblIARateNote.AutoSize = True
        Me.lblIARateNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblIARateNote.ForeColor = System.Drawing.Color.Red
        Me.lblIARateNote.Location = New System.Drawing.Point(456, 148)
        Me.lblIARateNote.Name = "lblIARateNote"
        Me.lblIARateNote.Size = New System.Drawing.Size(93, 15)
        Me.lblIARateNote.TabIndex = 9
        Me.lblIARateNote.Text = "(Value 0 to 100)"
        '
        'lblAARateNote
        '
        Me.lblAARateNote.AutoSize = True
        Me.lblAARateNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblAARateNote.ForeColor = System.Drawing.Color.Red
        Me.lblAARateNote.Location = New System.Drawing.Point(456, 184)
        Me.lblAARateNote.Name = "lblAARateNote"
        Me.lblAARateNote.Size = New System.Drawing.Size(93, 15)
        Me.lblAARateNote.TabIndex = 12
        Me.lblAARateNote.Text = "(Value 0 to 100)"
        '
        'txtCode
        '
        Me.txtCode.BackColor = System.Drawing.Color.LightYellow
        Me.txtCode.DataType = DrateTix.FMerge_TextBox.intDataType.[String]
        Me.txtCode.Location = New System.Drawing.Point(177, 77)
        Me.txtCode.MaxLength = 20
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(370, 20)
        Me.txtCode.TabIndex = 4
        Me.txtCode.Tag = ""
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCode.Location = New System.Drawing.Point(19, 80)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(36, 15)
        Me.lblCode.TabIndex = 3
        Me.lblCode.Text = "Code"
        '
        'M_AR_CAClass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 362)
        Me.Name = "M_AR_CAClass"
        Me.Text = "M_AR_CAClass"
        Me.tabInfomation.ResumeLayout(False)
        Me.tabpSummary.ResumeLayout(False)
        Me.tabpDetails.ResumeLayout(False)
        Me.bpnlTabPage.ResumeLayout(False)
        Me.bpnlTabPage.PerformLayout()
        Me.bpnlBsForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCALine As System.Windows.Forms.Label
    Friend WithEvents lblCA As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DrateTix.FMerge_TextBox
    Friend WithEvents lblNameClass As System.Windows.Forms.Label
    Friend WithEvents txtAARate As DrateTix.FMerge_NumberBox
    Friend WithEvents txtIARate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblAARate As System.Windows.Forms.Label
    Friend WithEvents lblIARate As System.Windows.Forms.Label
    Friend WithEvents lblAARateNote As System.Windows.Forms.Label
    Friend WithEvents lblIARateNote As System.Windows.Forms.Label
    Friend WithEvents txtCode As DrateTix.FMerge_TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
End Class
