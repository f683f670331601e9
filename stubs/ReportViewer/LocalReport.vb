' Stand-in for Microsoft.Reporting.WinForms.LocalReport (ReportViewer): the report is its bound
' data tables and its parameters. Render("Excel") writes that data as a real .xls workbook
' through NPOI: one sheet per data source, the headings in row 1 and the rows below. Where the
' embedded .rdlc layout (ReportEmbeddedResource, in any loaded assembly) has a table over the
' data set, the headings are its first row's and each column the field of the cell below;
' else the data table's column captions over its columns. A report with one data source names
' its sheet after the report file (ReportEmbeddedResource "FMergerReport.COAMissingList.rdlc"
' gives "COAMissingList"); several data sources give Sheet1, Sheet2 and so on, in the order
' they were added.
Imports System.IO
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Namespace Microsoft.Reporting.WinForms

    Public Class LocalReport

        Private ReadOnly p_DataSources As New ReportDataSourceCollection
        Friend ReadOnly Parameters As New List(Of ReportParameter)

        Public Property ReportEmbeddedResource As String

        Public ReadOnly Property DataSources As ReportDataSourceCollection
            Get
                Return p_DataSources
            End Get
        End Property

        ''' <summary>
        ''' A parameter set again replaces its earlier value.
        ''' </summary>
        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            For Each oParam As ReportParameter In parameters
                Me.Parameters.RemoveAll(Function(p) p.Name = oParam.Name)
                Me.Parameters.Add(oParam)
            Next
        End Sub

        ''' <summary>
        ''' The report's name: the resource name less its namespace and its ".rdlc".
        ''' </summary>
        Friend ReadOnly Property ReportName As String
            Get
                Dim sName As String = If(ReportEmbeddedResource, "")
                If sName.ToLower.EndsWith(".rdlc") Then sName = sName.Substring(0, sName.Length - 5)
                Return sName.Substring(sName.LastIndexOf(".") + 1)
            End Get
        End Property

        ''' <summary>
        ''' The table over data set sDataSet in the embedded layout: each heading of its first row
        ''' with the data column of the field its second row shows below it. Nothing without one.
        ''' </summary>
        Private Function LayoutColumns(ByVal sDataSet As String) As List(Of (Heading As String, Column As String))
            Dim oAssembly As System.Reflection.Assembly = AppDomain.CurrentDomain.GetAssemblies.FirstOrDefault( _
                Function(a) Not a.IsDynamic AndAlso a.GetManifestResourceInfo(If(ReportEmbeddedResource, "")) IsNot Nothing)
            If oAssembly Is Nothing Then Return Nothing
            Dim xReport As XElement
            Using oStream As Stream = oAssembly.GetManifestResourceStream(ReportEmbeddedResource)
                xReport = XElement.Load(oStream)
            End Using
            Dim ns As XNamespace = xReport.Name.Namespace
            Dim xTable As XElement = xReport.Descendants(ns + "Tablix").FirstOrDefault(Function(t) CStr(t.Element(ns + "DataSetName")) = sDataSet)
            If xTable Is Nothing Then Return Nothing
            Dim dicFields As Dictionary(Of String, String) = xReport.Descendants(ns + "DataSet").First(Function(d) d.@Name = sDataSet) _
                .Descendants(ns + "Field").ToDictionary(Function(f) f.@Name, Function(f) CStr(f.Element(ns + "DataField")))
            Dim lstRows = xTable.Descendants(ns + "TablixRow").Take(2).Select(Function(r) r.Descendants(ns + "TablixCell") _
                .Select(Function(c) c.Descendants(ns + "Value").First.Value).ToList).ToList
            Return lstRows(0).Select(Function(sHeading, i) (sHeading, dicFields(Regex.Match(lstRows(1)(i), "Fields!(\w+)\.Value").Groups(1).Value))).ToList
        End Function

        Public Function Render(ByVal format As String, ByVal deviceInfo As String, ByRef mimeType As String, ByRef encoding As String, _
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            If Not String.Equals(format, "Excel", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("The report stand-in renders only to Excel, not to " & format & ".")
            End If

            Dim oBook As New HSSFWorkbook
            Dim oHeadStyle As ICellStyle = oBook.CreateCellStyle
            Dim oBold As IFont = oBook.CreateFont
            oBold.IsBold = True
            oHeadStyle.SetFont(oBold)
            Dim oDateStyle As ICellStyle = oBook.CreateCellStyle
            oDateStyle.DataFormat = oBook.CreateDataFormat.GetFormat("dd/mm/yyyy")

            For iSource As Integer = 0 To p_DataSources.Count - 1
                Dim sSheetName As String = If(p_DataSources.Count = 1 And ReportName <> "", ReportName, "Sheet" & (iSource + 1))
                Dim oSheet As ISheet = oBook.CreateSheet(sSheetName)
                Dim dtData As DataTable = p_DataSources(iSource).Value
                If dtData Is Nothing Then Continue For

                Dim oColumns As List(Of (Heading As String, Column As String)) = If(LayoutColumns(p_DataSources(iSource).Name), _
                    dtData.Columns.Cast(Of DataColumn).Select(Function(c) (c.Caption, c.ColumnName)).ToList)
                Dim oRow As IRow = oSheet.CreateRow(0)
                For iCol As Integer = 0 To oColumns.Count - 1
                    Dim oCell As ICell = oRow.CreateCell(iCol)
                    oCell.SetCellValue(oColumns(iCol).Heading)
                    oCell.CellStyle = oHeadStyle
                Next

                For iRow As Integer = 0 To dtData.Rows.Count - 1
                    oRow = oSheet.CreateRow(iRow + 1)
                    For iCol As Integer = 0 To oColumns.Count - 1
                        Dim oValue As Object = dtData.Rows(iRow)(oColumns(iCol).Column)
                        If oValue Is DBNull.Value Then Continue For
                        Dim oCell As ICell = oRow.CreateCell(iCol)
                        Select Case Type.GetTypeCode(oValue.GetType)
                            Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                                oCell.SetCellValue(Convert.ToDouble(oValue))
                            Case TypeCode.DateTime
                                oCell.SetCellValue(CDate(oValue))
                                oCell.CellStyle = oDateStyle
                            Case TypeCode.Boolean
                                oCell.SetCellValue(CBool(oValue))
                            Case Else
                                oCell.SetCellValue(oValue.ToString)
                        End Select
                    Next
                Next
            Next
            If oBook.NumberOfSheets = 0 Then oBook.CreateSheet("Sheet1")

            mimeType = "application/vnd.ms-excel"
            encoding = Nothing
            fileNameExtension = "xls"
            streams = New String() {}
            warnings = New Warning() {}

            Using oStream As New MemoryStream
                oBook.Write(oStream)
                Return oStream.ToArray
            End Using
        End Function

    End Class

End Namespace
