' Stand-in for Microsoft.Office.Interop.Excel.Worksheet, WorksheetClass and Tab (Excel
' automation): one sheet of an NPOI workbook. Every sheet the stand-in hands out is a
' WorksheetClass, as Excel's are.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Friend ReadOnly Workbook As Workbook
        Friend ReadOnly Sheet As ISheet

        Friend Sub New(ByVal oWorkbook As Workbook, ByVal oSheet As ISheet)
            Workbook = oWorkbook
            Sheet = oSheet
        End Sub

        ''' <summary>
        ''' The sheet's position in its workbook, from 0.
        ''' </summary>
        Friend ReadOnly Property Index As Integer
            Get
                Return Workbook.Book.GetSheetIndex(Sheet)
            End Get
        End Property

        Public Property Name As String
            Get
                Return Sheet.SheetName
            End Get
            Set(ByVal value As String)
                Workbook.Book.SetSheetName(Index, value)
            End Set
        End Property

        Public ReadOnly Property Tab As Tab
            Get
                Return New Tab(Me)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxColumn, RangeKind.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxColumn, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxColumn, RangeKind.Columns)
            End Get
        End Property

        ''' <summary>
        ''' Range("B2"), Range("A6:D6") or Range("A1", "Z10000").
        ''' </summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                ' This stub reads Cell1 and Cell2 only as A1 text, whereas Excel also takes Range
                ' objects and defined names.
                Dim sRef As String = CStr(Cell1)
                If Cell2 IsNot Nothing Then sRef = sRef & ":" & CStr(Cell2)
                Dim sParts As String() = sRef.Split(":"c)
                Dim iFirst As Integer() = A1Reference.Parse(sParts(0))
                Dim iLast As Integer() = A1Reference.Parse(sParts(sParts.Length - 1))
                Return New Range(Me, Math.Min(iFirst(0), iLast(0)), Math.Min(iFirst(1), iLast(1)), Math.Max(iFirst(0), iLast(0)), Math.Max(iFirst(1), iLast(1)), RangeKind.Cells)
            End Get
        End Property

        Friend ReadOnly Property MaxRow As Integer
            Get
                Return Workbook.Book.SpreadsheetVersion.MaxRows
            End Get
        End Property

        Friend ReadOnly Property MaxColumn As Integer
            Get
                Return Workbook.Book.SpreadsheetVersion.MaxColumns
            End Get
        End Property

        Public Sub Activate()
            Workbook.ActivateSheet(Index)
        End Sub

        Public Sub [Select]()
            Workbook.ActivateSheet(Index)
        End Sub

        ''' <summary>
        ''' Removes the sheet from its workbook; the next sheet becomes active.
        ''' </summary>
        Public Sub Delete()
            Dim iIndex As Integer = Index
            ' Removing the only sheet leaves a workbook with no sheets in this stub, whereas Excel
            ' refuses to delete the last visible sheet.
            Workbook.Book.RemoveSheetAt(iIndex)
            Workbook.Forget(Sheet)
            If Workbook.Book.NumberOfSheets > 0 Then Workbook.ActivateSheet(Math.Min(iIndex, Workbook.Book.NumberOfSheets - 1))
        End Sub

        ''' <summary>
        ''' Pastes what was last copied, in any workbook of this process, at the active cell.
        ''' </summary>
        Public Sub Paste()
            Dim oAt As NPOI.SS.Util.CellAddress = If(Sheet.ActiveCell, New NPOI.SS.Util.CellAddress(0, 0))
            Clipboard.PasteTo(Me, oAt.Row, oAt.Column)
        End Sub

        Public Sub Move(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing)
            Dim iFrom As Integer = Index
            Dim iTo As Integer
            If After IsNot Nothing Then
                iTo = DirectCast(After, Worksheet).Index
                If iFrom > iTo Then iTo += 1
            Else
                ' With neither Before nor After given, Before is Nothing and this throws, whereas
                ' Excel moves the sheet into a new workbook.
                iTo = DirectCast(Before, Worksheet).Index
                If iFrom < iTo Then iTo -= 1
            End If
            Workbook.Book.SetSheetOrder(Sheet.SheetName, iTo)
            Workbook.ActivateSheet(iTo)
        End Sub

    End Class

    Public Class WorksheetClass
        Inherits Worksheet

        Public Sub New()
            MyBase.New(Nothing, Nothing)
        End Sub

        Friend Sub New(ByVal oWorkbook As Workbook, ByVal oSheet As ISheet)
            MyBase.New(oWorkbook, oSheet)
        End Sub

    End Class

    Public Class Tab

        Private ReadOnly p_Worksheet As Worksheet

        Friend Sub New(ByVal oWorksheet As Worksheet)
            p_Worksheet = oWorksheet
        End Sub

        ''' <summary>
        ''' An index of Excel's 56-colour palette; NPOI's indexed colours are the same palette
        ''' seven places on.
        ''' </summary>
        Public WriteOnly Property ColorIndex As Object
            Set(ByVal value As Object)
                ' This property can only be set, unlike Excel's read/write ColorIndex, and
                ' xlColorIndexNone, which clears the tab colour in Excel, is shifted like any
                ' other index.
                Dim iColour As Short = CShort(CInt(value) + 7)
                If TypeOf p_Worksheet.Sheet Is NPOI.XSSF.UserModel.XSSFSheet Then
                    DirectCast(p_Worksheet.Sheet, NPOI.XSSF.UserModel.XSSFSheet).SetTabColor(iColour)
                Else
                    p_Worksheet.Sheet.TabColorIndex = iColour
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A1-style references: "AB12" gives row 12, column 28.
    ''' </summary>
    Friend Module A1Reference

        Friend Function ColumnNumber(ByVal sLetters As String) As Integer
            Dim iColumn As Integer = 0
            For Each chLetter As Char In sLetters.ToUpper
                iColumn = iColumn * 26 + (AscW(chLetter) - AscW("A"c) + 1)
            Next
            Return iColumn
        End Function

        Friend Function Parse(ByVal sCell As String) As Integer()
            Dim sText As String = sCell.Replace("$", "").Trim
            Dim iDigit As Integer = 0
            While iDigit < sText.Length AndAlso Char.IsLetter(sText(iDigit))
                iDigit += 1
            End While
            Return New Integer() {Integer.Parse(sText.Substring(iDigit)), ColumnNumber(sText.Substring(0, iDigit))}
        End Function

    End Module

End Namespace
