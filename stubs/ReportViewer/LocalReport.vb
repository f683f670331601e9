' Stand-in for Microsoft.Reporting.WinForms.LocalReport (ReportViewer). There are no .rdlc
' layouts: the report is its bound data tables and its parameters. Render("Excel") writes that
' data as a real .xls workbook through NPOI: one sheet per data source, the column names in
' row 1 and the rows below. A report with one data source names its sheet after the report
' file (ReportEmbeddedResource "FMergerReport.COAMissingList.rdlc" gives "COAMissingList");
' several data sources give Sheet1, Sheet2 and so on, in the order they were added.
Imports System.IO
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

                Dim oRow As IRow = oSheet.CreateRow(0)
                For iCol As Integer = 0 To dtData.Columns.Count - 1
                    Dim oCell As ICell = oRow.CreateCell(iCol)
                    oCell.SetCellValue(dtData.Columns(iCol).Caption)
                    oCell.CellStyle = oHeadStyle
                Next

                For iRow As Integer = 0 To dtData.Rows.Count - 1
                    oRow = oSheet.CreateRow(iRow + 1)
                    For iCol As Integer = 0 To dtData.Columns.Count - 1
                        Dim oValue As Object = dtData.Rows(iRow)(iCol)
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
