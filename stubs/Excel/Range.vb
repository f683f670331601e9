' Stand-in for Microsoft.Office.Interop.Excel.Range, Interior and Font (Excel automation), and
' for Excel's clipboard: a block of cells of one sheet, rows and columns from 1. A setting made on
' a range reaching past the used part of the sheet (whole rows, whole columns, "A1:Z10000") is
' made on the used part only. Copy keeps the cells in one clipboard for the whole process, so a
' Paste in another instance or workbook receives them.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    Public Class Range

        Friend ReadOnly Worksheet As Worksheet
        Friend ReadOnly FirstRow, FirstColumn, LastRow, LastColumn As Integer
        ''' <summary>
        ''' What Item picks: a cell, a row (Rows) or a column (Columns).
        ''' </summary>
        Private ReadOnly p_Kind As RangeKind

        Friend Sub New(ByVal oWorksheet As Worksheet, ByVal iFirstRow As Integer, ByVal iFirstColumn As Integer, ByVal iLastRow As Integer, ByVal iLastColumn As Integer, ByVal eKind As RangeKind)
            Worksheet = oWorksheet
            FirstRow = iFirstRow
            FirstColumn = iFirstColumn
            LastRow = iLastRow
            LastColumn = iLastColumn
            p_Kind = eKind
        End Sub

        ''' <summary>
        ''' Cells(row, column) is a cell counted from the range's corner; Rows(n) a whole row;
        ''' Columns(n), Columns("B") and Columns("A:B") whole columns. Setting it sets the value.
        ''' </summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Select Case p_Kind
                    Case RangeKind.Rows
                        Dim iRow As Integer = FirstRow + CInt(RowIndex) - 1
                        Return New Range(Worksheet, iRow, FirstColumn, iRow, LastColumn, RangeKind.Cells)
                    Case RangeKind.Columns
                        Dim iFirst, iLast As Integer
                        If TypeOf RowIndex Is String Then
                            Dim sParts As String() = CStr(RowIndex).Split(":"c)
                            iFirst = A1Reference.ColumnNumber(sParts(0))
                            iLast = A1Reference.ColumnNumber(sParts(sParts.Length - 1))
                        Else
                            iFirst = FirstColumn + CInt(RowIndex) - 1
                            iLast = iFirst
                        End If
                        Return New Range(Worksheet, FirstRow, iFirst, LastRow, iLast, RangeKind.Cells)
                    Case Else
                        Dim iRow, iColumn As Integer
                        If ColumnIndex Is Nothing Then
                            Dim iWidth As Integer = LastColumn - FirstColumn + 1
                            iRow = FirstRow + (CInt(RowIndex) - 1) \ iWidth
                            iColumn = FirstColumn + (CInt(RowIndex) - 1) Mod iWidth
                        Else
                            iRow = FirstRow + CInt(RowIndex) - 1
                            iColumn = FirstColumn + CInt(ColumnIndex) - 1
                        End If
                        Return New Range(Worksheet, iRow, iColumn, iRow, iColumn, RangeKind.Cells)
                End Select
            End Get
            Set(ByVal value As Object)
                Dim oTarget As Range = DirectCast(Item(RowIndex, ColumnIndex), Range)
                For Each oCell As ICell In oTarget.UsedCells(True)
                    SetCell(oCell, value)
                Next
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return FirstRow
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Worksheet, FirstRow, 1, LastRow, Worksheet.MaxColumn, RangeKind.Cells)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(ByVal value As Object)
                Dim sFormat As String = CStr(value)
                Dim iFormat As Short = Worksheet.Workbook.Book.CreateDataFormat.GetFormat(sFormat)
                Restyle("NumberFormat=" & sFormat, Sub(s) s.DataFormat = iFormat)
            End Set
        End Property

        Public WriteOnly Property WrapText As Object
            Set(ByVal value As Object)
                Dim blnWrap As Boolean = CBool(value)
                Restyle("WrapText=" & blnWrap, Sub(s) s.WrapText = blnWrap)
            End Set
        End Property

        ''' <summary>
        ''' The width of the range's columns, in characters.
        ''' </summary>
        Public WriteOnly Property ColumnWidth As Object
            Set(ByVal value As Object)
                For iColumn As Integer = FirstColumn To LastColumn
                    Worksheet.Sheet.SetColumnWidth(iColumn - 1, CDbl(value) * 256)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Fits the width of the range's columns to their contents.
        ''' </summary>
        Public Sub AutoFit()
            For iColumn As Integer = FirstColumn To Math.Min(LastColumn, Math.Max(FirstColumn, UsedLastColumn))
                Worksheet.Sheet.AutoSizeColumn(iColumn - 1)
            Next
        End Sub

        ''' <summary>
        ''' The first cell after (or, searching backwards, before) After whose text is like What,
        ''' going round the range's end; Nothing when no cell is. With xlPart What may stand
        ''' anywhere in the text; xlFormulas looks at formulas as written, not their results.
        ''' </summary>
        Public Function Find(ByVal What As Object, Optional ByVal After As Object = Nothing, Optional ByVal LookIn As Object = Nothing, _
                             Optional ByVal LookAt As Object = Nothing, Optional ByVal SearchOrder As Object = Nothing, _
                             Optional ByVal SearchDirection As Object = Nothing, Optional ByVal MatchCase As Object = Nothing) As Range
            Dim sPattern As String = CStr(What)
            If LookAt Is Nothing OrElse CInt(LookAt) = XlLookAt.xlPart Then sPattern = "*" & sPattern & "*"
            Dim blnCase As Boolean = MatchCase IsNot Nothing AndAlso CBool(MatchCase)
            If Not blnCase Then sPattern = sPattern.ToLower
            Dim blnFormulas As Boolean = LookIn IsNot Nothing AndAlso CInt(LookIn) = XlFindLookIn.xlFormulas
            Dim blnByRows As Boolean = SearchOrder Is Nothing OrElse CInt(SearchOrder) = XlSearchOrder.xlByRows
            Dim blnBackwards As Boolean = SearchDirection IsNot Nothing AndAlso CInt(SearchDirection) = XlSearchDirection.xlPrevious

            ' Each match as its place in search order: rows then columns, or columns then rows.
            Dim oOrder As Func(Of Integer, Integer, Long) = Function(r, c) If(blnByRows, CLng(r) * 100000 + c, CLng(c) * 10000000 + r)
            Dim lngStart As Long = If(After Is Nothing, oOrder(FirstRow, FirstColumn), oOrder(DirectCast(After, Range).FirstRow, DirectCast(After, Range).FirstColumn))
            Dim oFound As ICell = Nothing
            Dim lngFound As Long
            Dim oWrapped As ICell = Nothing
            Dim lngWrapped As Long
            For Each oCell As ICell In UsedCells(False)
                If oCell.CellType = CellType.Blank Then Continue For
                Dim sText As String = If(blnFormulas And oCell.CellType = CellType.Formula, "=" & oCell.CellFormula, CellText(oCell))
                If Not blnCase Then sText = sText.ToLower
                If Not sText Like sPattern Then Continue For
                Dim lngAt As Long = oOrder(oCell.RowIndex + 1, oCell.ColumnIndex + 1)
                If blnBackwards Then
                    If lngAt < lngStart And (oFound Is Nothing OrElse lngAt > lngFound) Then oFound = oCell : lngFound = lngAt
                    If oWrapped Is Nothing OrElse lngAt > lngWrapped Then oWrapped = oCell : lngWrapped = lngAt
                Else
                    If lngAt > lngStart And (oFound Is Nothing OrElse lngAt < lngFound) Then oFound = oCell : lngFound = lngAt
                    If oWrapped Is Nothing OrElse lngAt < lngWrapped Then oWrapped = oCell : lngWrapped = lngAt
                End If
            Next
            If oFound Is Nothing Then oFound = oWrapped
            If oFound Is Nothing Then Return Nothing
            Return New Range(Worksheet, oFound.RowIndex + 1, oFound.ColumnIndex + 1, oFound.RowIndex + 1, oFound.ColumnIndex + 1, RangeKind.Cells)
        End Function

        Public Sub Copy()
            Clipboard.CopyFrom(Me)
        End Sub

        ''' <summary>
        ''' Inserts as many empty rows as the range has, above it; only whole rows are inserted.
        ''' </summary>
        Public Sub Insert()
            If Not WholeRows Then Throw New NotSupportedException("The Excel stand-in inserts whole rows only.")
            Dim iLastUsed As Integer = Worksheet.Sheet.LastRowNum
            If Worksheet.Sheet.PhysicalNumberOfRows > 0 And iLastUsed >= FirstRow - 1 Then
                Worksheet.Sheet.ShiftRows(FirstRow - 1, iLastUsed, LastRow - FirstRow + 1)
            End If
        End Sub

        ''' <summary>
        ''' Deletes the range's rows and moves the rows below up; only whole rows are deleted.
        ''' </summary>
        Public Sub Delete()
            If Not WholeRows Then Throw New NotSupportedException("The Excel stand-in deletes whole rows only.")
            Dim oSheet As ISheet = Worksheet.Sheet
            Dim iLastUsed As Integer = oSheet.LastRowNum
            For iRow As Integer = FirstRow - 1 To Math.Min(LastRow - 1, iLastUsed)
                Dim oRow As IRow = oSheet.GetRow(iRow)
                If oRow IsNot Nothing Then oSheet.RemoveRow(oRow)
            Next
            If iLastUsed >= LastRow Then oSheet.ShiftRows(LastRow, iLastUsed, -(LastRow - FirstRow + 1))
        End Sub

        ''' <summary>
        ''' Activates the sheet and makes the range's first cell the active cell.
        ''' </summary>
        Public Sub [Select]()
            Worksheet.Activate()
            Worksheet.Sheet.ActiveCell = New NPOI.SS.Util.CellAddress(FirstRow - 1, FirstColumn - 1)
        End Sub

        Private ReadOnly Property WholeRows As Boolean
            Get
                Return FirstColumn = 1 And LastColumn = Worksheet.MaxColumn
            End Get
        End Property

        Private ReadOnly Property UsedLastColumn As Integer
            Get
                Dim iLast As Integer = 0
                For Each oRow As IRow In Worksheet.Sheet
                    iLast = Math.Max(iLast, CInt(oRow.LastCellNum))
                Next
                Return iLast
            End Get
        End Property

        ''' <summary>
        ''' The cells of the range within the sheet's used part (always at least the range's
        ''' first row and column); blank cells are made when blnCreate is set, else left out.
        ''' </summary>
        Friend Iterator Function UsedCells(ByVal blnCreate As Boolean) As IEnumerable(Of ICell)
            Dim oSheet As ISheet = Worksheet.Sheet
            Dim iLastRow As Integer = Math.Min(LastRow, Math.Max(FirstRow, oSheet.LastRowNum + 1))
            Dim iLastColumn As Integer = Math.Min(LastColumn, Math.Max(FirstColumn, UsedLastColumn))
            For iRow As Integer = FirstRow To iLastRow
                Dim oRow As IRow = oSheet.GetRow(iRow - 1)
                If oRow Is Nothing Then
                    If Not blnCreate Then Continue For
                    oRow = oSheet.CreateRow(iRow - 1)
                End If
                For iColumn As Integer = FirstColumn To iLastColumn
                    Dim oCell As ICell = oRow.GetCell(iColumn - 1)
                    If oCell Is Nothing Then
                        If Not blnCreate Then Continue For
                        oCell = oRow.CreateCell(iColumn - 1)
                    End If
                    Yield oCell
                Next
            Next
        End Function

        ''' <summary>
        ''' Gives every cell of the range a copy of its style with one setting changed.
        ''' </summary>
        Friend Sub Restyle(ByVal sSetting As String, ByVal Apply As Action(Of ICellStyle))
            For Each oCell As ICell In UsedCells(True)
                oCell.CellStyle = Worksheet.Workbook.StyleWith(oCell.CellStyle, sSetting, Apply)
            Next
        End Sub

        ''' <summary>
        ''' Text starting with "=" is a formula; numbers, dates and True/False keep their type.
        ''' </summary>
        Private Sub SetCell(ByVal oCell As ICell, ByVal oValue As Object)
            If oValue Is Nothing OrElse oValue Is DBNull.Value Then
                oCell.SetBlank()
                Exit Sub
            End If
            Select Case Type.GetTypeCode(oValue.GetType)
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    oCell.SetCellValue(Convert.ToDouble(oValue))
                Case TypeCode.DateTime
                    oCell.SetCellValue(CDate(oValue))
                Case TypeCode.Boolean
                    oCell.SetCellValue(CBool(oValue))
                Case Else
                    Dim sText As String = oValue.ToString
                    If sText.StartsWith("=") And sText.Length > 1 Then
                        oCell.SetCellFormula(sText.Substring(1))
                    Else
                        oCell.SetCellValue(sText)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' A cell's value as text: what a formula last gave, numbers in general form.
        ''' </summary>
        Friend Shared Function CellText(ByVal oCell As ICell) As String
            Dim eType As CellType = If(oCell.CellType = CellType.Formula, oCell.CachedFormulaResultType, oCell.CellType)
            Select Case eType
                Case CellType.Numeric
                    Return oCell.NumericCellValue.ToString
                Case CellType.Boolean
                    Return If(oCell.BooleanCellValue, "TRUE", "FALSE")
                Case CellType.String
                    Return oCell.StringCellValue
                Case Else
                    Return ""
            End Select
        End Function

    End Class

    Public Class Interior

        Private ReadOnly p_Range As Range

        Friend Sub New(ByVal oRange As Range)
            p_Range = oRange
        End Sub

        ''' <summary>
        ''' A solid fill in a colour of Excel's 56-colour palette (NPOI's indexed colours are the
        ''' same palette seven places on).
        ''' </summary>
        Public WriteOnly Property ColorIndex As Object
            Set(ByVal value As Object)
                Dim iColour As Short = CShort(CInt(value) + 7)
                p_Range.Restyle("Fill=" & iColour, Sub(s)
                                                       s.FillForegroundColor = iColour
                                                       s.FillPattern = FillPattern.SolidForeground
                                                   End Sub)
            End Set
        End Property

    End Class

    Public Class Font

        Private ReadOnly p_Range As Range

        Friend Sub New(ByVal oRange As Range)
            p_Range = oRange
        End Sub

        Public WriteOnly Property Bold As Object
            Set(ByVal value As Object)
                Dim blnBold As Boolean = CBool(value)
                Dim oBook As IWorkbook = p_Range.Worksheet.Workbook.Book
                p_Range.Restyle("Bold=" & blnBold, Sub(s)
                                                       Dim oFont As IFont = oBook.CreateFont
                                                       oFont.CloneStyleFrom(s.GetFont(oBook))
                                                       oFont.IsBold = blnBold
                                                       s.SetFont(oFont)
                                                   End Sub)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Excel's clipboard, one for the process: the cells last copied, as values or formulas with
    ''' their number formats, placed by their offset from the copied range's corner.
    ''' </summary>
    Friend Module Clipboard

        Private Class CopiedCell
            Friend RowOffset, ColumnOffset As Integer
            Friend CellType As CellType
            Friend Value As Object
            Friend Format As String
        End Class

        Private p_Cells As List(Of CopiedCell)

        Friend Sub CopyFrom(ByVal oRange As Range)
            Dim lstCells As New List(Of CopiedCell)
            For Each oCell As ICell In oRange.UsedCells(False)
                Dim oCopy As New CopiedCell With {.RowOffset = oCell.RowIndex + 1 - oRange.FirstRow, .ColumnOffset = oCell.ColumnIndex + 1 - oRange.FirstColumn, _
                                                  .CellType = oCell.CellType, .Format = oCell.CellStyle.GetDataFormatString}
                Select Case oCell.CellType
                    Case CellType.Formula
                        oCopy.Value = oCell.CellFormula
                    Case CellType.Numeric
                        oCopy.Value = oCell.NumericCellValue
                    Case CellType.Boolean
                        oCopy.Value = oCell.BooleanCellValue
                    Case CellType.String
                        oCopy.Value = oCell.StringCellValue
                End Select
                lstCells.Add(oCopy)
            Next
            p_Cells = lstCells
        End Sub

        Friend Sub PasteTo(ByVal oWorksheet As Worksheet, ByVal iRow As Integer, ByVal iColumn As Integer)
            If p_Cells Is Nothing Then Throw New InvalidOperationException("Nothing has been copied.")
            Dim oSheet As ISheet = oWorksheet.Sheet
            Dim oBook As IWorkbook = oWorksheet.Workbook.Book
            For Each oCopy As CopiedCell In p_Cells
                Dim oRow As IRow = If(oSheet.GetRow(iRow + oCopy.RowOffset), oSheet.CreateRow(iRow + oCopy.RowOffset))
                Dim oCell As ICell = If(oRow.GetCell(iColumn + oCopy.ColumnOffset), oRow.CreateCell(iColumn + oCopy.ColumnOffset))
                Select Case oCopy.CellType
                    Case CellType.Formula
                        oCell.SetCellFormula(CStr(oCopy.Value))
                    Case CellType.Numeric
                        oCell.SetCellValue(CDbl(oCopy.Value))
                    Case CellType.Boolean
                        oCell.SetCellValue(CBool(oCopy.Value))
                    Case CellType.String
                        oCell.SetCellValue(CStr(oCopy.Value))
                    Case Else
                        oCell.SetBlank()
                End Select
                If oCopy.Format <> "General" Then
                    Dim iFormat As Short = oBook.CreateDataFormat.GetFormat(oCopy.Format)
                    oCell.CellStyle = oWorksheet.Workbook.StyleWith(oCell.CellStyle, "NumberFormat=" & oCopy.Format, Sub(s) s.DataFormat = iFormat)
                End If
            Next
        End Sub

    End Module

End Namespace
