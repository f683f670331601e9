<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T_ImportQualifyingAndNon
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
        Me.tsImport = New System.Windows.Forms.ToolStrip
        Me.ImportToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.cmbPeriod = New System.Windows.Forms.ComboBox
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.tsImport.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsImport
        '
        Me.tsImport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportToolStripButton, Me.CloseToolStripButton})
        Me.tsImport.Name = "tsImport"
        Me.ImportToolStripButton.Name = "ImportToolStripButton"
        Me.ImportToolStripButton.Text = "&Import"
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "&Close"
        '
        'the workbook and the period
        '
        Me.lblLocation.Location = New System.Drawing.Point(12, 43)
        Me.lblLocation.Size = New System.Drawing.Size(100, 20)
        Me.lblLocation.Text = "Import File"
        Me.txtLocation.Location = New System.Drawing.Point(115, 40)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(330, 20)
        Me.btnBrowse.Location = New System.Drawing.Point(450, 38)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.Text = "..."
        Me.lblPeriod.Location = New System.Drawing.Point(12, 73)
        Me.lblPeriod.Size = New System.Drawing.Size(100, 20)
        Me.lblPeriod.Text = "Financial Period"
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.Location = New System.Drawing.Point(115, 70)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(100, 21)
        Me.OpenFileDialog.Filter = "Excel files (*.xls;*.xlsx)|*.xls;*.xlsx"
        '
        'T_ImportQualifyingAndNon
        '
        Me.ClientSize = New System.Drawing.Size(494, 110)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLocation, Me.txtLocation, Me.btnBrowse, Me.lblPeriod, Me.cmbPeriod, Me.tsImport})
        Me.Name = "T_ImportQualifyingAndNon"
        Me.Text = "Import Qualifying and Non Qualifying Expenditures"
        Me.tsImport.ResumeLayout(False)
        Me.tsImport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsImport As System.Windows.Forms.ToolStrip
    Friend WithEvents ImportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
End Class
