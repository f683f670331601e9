' Stand-in for Microsoft.Office.Interop.Excel.Application (Excel automation). Excel is a host
' program; here an "instance" is a plain object whose workbooks are real .xls/.xlsx files read
' and written through NPOI. ApplicationClass carries ProgId "Excel.Application", so that
' CreateObject("Excel.Application") makes one (Mono's VB runtime finds the class by its ProgId).
' Nothing is shown on screen; DisplayAlerts and IgnoreRemoteRequests are kept and ask nothing.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class Application

        Private ReadOnly p_Workbooks As Workbooks
        Private ReadOnly p_WorksheetFunction As New WorksheetFunction
        Friend ActiveBook As Workbook

        Public Sub New()
            p_Workbooks = New Workbooks(Me)
        End Sub

        Public Property DisplayAlerts As Boolean = True
        Public Property IgnoreRemoteRequests As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return p_Workbooks
            End Get
        End Property

        ''' <summary>
        ''' The window of the active workbook: it acts on that workbook's active sheet.
        ''' </summary>
        Public ReadOnly Property ActiveWindow As Window
            Get
                If ActiveBook Is Nothing Then Return Nothing
                Return New Window(ActiveBook)
            End Get
        End Property

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return p_WorksheetFunction
            End Get
        End Property

        ''' <summary>
        ''' No window exists, so there is no window handle.
        ''' </summary>
        Public ReadOnly Property Hwnd As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Closes every open workbook without saving.
        ''' </summary>
        Public Sub Quit()
            For Each oBook As Workbook In p_Workbooks.Books.ToList
                oBook.Close()
            Next
        End Sub

    End Class

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks

        Private ReadOnly p_Application As Application
        Friend ReadOnly Books As New List(Of Workbook)

        Friend Sub New(ByVal oApplication As Application)
            p_Application = oApplication
        End Sub

        ''' <summary>
        ''' Reads the file into memory and leaves it free: the file changes only on Save or SaveAs.
        ''' </summary>
        Public Function Open(ByVal Filename As Object) As Workbook
            Dim sPath As String = CStr(Filename)
            Dim oBook As New Workbook(p_Application, NPOI.SS.UserModel.WorkbookFactory.Create(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(sPath))), System.IO.Path.GetFullPath(sPath))
            Books.Add(oBook)
            p_Application.ActiveBook = oBook
            Return oBook
        End Function

        ''' <summary>
        ''' A new workbook, not yet saved, holding one empty sheet "Sheet1".
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim oNew As New NPOI.XSSF.UserModel.XSSFWorkbook
            oNew.CreateSheet("Sheet1")
            Dim oBook As New Workbook(p_Application, oNew, "")
            Books.Add(oBook)
            p_Application.ActiveBook = oBook
            Return oBook
        End Function

    End Class

    Public Class Window

        Private ReadOnly p_Book As Workbook

        Friend Sub New(ByVal oBook As Workbook)
            p_Book = oBook
        End Sub

        Public WriteOnly Property DisplayGridlines As Boolean
            Set(ByVal value As Boolean)
                p_Book.Book.GetSheetAt(p_Book.Book.ActiveSheetIndex).DisplayGridlines = value
            End Set
        End Property

        ''' <summary>
        ''' True freezes the rows above and the columns left of the active sheet's selected cell.
        ''' </summary>
        Public WriteOnly Property FreezePanes As Boolean
            Set(ByVal value As Boolean)
                Dim oSheet As NPOI.SS.UserModel.ISheet = p_Book.Book.GetSheetAt(p_Book.Book.ActiveSheetIndex)
                Dim oCell As NPOI.SS.Util.CellAddress = If(oSheet.ActiveCell, New NPOI.SS.Util.CellAddress(0, 0))
                If value Then
                    oSheet.CreateFreezePane(oCell.Column, oCell.Row)
                Else
                    oSheet.CreateFreezePane(0, 0)
                End If
            End Set
        End Property

    End Class

    Public Class WorksheetFunction

        ''' <summary>
        ''' The number of cells in the range that are not empty.
        ''' </summary>
        Public Function CountA(ByVal Arg1 As Object) As Double
            Dim iCount As Integer = 0
            For Each oCell As NPOI.SS.UserModel.ICell In DirectCast(Arg1, Range).UsedCells(False)
                If oCell.CellType <> NPOI.SS.UserModel.CellType.Blank Then iCount += 1
            Next
            Return iCount
        End Function

    End Class

End Namespace
