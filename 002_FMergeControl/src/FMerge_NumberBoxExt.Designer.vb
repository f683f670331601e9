<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMerge_NumberBoxExt
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ExtFMerge_Panel = New FMerge_Panel()
        Me.ExtFMerge_NumberBox = New FMerge_NumberBox()
        Me.ExtFMerge_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExtFMerge_Panel
        '
        Me.ExtFMerge_Panel.BackColor = System.Drawing.Color.Empty
        Me.ExtFMerge_Panel.BackColor2 = System.Drawing.Color.Empty
        Me.ExtFMerge_Panel.BorderColor = System.Drawing.Color.RoyalBlue
        Me.ExtFMerge_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtFMerge_Panel.Controls.Add(Me.ExtFMerge_NumberBox)
        Me.ExtFMerge_Panel.Curvature = 50
        Me.ExtFMerge_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtFMerge_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ExtFMerge_Panel.Name = "ExtFMerge_Panel"
        Me.ExtFMerge_Panel.Size = New System.Drawing.Size(158, 23)
        Me.ExtFMerge_Panel.TabIndex = 1
        '
        'ExtFMerge_NumberBox
        '
        Me.ExtFMerge_NumberBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExtFMerge_NumberBox.DataType = "integer"
        Me.ExtFMerge_NumberBox.DecimalPoint = 0
        Me.ExtFMerge_NumberBox.Location = New System.Drawing.Point(14, 5)
        Me.ExtFMerge_NumberBox.Name = "ExtFMerge_NumberBox"
        Me.ExtFMerge_NumberBox.Size = New System.Drawing.Size(130, 13)
        Me.ExtFMerge_NumberBox.TabIndex = 3
        Me.ExtFMerge_NumberBox.Text = "0"
        Me.ExtFMerge_NumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FMerge_NumberBoxExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ExtFMerge_Panel)
        Me.Name = "FMerge_NumberBoxExt"
        Me.Size = New System.Drawing.Size(158, 23)
        Me.ExtFMerge_Panel.ResumeLayout(False)
        Me.ExtFMerge_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExtFMerge_Panel As FMerge_Panel
    Friend WithEvents ExtFMerge_NumberBox As FMerge_NumberBox

End Class
