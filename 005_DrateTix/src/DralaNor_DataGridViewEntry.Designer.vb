Partial Class FMerge_DataGridViewEntry
    Inherits System.Windows.Forms.DataGridView

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        DGVRowAlternatingColour = DGVAlternatingColour
        DGVRowAlternatingRowColour = DGVAlternatingRowColour
        DGVRowSelectionColor = DGVSelectionRowColor

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMerge_DataGridViewEntry))
        Me.GridOption = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolDeleteRow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolDeleteAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolCopyAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintForm = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.GridOption.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridOption
        '
        Me.GridOption.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolDeleteRow, Me.ToolDeleteAll, Me.ToolAdd, Me.ToolPrint, Me.ToolCopy, Me.ToolCopyAll, Me.ToolPaste})
        Me.GridOption.Name = "DeleteRow"
        Me.GridOption.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.GridOption.Size = New System.Drawing.Size(151, 158)
        Me.GridOption.Text = "Grid Option"
        '
        'ToolDeleteRow
        '
        Me.ToolDeleteRow.Name = "ToolDeleteRow"
        Me.ToolDeleteRow.Size = New System.Drawing.Size(150, 22)
        Me.ToolDeleteRow.Tag = "DeleteRow"
        Me.ToolDeleteRow.Text = "Delete Row"
        '
        'ToolDeleteAll
        '
        Me.ToolDeleteAll.Name = "ToolDeleteAll"
        Me.ToolDeleteAll.Size = New System.Drawing.Size(150, 22)
        Me.ToolDeleteAll.Tag = "DeleteAll"
        Me.ToolDeleteAll.Text = "Delete All Row"
        '
        'ToolAdd
        '
        Me.ToolAdd.Name = "ToolAdd"
        Me.ToolAdd.Size = New System.Drawing.Size(150, 22)
        Me.ToolAdd.Text = "Add Row"
        '
        'ToolPrint
        '
        Me.ToolPrint.Name = "ToolPrint"
        Me.ToolPrint.Size = New System.Drawing.Size(150, 22)
        Me.ToolPrint.Text = "Print"
        '
        'ToolCopy
        '
        Me.ToolCopy.Name = "ToolCopy"
        Me.ToolCopy.Size = New System.Drawing.Size(150, 22)
        Me.ToolCopy.Tag = "ToolCopy"
        Me.ToolCopy.Text = "Copy Row"
        '
        'ToolCopyAll
        '
        Me.ToolCopyAll.Name = "ToolCopyAll"
        Me.ToolCopyAll.Size = New System.Drawing.Size(150, 22)
        Me.ToolCopyAll.Tag = "ToolCopyAll"
        Me.ToolCopyAll.Text = "Copy All Row"
        '
        'ToolPaste
        '
        Me.ToolPaste.Enabled = False
        Me.ToolPaste.Name = "ToolPaste"
        Me.ToolPaste.Size = New System.Drawing.Size(150, 22)
        Me.ToolPaste.Tag = "ToolPaste"
        Me.ToolPaste.Text = "Paste"
        '
        'PrintForm
        '
        Me.PrintForm.DocumentName = "document"
        Me.PrintForm.Form = Nothing
        Me.PrintForm.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm.PrinterSettings = CType(resources.GetObject("PrintForm.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm.PrintFileName = Nothing
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'DralaNor_DataGridViewEntry
        '
        Me.AllowUserToDeleteRows = False
        Me.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridOption.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GridOption As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolDeleteRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolCopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintForm As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog

End Class
