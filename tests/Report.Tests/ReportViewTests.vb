Imports System.IO
Imports FMergerReport
Imports Microsoft.Reporting.WinForms
Imports NPOI.SS.UserModel
Imports Xunit

''' <summary>
''' The report window and the export to Excel of part 003, as the program calls them (gclsReport).
''' gf_ExecuteReport reads LanleTor.lic beside the program (here the test host), so each test of
''' it writes one there and puts back what was there before.
''' </summary>
Public Class ReportViewTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so these fields capture the licence file as it
    ''' stood just before that test writes its own.
    ''' </summary>
    Private ReadOnly sLicencePath As String = Path.Combine(Application.StartupPath, "LanleTor.lic")
    ''' <summary>
    ''' Nothing when no licence existed, which tells Dispose to delete rather than restore.
    ''' </summary>
    Private ReadOnly bytOldLicence As Byte() = If(File.Exists(sLicencePath), File.ReadAllBytes(sLicencePath), Nothing)

    ''' <summary>
    ''' xUnit calls this after each test, failed ones too, so a test's licence never outlives it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If bytOldLicence Is Nothing Then
            File.Delete(sLicencePath)
        Else
            File.WriteAllBytes(sLicencePath, bytOldLicence)
        End If
    End Sub

    ''' <summary>
    ''' Two rows, the second with a fractional amount, so the viewer and the workbook can be checked
    ''' on text and on a decimal that must not be rounded.
    ''' </summary>
    Private Shared Function Schedule() As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("Finproc_Rpt_AR_ScheduleO")
        dt.Columns.Add("AssetItem", GetType(String))
        dt.Columns.Add("QualifyingExpenditure", GetType(Decimal))
        dt.Rows.Add("Motor vehicle", 120000D)
        dt.Rows.Add("Office equipment", 8500.5D)
        Return ds
    End Function

    ''' <summary>
    ''' Writes the licence as dataset XML with one M_SecurityInformation row. blnTrial becomes the
    ''' text True or False in TrialVersion, the field the two viewer tests differ on.
    ''' </summary>
    Private Sub WriteLicence(ByVal blnTrial As Boolean)
        Dim ds As New DataSet("NewDataSet")
        Dim dt As DataTable = ds.Tables.Add("M_SecurityInformation")
        For Each sColumn As String In {"CompanyName", "CompanyRegister", "RegisterUser", "RegisterEmail", "RegisterUnique", "RegisterKey", "ProductID", "TrialVersion", "ActivationKey"}
            dt.Columns.Add(sColumn, GetType(String))
        Next
        dt.Rows.Add("ABC Sdn Bhd", "12345-X", "Tester", "tester@example.com", "U1", "K1", "P1", blnTrial.ToString, "A1")
        ds.WriteXml(sLicencePath)
    End Sub

    ''' <summary>
    ''' Searches depth-first in Controls order. A matching child is returned before its own children
    ''' are searched, and Nothing comes back when no control of type T exists.
    ''' </summary>
    Private Shared Function FindControl(Of T As Control)(ByVal ctlParent As Control) As T
        For Each ctlChild As Control In ctlParent.Controls
            If TypeOf ctlChild Is T Then Return DirectCast(ctlChild, T)
            Dim ctlFound As T = FindControl(Of T)(ctlChild)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ExecuteReportShowsTheFirstTableInTheContainer()
        WriteLicence(False)
        Dim frmReport As Form = New clsReportView().gf_ExecuteReport(Schedule(), "Schedule O", "DS_Temp_Rpt_QuanliyingSummary", "Rpt_AR_ScheduleO.rdlc", "ABC Sdn Bhd")
        Try
            Assert.IsType(Of Rpt_Container)(frmReport)
            Assert.Equal("Reports Schedule O", frmReport.Text)
            ' The form is shown and pending messages run before the viewer's grid is looked for.
            frmReport.Show()
            Application.DoEvents()
            Dim rvReport As ReportViewer = FindControl(Of ReportViewer)(frmReport)
            ' The viewer is named after the report title passed in, and with a non-trial licence
            ' its toolbar shows.
            Assert.Equal("Schedule O", rvReport.Name)
            Assert.True(rvReport.ShowToolBar)
            Dim dgvData As DataGridView = FindControl(Of DataGridView)(rvReport)
            Assert.Equal(2, dgvData.Rows.Count)
            ' Row 1 is the second row of the schedule, so the grid keeps the table's order with
            ' the decimal 8500.5 intact.
            Assert.Equal("Office equipment", dgvData.Rows(1).Cells(0).Value)
            Assert.Equal(8500.5D, dgvData.Rows(1).Cells(1).Value)
        Finally
            ' Closed and disposed even when an assertion fails, since tests run one at a time on
            ' the same display.
            frmReport.Close()
            frmReport.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TrialLicenceHidesTheViewerToolBar()
        ' Same call with a trial licence. The form is never shown, only checked and disposed.
        WriteLicence(True)
        Dim frmReport As Form = New clsReportView().gf_ExecuteReport(Schedule(), "Schedule O", "DS_Temp_Rpt_QuanliyingSummary", "Rpt_AR_ScheduleO.rdlc", "ABC Sdn Bhd")
        Try
            Assert.False(FindControl(Of ReportViewer)(frmReport).ShowToolBar)
        Finally
            frmReport.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteExcelWritesAWorkbookThatReadsBackWithTheRows()
        ' A fresh folder per run, removed with its contents afterwards, so no earlier export can
        ' be read back by mistake.
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "ReportTests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        Try
            Assert.True(New clsReportView().gf_ExecuteExcel(True, New ReportViewer, Schedule(), "NTFSAutomation", "DS_Temp_Rpt_QuanliyingSummary", _
                                                            "Rpt_AR_ARCAItemExport.rdlc", "Export", "ABC", "", sFolder, ""))
            ' The workbook is the export name plus .xls, written straight into the folder passed.
            Using fsBook As New FileStream(sFolder & "\" & "Export.xls", FileMode.Open)
                ' The sheet takes its name from the report file without .rdlc.
                Dim oSheet As ISheet = WorkbookFactory.Create(fsBook).GetSheet("Rpt_AR_ARCAItemExport")
                ' LastRowNum is zero-based: 2 means a header row and the two data rows.
                Assert.Equal(2, oSheet.LastRowNum)
                Assert.Equal("AssetItem", oSheet.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal("Motor vehicle", oSheet.GetRow(1).GetCell(0).StringCellValue)
                Assert.Equal(120000, oSheet.GetRow(1).GetCell(1).NumericCellValue)
                Assert.Equal(8500.5, oSheet.GetRow(2).GetCell(1).NumericCellValue)
            End Using
        Finally
            Directory.Delete(sFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteExcelWithoutTablesWritesNothing()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "ReportTests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        Try
            ' An empty DataSet makes the export return False and leaves the folder empty.
            Assert.False(New clsReportView().gf_ExecuteExcel(True, New ReportViewer, New DataSet, "NTFSAutomation", "DS_Temp_Rpt_QuanliyingSummary", _
                                                             "Rpt_AR_ARCAItemExport.rdlc", "Export", "ABC", "", sFolder, ""))
            Assert.Empty(Directory.GetFiles(sFolder))
        Finally
            Directory.Delete(sFolder, True)
        End Try
    End Sub

End Class
