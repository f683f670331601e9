<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMerge_LookUpDGV
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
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
        Me.pnClose = New System.Windows.Forms.Panel
        Me.lblFilter = New System.Windows.Forms.Label
        Me.lblShow = New System.Windows.Forms.Label
        Me.lblAdd = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnBackground = New System.Windows.Forms.Panel
        Me.dgvLookUp = New System.Windows.Forms.DataGridView
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.pnClose.SuspendLayout()
        Me.pnBackground.SuspendLayout()
        CType(Me.dgvLookUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnClose
        '
        Me.pnClose.Controls.Add(Me.lblFilter)
        Me.pnClose.Controls.Add(Me.lblShow)
        Me.pnClose.Controls.Add(Me.lblAdd)
        Me.pnClose.Controls.Add(Me.btnClose)
        Me.pnClose.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnClose.Location = New System.Drawing.Point(0, 0)
        Me.pnClose.Name = "pnClose"
        Me.pnClose.Size = New System.Drawing.Size(333, 18)
        Me.pnClose.TabIndex = 9
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.BackColor = System.Drawing.Color.Transparent
        Me.lblFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblFilter.ForeColor = System.Drawing.Color.Red
        Me.lblFilter.Location = New System.Drawing.Point(188, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(37, 13)
        Me.lblFilter.TabIndex = 9
        Me.lblFilter.Text = ".........."
        Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblFilter.Visible = False
        '
        'lblShow
        '
        Me.lblShow.AutoSize = True
        Me.lblShow.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShow.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblShow.Location = New System.Drawing.Point(225, 0)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(82, 13)
        Me.lblShow.TabIndex = 7
        Me.lblShow.Text = "Show All (F2)"
        Me.lblShow.Visible = False
        '
        'lblAdd
        '
        Me.lblAdd.AutoSize = True
        Me.lblAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblAdd.Location = New System.Drawing.Point(0, 0)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(33, 13)
        Me.lblAdd.TabIndex = 8
        Me.lblAdd.Text = "Add "
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.ForeColor = System.Drawing.Color.Red
        Me.btnClose.Location = New System.Drawing.Point(307, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(26, 18)
        Me.btnClose.TabIndex = 5
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "X"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnBackground
        '
        Me.pnBackground.BackColor = System.Drawing.Color.White
        Me.pnBackground.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnBackground.Controls.Add(Me.dgvLookUp)
        Me.pnBackground.Controls.Add(Me.btnBack)
        Me.pnBackground.Controls.Add(Me.btnNext)
        Me.pnBackground.Controls.Add(Me.btnLast)
        Me.pnBackground.Controls.Add(Me.btnFirst)
        Me.pnBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBackground.Location = New System.Drawing.Point(0, 18)
        Me.pnBackground.Name = "pnBackground"
        Me.pnBackground.Size = New System.Drawing.Size(333, 274)
        Me.pnBackground.TabIndex = 10
        '
        'dgvLookUp
        '
        Me.dgvLookUp.AllowUserToAddRows = False
        Me.dgvLookUp.AllowUserToDeleteRows = False
        Me.dgvLookUp.AllowUserToResizeRows = False
        Me.dgvLookUp.BackgroundColor = System.Drawing.Color.White
        Me.dgvLookUp.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLookUp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLookUp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLookUp.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLookUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLookUp.GridColor = System.Drawing.Color.White
        Me.dgvLookUp.Location = New System.Drawing.Point(0, 0)
        Me.dgvLookUp.MultiSelect = False
        Me.dgvLookUp.Name = "dgvLookUp"
        Me.dgvLookUp.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLookUp.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLookUp.RowHeadersVisible = False
        Me.dgvLookUp.RowHeadersWidth = 25
        Me.dgvLookUp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLookUp.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvLookUp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLookUp.Size = New System.Drawing.Size(329, 270)
        Me.dgvLookUp.TabIndex = 0
        '
        'btnBack
        '
        Me.btnBack.Enabled = False
        Me.btnBack.Location = New System.Drawing.Point(285, 329)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(24, 22)
        Me.btnBack.TabIndex = 2
        Me.btnBack.TabStop = False
        Me.btnBack.Text = "<-"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(308, 329)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(26, 22)
        Me.btnNext.TabIndex = 3
        Me.btnNext.TabStop = False
        Me.btnNext.Text = "->"
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Visible = False
        '
        'btnLast
        '
        Me.btnLast.Enabled = False
        Me.btnLast.Location = New System.Drawing.Point(333, 329)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(26, 22)
        Me.btnLast.TabIndex = 4
        Me.btnLast.TabStop = False
        Me.btnLast.Text = "->|"
        Me.btnLast.UseVisualStyleBackColor = True
        Me.btnLast.Visible = False
        '
        'btnFirst
        '
        Me.btnFirst.Enabled = False
        Me.btnFirst.Location = New System.Drawing.Point(262, 329)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(24, 22)
        Me.btnFirst.TabIndex = 1
        Me.btnFirst.TabStop = False
        Me.btnFirst.Text = "|<-"
        Me.btnFirst.UseVisualStyleBackColor = True
        Me.btnFirst.Visible = False
        '
        'FMerge_LookUpDGV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(333, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnBackground)
        Me.Controls.Add(Me.pnClose)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 294)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(333, 294)
        Me.Name = "FMerge_LookUpDGV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.pnClose.ResumeLayout(False)
        Me.pnClose.PerformLayout()
        Me.pnBackground.ResumeLayout(False)
        CType(Me.dgvLookUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnClose As System.Windows.Forms.Panel
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents lblShow As System.Windows.Forms.Label
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnBackground As System.Windows.Forms.Panel
    Public WithEvents dgvLookUp As System.Windows.Forms.DataGridView
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
End Class
