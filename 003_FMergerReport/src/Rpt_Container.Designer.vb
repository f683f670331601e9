<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rpt_Container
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
        Me.RptViewer = New Microsoft.Reporting.WinForms.ReportViewer
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'RptViewer
        '
        Me.RptViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RptViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RptViewer.Location = New System.Drawing.Point(0, 0)
        Me.RptViewer.Name = "RptViewer"
        Me.RptViewer.ShowBackButton = False
        Me.RptViewer.ShowContextMenu = False
        Me.RptViewer.ShowCredentialPrompts = False
        Me.RptViewer.ShowDocumentMapButton = False
        Me.RptViewer.ShowExportButton = False
        Me.RptViewer.ShowFindControls = False
        Me.RptViewer.ShowPageNavigationControls = False
        Me.RptViewer.ShowParameterPrompts = False
        Me.RptViewer.ShowPromptAreaButton = False
        Me.RptViewer.ShowRefreshButton = False
        Me.RptViewer.ShowStopButton = False
        Me.RptViewer.Size = New System.Drawing.Size(535, 399)
        Me.RptViewer.TabIndex = 0
        Me.RptViewer.UseWaitCursor = True
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.CheckFileExists = True
        '
        'Rpt_Container
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 399)
        Me.Controls.Add(Me.RptViewer)
        Me.MaximizeBox = False
        Me.Name = "Rpt_Container"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rpt_Container"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RptViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

End Class
