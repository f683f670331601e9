' Stand-in for Microsoft.Reporting.WinForms.ReportViewer: a plain WinForms control with no
' report layouts. RefreshReport shows the report's name and parameters above its bound data
' tables, one grid per data source (one tab each when there are several). Its toolbar holds an
' Excel export (LocalReport.Render("Excel")); ShowToolBar False hides the toolbar. The other
' Show* settings are kept and have no part of their own here.
Imports System.IO

Namespace Microsoft.Reporting.WinForms

    ''' <summary>
    ''' The toolbar is added last, so it docks topmost; the heading label sits below it and the
    ''' panel fills the rest. RefreshReport disposes the panel's old grids or tabs before adding new
    ''' ones, and each grid is read-only and bound directly to its data table. Reset swaps in a new
    ''' LocalReport, so data sources and parameters set on the old one no longer reach the view. The
    ''' export button writes the Render output to the file the user picks.
    ''' </summary>
    Public Class ReportViewer
        Inherits System.Windows.Forms.UserControl

        Private p_LocalReport As New LocalReport
        Private ReadOnly tsToolBar As New ToolStrip
        Private ReadOnly tsbExport As New ToolStripButton("Export to Excel")
        Private ReadOnly lblReport As New Label
        Private ReadOnly pnlReport As New Panel

        Public Sub New()
            lblReport.Dock = DockStyle.Top
            lblReport.AutoSize = False
            lblReport.Height = 40
            lblReport.Font = New Drawing.Font(Me.Font, Drawing.FontStyle.Bold)
            pnlReport.Dock = DockStyle.Fill
            tsToolBar.Dock = DockStyle.Top
            tsToolBar.Items.Add(tsbExport)
            AddHandler tsbExport.Click, AddressOf tsbExport_Click
            Me.Controls.Add(pnlReport)
            Me.Controls.Add(lblReport)
            Me.Controls.Add(tsToolBar)
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return p_LocalReport
            End Get
        End Property

        Public Property ShowToolBar As Boolean
            Get
                Return tsToolBar.Visible
            End Get
            Set(ByVal value As Boolean)
                tsToolBar.Visible = value
            End Set
        End Property

        Public Property ShowExportButton As Boolean
            Get
                Return tsbExport.Visible
            End Get
            Set(ByVal value As Boolean)
                tsbExport.Visible = value
            End Set
        End Property

        Public Property ShowBackButton As Boolean = True
        Public Property ShowContextMenu As Boolean = True
        Public Property ShowCredentialPrompts As Boolean = True
        Public Property ShowDocumentMapButton As Boolean = True
        Public Property ShowFindControls As Boolean = True
        Public Property ShowPageNavigationControls As Boolean = True
        Public Property ShowParameterPrompts As Boolean = True
        Public Property ShowPromptAreaButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowStopButton As Boolean = True

        ''' <summary>
        ''' Drops the report, its data sources and parameters, and clears the display.
        ''' </summary>
        Public Sub Reset()
            p_LocalReport = New LocalReport
            ClearReport()
            lblReport.Text = ""
        End Sub

        ''' <summary>
        ''' Shows the report as it stands: its name and parameters, then its data.
        ''' </summary>
        Public Sub RefreshReport()
            ClearReport()

            Dim sbHeading As New System.Text.StringBuilder(p_LocalReport.ReportName)
            For Each oParam As ReportParameter In p_LocalReport.Parameters
                sbHeading.Append(If(sbHeading.Length = 0, "", "    ")).Append(oParam.Name).Append(": ").Append(oParam.Value)
            Next
            lblReport.Text = sbHeading.ToString

            If p_LocalReport.DataSources.Count = 1 Then
                pnlReport.Controls.Add(NewGrid(p_LocalReport.DataSources(0)))
            ElseIf p_LocalReport.DataSources.Count > 1 Then
                Dim tabSources As New TabControl
                tabSources.Dock = DockStyle.Fill
                For Each oSource As ReportDataSource In p_LocalReport.DataSources
                    Dim tpSource As New TabPage(oSource.Name)
                    tpSource.Controls.Add(NewGrid(oSource))
                    tabSources.TabPages.Add(tpSource)
                Next
                pnlReport.Controls.Add(tabSources)
            End If
        End Sub

        Private Function NewGrid(ByVal oSource As ReportDataSource) As DataGridView
            Dim dgvData As New DataGridView
            dgvData.Name = oSource.Name
            dgvData.Dock = DockStyle.Fill
            dgvData.ReadOnly = True
            dgvData.AllowUserToAddRows = False
            dgvData.AllowUserToDeleteRows = False
            dgvData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            dgvData.DataSource = oSource.Value
            Return dgvData
        End Function

        Private Sub ClearReport()
            For Each ctlOld As Control In pnlReport.Controls.Cast(Of Control).ToList
                ctlOld.Dispose()
            Next
            pnlReport.Controls.Clear()
        End Sub

        Private Sub tsbExport_Click(ByVal sender As Object, ByVal e As EventArgs)
            Using dlgSave As New SaveFileDialog
                dlgSave.Filter = "Excel (*.xls)|*.xls"
                dlgSave.FileName = p_LocalReport.ReportName
                If dlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim sMime As String = Nothing, sEncoding As String = Nothing, sExtension As String = Nothing
                Dim sStreams As String() = Nothing
                Dim oWarnings As Warning() = Nothing
                File.WriteAllBytes(dlgSave.FileName, p_LocalReport.Render("Excel", Nothing, sMime, sEncoding, sExtension, sStreams, oWarnings))
            End Using
        End Sub

    End Class

End Namespace
