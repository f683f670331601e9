Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The trial-balance formatter (T_AR_FormatTB) as a user works it: import folder, export folder, the column
''' letters and start row, Import lists the folder's workbooks, each is ticked, Process writes each one's
''' trial balance as a workbook of its own in the export folder.
''' </summary>
<Collection("Excel")>
Public Class FormatTBTests

    Private ReadOnly dbExcel As ExcelDatabase

    Public Sub New(ByVal dbFixture As ExcelDatabase)
        dbExcel = dbFixture
    End Sub

    <Fact>
    Public Sub FormatTB_ReformatsEachWorkbookOfTheFolder()
        Dim sImport As String = Path.Combine(dbExcel.Folder, "tb-in")
        Dim sExport As String = Path.Combine(dbExcel.Folder, "tb-out")
        Directory.CreateDirectory(sImport)
        Directory.CreateDirectory(sExport)
        dbExcel.Workbook("tb-in/North.xlsx", "Ledger", {"North branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", 1500.5, Nothing}, _
            New Object() {"2000", "Trade payables", Nothing, 1500.5})
        dbExcel.Workbook("tb-in/South.xlsx", "Ledger", {"South branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", 700, Nothing}, _
            New Object() {"4000", "Sales", Nothing, 700})
        BaseDatabase.ProgramGlobal("AnimatedSplashFrom") = New FinDefTax.Animated

        Using frmFormat As New FinDefTax.T_AR_FormatTB
            Dim mwMessages As New MessageWatch(frmFormat)
            mwMessages.Run(Sub() frmFormat.Show())
            Dim dicText As New Dictionary(Of String, String) From {{"txtImportLocation", sImport}, {"txtExportLocation", sExport}, {"txtAccCode", "A"}, _
                {"txtDesc", "B"}, {"txtDr", "C"}, {"txtCr", "D"}, {"txtStartRow", "3"}, {"txtPrefix", "TB"}}
            For Each kv As KeyValuePair(Of String, String) In dicText
                frmFormat.Controls.Find(kv.Key, True)(0).Text = kv.Value
            Next
            Dim bf As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            mwMessages.Run(Sub() GetType(FinDefTax.T_AR_FormatTB).GetMethod("BtnImport_Click", bf).Invoke(frmFormat, {Nothing, EventArgs.Empty}))
            Dim dgExcel As DataGridView = CType(frmFormat.Controls.Find("dgExcel", True)(0), DataGridView)
            Assert.Equal({"North.xlsx", "South.xlsx"}, dgExcel.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s).ToArray)
            For Each rowFile As DataGridViewRow In dgExcel.Rows
                rowFile.Cells(4).Value = True
            Next
            mwMessages.Run(Sub() GetType(FinDefTax.T_AR_FormatTB).GetMethod("tlbBsForm_ToolBarbtnProcess_Click", bf).Invoke(frmFormat, Nothing))

            Assert.All(dgExcel.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal("Completed", CStr(r.Cells("Status").Value)))
            Dim lstNorth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_North.xls"), "TB")
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "1000" AndAlso r(1) = "Cash at bank" AndAlso r(2).Replace(",", "") = "1500.50")
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "2000" AndAlso r(3).Replace(",", "") = "1500.50")
            Dim lstSouth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_South.xls"), "TB")
            Assert.Contains(lstSouth, Function(r) r.Length >= 4 AndAlso r(0) = "4000" AndAlso r(1) = "Sales")
            Assert.False(File.Exists(Path.Combine(sExport, "TempFilezzz000999.xls")))
        End Using
    End Sub

End Class
