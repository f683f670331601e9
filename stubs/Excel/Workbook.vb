' Stand-in for Microsoft.Office.Interop.Excel.Workbook and Sheets (Excel automation): a workbook
' held in memory by NPOI (HSSF for .xls, XSSF for .xlsx). Save and SaveAs write the file in the
' workbook's own format; Close drops the workbook and any unsaved change.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook

        Friend ReadOnly Application As Application
        Friend Book As IWorkbook
        Friend FullName As String
        Private ReadOnly p_Sheets As Sheets
        Private ReadOnly p_Wrappers As New Dictionary(Of ISheet, WorksheetClass)
        Private ReadOnly p_Styles As New Dictionary(Of String, ICellStyle)

        Friend Sub New(ByVal oApplication As Application, ByVal oBook As IWorkbook, ByVal sFullName As String)
            Application = oApplication
            Book = oBook
            FullName = sFullName
            p_Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return p_Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return p_Sheets
            End Get
        End Property

        ''' <summary>
        ''' The folder of the workbook's file; empty for a workbook never saved.
        ''' </summary>
        Public ReadOnly Property Path As String
            Get
                If FullName = "" Then Return ""
                Return System.IO.Path.GetDirectoryName(FullName)
            End Get
        End Property

        Public Sub Save()
            If FullName = "" Then Throw New InvalidOperationException("The workbook has no file yet: use SaveAs.")
            WriteTo(FullName)
        End Sub

        ''' <summary>
        ''' Writes the workbook to Filename in its own format, whatever the name's extension, and
        ''' goes on with that file. Only Filename is used.
        ''' </summary>
        Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing, _
                          Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, _
                          Optional ByVal CreateBackup As Object = Nothing, Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange)
            WriteTo(CStr(Filename))
            FullName = System.IO.Path.GetFullPath(CStr(Filename))
        End Sub

        Private Sub WriteTo(ByVal sPath As String)
            Dim bytData As Byte()
            Using oStream As New MemoryStream
                Book.Write(oStream, True)
                bytData = oStream.ToArray
            End Using
            File.WriteAllBytes(sPath, bytData)
        End Sub

        ''' <summary>
        ''' Drops the workbook without saving. The file was left free since it was opened.
        ''' </summary>
        Public Sub Close()
            Application.Workbooks.Books.Remove(Me)
            If Application.ActiveBook Is Me Then Application.ActiveBook = Application.Workbooks.Books.LastOrDefault
            Book.Close()
        End Sub

        Public Sub Activate()
            Application.ActiveBook = Me
        End Sub

        ''' <summary>
        ''' The one Worksheet object of an NPOI sheet.
        ''' </summary>
        Friend Function Wrap(ByVal oSheet As ISheet) As WorksheetClass
            Dim oWrapper As WorksheetClass = Nothing
            If Not p_Wrappers.TryGetValue(oSheet, oWrapper) Then
                oWrapper = New WorksheetClass(Me, oSheet)
                p_Wrappers.Add(oSheet, oWrapper)
            End If
            Return oWrapper
        End Function

        Friend Sub Forget(ByVal oSheet As ISheet)
            p_Wrappers.Remove(oSheet)
        End Sub

        ''' <summary>
        ''' Makes the sheet at iIndex the active and only selected one.
        ''' </summary>
        Friend Sub ActivateSheet(ByVal iIndex As Integer)
            For i As Integer = 0 To Book.NumberOfSheets - 1
                Book.GetSheetAt(i).IsSelected = (i = iIndex)
            Next
            Book.SetActiveSheet(iIndex)
            Application.ActiveBook = Me
        End Sub

        ''' <summary>
        ''' A copy of oBase with one setting changed, made once per base style and setting.
        ''' </summary>
        Friend Function StyleWith(ByVal oBase As ICellStyle, ByVal sSetting As String, ByVal Apply As Action(Of ICellStyle)) As ICellStyle
            Dim sKey As String = oBase.Index & "|" & sSetting
            Dim oStyle As ICellStyle = Nothing
            If Not p_Styles.TryGetValue(sKey, oStyle) Then
                oStyle = Book.CreateCellStyle
                oStyle.CloneStyleFrom(oBase)
                Apply(oStyle)
                p_Styles.Add(sKey, oStyle)
            End If
            Return oStyle
        End Function

    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly p_Workbook As Workbook

        Friend Sub New(ByVal oWorkbook As Workbook)
            p_Workbook = oWorkbook
        End Sub

        ''' <summary>
        ''' A sheet by its name (any letter case) or by its position from 1.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Dim oBook As IWorkbook = p_Workbook.Book
                If TypeOf Index Is String Then
                    For i As Integer = 0 To oBook.NumberOfSheets - 1
                        If String.Equals(oBook.GetSheetName(i), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return p_Workbook.Wrap(oBook.GetSheetAt(i))
                    Next
                    Throw New COMException("No sheet is named " & CStr(Index) & ".")
                End If
                Dim iIndex As Integer = CInt(Index)
                If iIndex < 1 Or iIndex > oBook.NumberOfSheets Then Throw New COMException("No sheet is at position " & iIndex & ".")
                Return p_Workbook.Wrap(oBook.GetSheetAt(iIndex - 1))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return p_Workbook.Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>
        ''' Adds an empty sheet named SheetN before the active sheet, or before or after the one
        ''' given, and makes it active.
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, _
                            Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Object
            Dim oBook As IWorkbook = p_Workbook.Book
            Dim iNumber As Integer = 1
            While oBook.GetSheetIndex("Sheet" & iNumber) >= 0
                iNumber += 1
            End While
            Dim iPosition As Integer
            If After IsNot Nothing Then
                iPosition = DirectCast(After, Worksheet).Index + 1
            ElseIf Before IsNot Nothing Then
                iPosition = DirectCast(Before, Worksheet).Index
            Else
                iPosition = oBook.ActiveSheetIndex
            End If
            Dim oSheet As ISheet = oBook.CreateSheet("Sheet" & iNumber)
            oBook.SetSheetOrder(oSheet.SheetName, iPosition)
            p_Workbook.ActivateSheet(iPosition)
            Return p_Workbook.Wrap(oSheet)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim lstSheets As New List(Of Worksheet)
            For i As Integer = 0 To p_Workbook.Book.NumberOfSheets - 1
                lstSheets.Add(p_Workbook.Wrap(p_Workbook.Book.GetSheetAt(i)))
            Next
            Return lstSheets.GetEnumerator
        End Function

    End Class

End Namespace
