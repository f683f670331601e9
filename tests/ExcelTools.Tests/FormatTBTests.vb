Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The trial-balance formatter (T_AR_FormatTB) as a user works it: import folder, export folder, the column
''' letters and start row, Import lists the folder's workbooks, each is ticked, Process writes each one's
''' trial balance as a workbook of its own in the export folder; a workbook with a bad row gets the row's message.
''' </summary>
<Collection("Excel")>
Public Class FormatTBTests

    Private ReadOnly dbExcel As ExcelDatabase

    Public Sub New(ByVal dbFixture As ExcelDatabase)
        dbExcel = dbFixture
    End Sub

    <Fact>
    Public Sub FormatTB_ReformatsEachWorkbookOfTheFolder_RefusesOneWithABadDebit()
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
        ' A third workbook whose debit is no number.
        dbExcel.Workbook("tb-in/West.xlsx", "Ledger", {"West branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", "ten", Nothing}, _
            New Object() {"4000", "Sales", Nothing, 10})
        BaseDatabase.ProgramGlobal("AnimatedSplashFrom") = New FinDefTax.Animated

        Using scr As New Screen(New FinDefTax.T_AR_FormatTB)
            Dim dicText As New Dictionary(Of String, String) From {{"txtImportLocation", sImport}, {"txtExportLocation", sExport}, {"txtAccCode", "A"}, _
                {"txtDesc", "B"}, {"txtDr", "C"}, {"txtCr", "D"}, {"txtStartRow", "3"}, {"txtPrefix", "TB"}}
            For Each kv As KeyValuePair(Of String, String) In dicText
                scr.Type(kv.Key, kv.Value)
            Next
            scr.Run(Sub() CType(scr.Control("BtnImport"), Button).PerformClick())
            Dim dgExcel As DataGridView = CType(scr.Control("dgExcel"), DataGridView)
            Assert.Equal({"North.xlsx", "South.xlsx", "West.xlsx"}, dgExcel.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s).ToArray)
            For Each rowFile As DataGridViewRow In dgExcel.Rows
                rowFile.Cells(4).Value = True
            Next
            Dim btnProcess As Control = scr.Control("tlbBsForm").Controls.Find("btnProcess", True)(0)
            scr.Run(Sub() btnProcess.GetType.GetMethod("PerformClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(btnProcess, Nothing))

            Dim dicStatus As Dictionary(Of String, String) = dgExcel.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells("Status").Value))
            Assert.Equal("Completed", dicStatus("North.xlsx"))
            Assert.Equal("Completed", dicStatus("South.xlsx"))
            Assert.StartsWith("Invalid value in debit," & vbCrLf & "at row", dicStatus("West.xlsx"))
            Dim lstNorth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_North.xls"), "TB")
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "1000" AndAlso r(1) = "Cash at bank" AndAlso r(2).Replace(",", "") = "1500.50")
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "2000" AndAlso r(3).Replace(",", "") = "1500.50")
            Dim lstSouth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_South.xls"), "TB")
            Assert.Contains(lstSouth, Function(r) r.Length >= 4 AndAlso r(0) = "4000" AndAlso r(1) = "Sales")
            Assert.False(File.Exists(Path.Combine(sExport, "TB_West.xls")))
            Assert.False(File.Exists(Path.Combine(sExport, "TempFilezzz000999.xls")))
        End Using
    End Sub

End Class
