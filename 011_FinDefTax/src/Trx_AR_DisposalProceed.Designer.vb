<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Trx_AR_DisposalProceed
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
        Me.BlendpnlBG = New VbPowerPack.BlendPanel
        Me.lblTotalCost = New System.Windows.Forms.Label
        Me.lblCostNonQualifying = New System.Windows.Forms.Label
        Me.txtTotalCost = New FMergeControl.FMerge_NumberBox
        Me.txtDisposalProceed = New DrateTix.FMerge_NumberBox
        Me.lblCostQualifying = New System.Windows.Forms.Label
        Me.txtCostNonQualifying = New FMergeControl.FMerge_NumberBox
        Me.txtCostQualifying = New FMergeControl.FMerge_NumberBox
        Me.btnCompute = New System.Windows.Forms.Button
        Me.lblDisposalProceed = New System.Windows.Forms.Label
        Me.BlendpnlBG.SuspendLayout()
        Me.SuspendLayout()
        '
        'BlendpnlBG
        '
        Me.BlendpnlBG.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Vertical, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.BlendpnlBG.Controls.Add(Me.lblTotalCost)
        Me.BlendpnlBG.Controls.Add(Me.lblCostNonQualifying)
        Me.BlendpnlBG.Controls.Add(Me.txtTotalCost)
        Me.BlendpnlBG.Controls.Add(Me.txtDisposalProceed)
        Me.BlendpnlBG.Controls.Add(Me.lblCostQualifying)
        Me.BlendpnlBG.Controls.Add(Me.txtCostNonQualifying)
        Me.BlendpnlBG.Controls.Add(Me.txtCostQualifying)
        Me.BlendpnlBG.Controls.Add(Me.btnCompute)
        Me.BlendpnlBG.Controls.Add(Me.lblDisposalProceed)
        Me.BlendpnlBG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlendpnlBG.Location = New System.Drawing.Point(0, 0)
        Me.BlendpnlBG.Name = "BlendpnlBG"
        Me.BlendpnlBG.Size = New System.Drawing.Size(394, 116)
        Me.BlendpnlBG.TabIndex = 0
        '
        'lblTotalCost
        '
        Me.lblTotalCost.AutoSize = True
        Me.lblTotalCost.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalCost.Location = New System.Drawing.Point(12, 91)
        Me.lblTotalCost.Name = "lblTotalCost"
        Me.lblTotalCost.Size = New System.Drawing.Size(55, 13)
        Me.lblTotalCost.TabIndex = 7
        Me.lblTotalCost.Text = "Total Cost"
        '
        'lblCostNonQualifying
        '
        Me.lblCostNonQualifying.AutoSize = True
        Me.lblCostNonQualifying.BackColor = System.Drawing.Color.Transparent
        Me.lblCostNonQualifying.Location = New System.Drawing.Point(12, 65)
        Me.lblCostNonQualifying.Name = "lblCostNonQualifying"
        Me.lblCostNonQualifying.Size = New System.Drawing.Size(106, 13)
        Me.lblCostNonQualifying.TabIndex = 5
        Me.lblCostNonQualifying.Text = "Cost - Non-Qualifying"
        '
        'txtTotalCost
        '
        Me.txtTotalCost.DataType = "integer"
        Me.txtTotalCost.DecimalPoint = CType(0, Short)
        Me.txtTotalCost.Location = New System.Drawing.Point(171, 88)
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCost.TabIndex = 8
        Me.txtTotalCost.Text = "0"
        Me.txtTotalCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDisposalProceed
        '
        Me.txtDisposalProceed.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtDisposalProceed.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDisposalProceed.DecimalPoint = 0
        Me.txtDisposalProceed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisposalProceed.Location = New System.Drawing.Point(171, 9)
        Me.txtDisposalProceed.Name = "txtDisposalProceed"
        Me.txtDisposalProceed.Size = New System.Drawing.Size(100, 21)
        Me.txtDisposalProceed.TabIndex = 2
        Me.txtDisposalProceed.Text = "0"
        Me.txtDisposalProceed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCostQualifying
        '
        Me.lblCostQualifying.AutoSize = True
        Me.lblCostQualifying.BackColor = System.Drawing.Color.Transparent
        Me.lblCostQualifying.Location = New System.Drawing.Point(12, 39)
        Me.lblCostQualifying.Name = "lblCostQualifying"
        Me.lblCostQualifying.Size = New System.Drawing.Size(83, 13)
        Me.lblCostQualifying.TabIndex = 3
        Me.lblCostQualifying.Text = "Cost - Qualifying"
        '
        'txtCostNonQualifying
        '
        Me.txtCostNonQualifying.DataType = "integer"
        Me.txtCostNonQualifying.DecimalPoint = CType(0, Short)
        Me.txtCostNonQualifying.Location = New System.Drawing.Point(171, 62)
        Me.txtCostNonQualifying.Name = "txtCostNonQualifying"
        Me.txtCostNonQualifying.ReadOnly = True
        Me.txtCostNonQualifying.Size = New System.Drawing.Size(100, 20)
        Me.txtCostNonQualifying.TabIndex = 6
        Me.txtCostNonQualifying.Text = "0"
        Me.txtCostNonQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCostQualifying
        '
        Me.txtCostQualifying.DataType = "integer"
        Me.txtCostQualifying.DecimalPoint = CType(0, Short)
        Me.txtCostQualifying.Location = New System.Drawing.Point(171, 36)
        Me.txtCostQualifying.Name = "txtCostQualifying"
        Me.txtCostQualifying.ReadOnly = True
        Me.txtCostQualifying.Size = New System.Drawing.Size(100, 20)
        Me.txtCostQualifying.TabIndex = 4
        Me.txtCostQualifying.Text = "0"
        Me.txtCostQualifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCompute
        '
        Me.btnCompute.Location = New System.Drawing.Point(315, 85)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New System.Drawing.Size(75, 23)
        Me.btnCompute.TabIndex = 9
        Me.btnCompute.Text = "Compute"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'lblDisposalProceed
        '
        Me.lblDisposalProceed.AutoSize = True
        Me.lblDisposalProceed.BackColor = System.Drawing.Color.Transparent
        Me.lblDisposalProceed.Location = New System.Drawing.Point(12, 14)
        Me.lblDisposalProceed.Name = "lblDisposalProceed"
        Me.lblDisposalProceed.Size = New System.Drawing.Size(117, 13)
        Me.lblDisposalProceed.TabIndex = 1
        Me.lblDisposalProceed.Text = "Total Disposal Proceed"
        '
        'Trx_AR_DisposalProceed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 116)
        Me.Controls.Add(Me.BlendpnlBG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Trx_AR_DisposalProceed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compute Disposal Proceed"
        Me.BlendpnlBG.ResumeLayout(False)
        Me.BlendpnlBG.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BlendpnlBG As VbPowerPack.BlendPanel
    Friend WithEvents lblCostQualifying As System.Windows.Forms.Label
    Friend WithEvents txtCostNonQualifying As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtCostQualifying As FMergeControl.FMerge_NumberBox
    Friend WithEvents btnCompute As System.Windows.Forms.Button
    Friend WithEvents lblDisposalProceed As System.Windows.Forms.Label
    Friend WithEvents txtDisposalProceed As DrateTix.FMerge_NumberBox
    Friend WithEvents lblTotalCost As System.Windows.Forms.Label
    Friend WithEvents lblCostNonQualifying As System.Windows.Forms.Label
    Friend WithEvents txtTotalCost As FMergeControl.FMerge_NumberBox
End Class
