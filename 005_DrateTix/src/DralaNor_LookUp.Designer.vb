<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMerge_LookUp
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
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
    Me.btnLookUp = New System.Windows.Forms.Button()
    Me.txtLookUp = New System.Windows.Forms.TextBox()
    Me.SuspendLayout()
    '
    'btnLookUp
    '
    Me.btnLookUp.BackColor = System.Drawing.Color.Transparent
    Me.btnLookUp.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnLookUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnLookUp.Image = My.Resources.Resources.lookup
    Me.btnLookUp.Location = New System.Drawing.Point(128, 0)
    Me.btnLookUp.Name = "btnLookUp"
    Me.btnLookUp.Size = New System.Drawing.Size(27, 21)
    Me.btnLookUp.TabIndex = 1
    Me.btnLookUp.TabStop = False
    Me.btnLookUp.UseVisualStyleBackColor = False
    '
    'txtLookUp
    '
    Me.txtLookUp.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtLookUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLookUp.Location = New System.Drawing.Point(0, 0)
    Me.txtLookUp.Name = "txtLookUp"
    Me.txtLookUp.Size = New System.Drawing.Size(128, 21)
    Me.txtLookUp.TabIndex = 2
    '
    'DralaNor_LookUp
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Transparent
    Me.Controls.Add(Me.txtLookUp)
    Me.Controls.Add(Me.btnLookUp)
    Me.Name = "DralaNor_LookUp"
    Me.Size = New System.Drawing.Size(155, 21)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnLookUp As System.Windows.Forms.Button
  Friend WithEvents txtLookUp As System.Windows.Forms.TextBox

End Class
