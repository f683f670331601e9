<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class M_AR_Percent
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
        Me.BlendpnlBG = New VbPowerPack.BlendPanel()
        Me.txtNumerator = New DrateTix.FMerge_NumberBox()
        Me.txtDenominator = New DrateTix.FMerge_NumberBox()
        Me.lblPercentageDiv = New System.Windows.Forms.Label()
        Me.rbtnDenominator = New System.Windows.Forms.RadioButton()
        Me.rbtnPercentage = New System.Windows.Forms.RadioButton()
        Me.lblDepreciationRateFactor = New System.Windows.Forms.Label()
        Me.lblDiv = New System.Windows.Forms.Label()
        Me.txtDepValue2 = New FMergeControl.FMerge_NumberBox()
        Me.txtDepValue1 = New FMergeControl.FMerge_NumberBox()
        Me.txtPercent = New FMergeControl.FMerge_NumberBox()
        Me.btnCompute = New System.Windows.Forms.Button()
        Me.lblPercentageSign = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.BlendpnlBG.SuspendLayout()
        Me.SuspendLayout()
        '
        'BlendpnlBG
        '
        Me.BlendpnlBG.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Vertical, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.BlendpnlBG.Controls.Add(Me.txtNumerator)
        Me.BlendpnlBG.Controls.Add(Me.txtDenominator)
        Me.BlendpnlBG.Controls.Add(Me.lblPercentageDiv)
        Me.BlendpnlBG.Controls.Add(Me.rbtnDenominator)
        Me.BlendpnlBG.Controls.Add(Me.rbtnPercentage)
        Me.BlendpnlBG.Controls.Add(Me.lblDepreciationRateFactor)
        Me.BlendpnlBG.Controls.Add(Me.lblDiv)
        Me.BlendpnlBG.Controls.Add(Me.txtDepValue2)
        Me.BlendpnlBG.Controls.Add(Me.txtDepValue1)
        Me.BlendpnlBG.Controls.Add(Me.txtPercent)
        Me.BlendpnlBG.Controls.Add(Me.btnCompute)
        Me.BlendpnlBG.Controls.Add(Me.lblPercentageSign)
        Me.BlendpnlBG.Controls.Add(Me.lblPercent)
        Me.BlendpnlBG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlendpnlBG.Location = New System.Drawing.Point(0, 0)
        Me.BlendpnlBG.Name = "BlendpnlBG"
        Me.BlendpnlBG.Size = New System.Drawing.Size(394, 116)
        Me.BlendpnlBG.TabIndex = 0
        '
        'txtNumerator
        '
        Me.txtNumerator.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtNumerator.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtNumerator.DecimalPoint = 0
        Me.txtNumerator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumerator.Location = New System.Drawing.Point(286, 34)
        Me.txtNumerator.Name = "txtNumerator"
        Me.txtNumerator.Size = New System.Drawing.Size(100, 21)
        Me.txtNumerator.TabIndex = 8
        Me.txtNumerator.Text = "0"
        Me.txtNumerator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDenominator
        '
        Me.txtDenominator.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
        Me.txtDenominator.DataType = DrateTix.FMerge_NumberBox.intDataType.[Integer]
        Me.txtDenominator.DecimalPoint = 0
        Me.txtDenominator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDenominator.Location = New System.Drawing.Point(172, 34)
        Me.txtDenominator.Name = "txtDenominator"
        Me.txtDenominator.Size = New System.Drawing.Size(100, 21)
        Me.txtDenominator.TabIndex = 6
        Me.txtDenominator.Text = "0"
        Me.txtDenominator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPercentageDiv
        '
        Me.lblPercentageDiv.AutoSize = True
        Me.lblPercentageDiv.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentageDiv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentageDiv.Location = New System.Drawing.Point(273, 37)
        Me.lblPercentageDiv.Name = "lblPercentageDiv"
        Me.lblPercentageDiv.Size = New System.Drawing.Size(11, 15)
        Me.lblPercentageDiv.TabIndex = 7
        Me.lblPercentageDiv.Text = "/"
        '
        'rbtnDenominator
        '
        Me.rbtnDenominator.AutoSize = True
        Me.rbtnDenominator.BackColor = System.Drawing.Color.Transparent
        Me.rbtnDenominator.Location = New System.Drawing.Point(147, 39)
        Me.rbtnDenominator.Name = "rbtnDenominator"
        Me.rbtnDenominator.Size = New System.Drawing.Size(14, 13)
        Me.rbtnDenominator.TabIndex = 3
        Me.rbtnDenominator.TabStop = True
        Me.rbtnDenominator.UseVisualStyleBackColor = False
        '
        'rbtnPercentage
        '
        Me.rbtnPercentage.AutoSize = True
        Me.rbtnPercentage.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPercentage.Checked = True
        Me.rbtnPercentage.Location = New System.Drawing.Point(147, 14)
        Me.rbtnPercentage.Name = "rbtnPercentage"
        Me.rbtnPercentage.Size = New System.Drawing.Size(14, 13)
        Me.rbtnPercentage.TabIndex = 2
        Me.rbtnPercentage.TabStop = True
        Me.rbtnPercentage.UseVisualStyleBackColor = False
        '
        'lblDepreciationRateFactor
        '
        Me.lblDepreciationRateFactor.AutoSize = True
        Me.lblDepreciationRateFactor.BackColor = System.Drawing.Color.Transparent
        Me.lblDepreciationRateFactor.Location = New System.Drawing.Point(8, 63)
        Me.lblDepreciationRateFactor.Name = "lblDepreciationRateFactor"
        Me.lblDepreciationRateFactor.Size = New System.Drawing.Size(126, 13)
        Me.lblDepreciationRateFactor.TabIndex = 9
        Me.lblDepreciationRateFactor.Text = "Depreciation Rate Factor"
        '
        'lblDiv
        '
        Me.lblDiv.AutoSize = True
        Me.lblDiv.BackColor = System.Drawing.Color.Transparent
        Me.lblDiv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiv.Location = New System.Drawing.Point(273, 62)
        Me.lblDiv.Name = "lblDiv"
        Me.lblDiv.Size = New System.Drawing.Size(11, 15)
        Me.lblDiv.TabIndex = 11
        Me.lblDiv.Text = "/"
        '
        'txtDepValue2
        '
        Me.txtDepValue2.DataType = "integer"
        Me.txtDepValue2.DecimalPoint = CType(0, Short)
        Me.txtDepValue2.Location = New System.Drawing.Point(286, 59)
        Me.txtDepValue2.Name = "txtDepValue2"
        Me.txtDepValue2.Size = New System.Drawing.Size(100, 20)
        Me.txtDepValue2.TabIndex = 12
        Me.txtDepValue2.Text = "0"
        Me.txtDepValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDepValue1
        '
        Me.txtDepValue1.DataType = "integer"
        Me.txtDepValue1.DecimalPoint = CType(0, Short)
        Me.txtDepValue1.Location = New System.Drawing.Point(171, 59)
        Me.txtDepValue1.Name = "txtDepValue1"
        Me.txtDepValue1.Size = New System.Drawing.Size(100, 20)
        Me.txtDepValue1.TabIndex = 10
        Me.txtDepValue1.Text = "0"
        Me.txtDepValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPercent
        '
        Me.txtPercent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtPercent.DataType = "numeric"
        Me.txtPercent.DecimalPoint = CType(0, Short)
        Me.txtPercent.Location = New System.Drawing.Point(173, 10)
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.Size = New System.Drawing.Size(100, 20)
        Me.txtPercent.TabIndex = 4
        Me.txtPercent.Tag = "Percent"
        Me.txtPercent.Text = "0.00"
        Me.txtPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCompute
        '
        Me.btnCompute.Location = New System.Drawing.Point(315, 85)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New System.Drawing.Size(75, 23)
        Me.btnCompute.TabIndex = 13
        Me.btnCompute.Text = "Compute"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'lblPercentageSign
        '
        Me.lblPercentageSign.AutoSize = True
        Me.lblPercentageSign.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentageSign.Location = New System.Drawing.Point(279, 13)
        Me.lblPercentageSign.Name = "lblPercentageSign"
        Me.lblPercentageSign.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentageSign.TabIndex = 5
        Me.lblPercentageSign.Text = "%"
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.Location = New System.Drawing.Point(8, 14)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(93, 13)
        Me.lblPercent.TabIndex = 1
        Me.lblPercent.Text = "Depreciation Rate"
        '
        'M_AR_Percent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 116)
        Me.Controls.Add(Me.BlendpnlBG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "M_AR_Percent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compute Depreciation"
        Me.BlendpnlBG.ResumeLayout(False)
        Me.BlendpnlBG.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BlendpnlBG As VbPowerPack.BlendPanel
    Friend WithEvents lblDepreciationRateFactor As System.Windows.Forms.Label
    Friend WithEvents lblDiv As System.Windows.Forms.Label
    Friend WithEvents txtDepValue2 As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtDepValue1 As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtPercent As FMergeControl.FMerge_NumberBox
    Friend WithEvents btnCompute As System.Windows.Forms.Button
    Friend WithEvents lblPercentageSign As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents rbtnDenominator As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents txtNumerator As DrateTix.FMerge_NumberBox
    Friend WithEvents txtDenominator As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPercentageDiv As System.Windows.Forms.Label
End Class
