' Records validation failures from an imported Excel worksheet into an error-log DataTable, then
' writes that log into a new worksheet of the same workbook. ps_ImportExcelValidation adds one row
' per failure and fills its ColumnIndex, RowCode and ErrorMsg columns, choosing the message from
' an error type code and sometimes embedding text from the caller. gf_ExportErrorWorkSheet reads
' those same three columns back, so the table must already have them and the log must be filled
' before export. Each exported row gets a formula hyperlink to the failing cell on the original
' sheet, and the workbook is saved back over its own path.
Imports System.Data.SqlClient
Imports FMNETWORK.FMUtilities
Imports Microsoft.Office.Interop
Imports FMNETWORK
Partial Public Class clsTARAutomationARItem
    Inherits clsData

#Region "Validation Part"
    ''' <summary>
    ''' Adds one error row to tblErrorLog for the given column and row code. The type code is
    ''' compared as a string against the cases below, and sErrorMsgPassIn is either a field name
    ''' inserted into the message, the whole message, or a resource key.
    ''' </summary>
    Public Function ps_ImportExcelValidation(ByRef tblErrorLog As DataTable, ByRef sColumnIndex As String, ByRef sRowCode As String, _
    ByRef iErrorType As String, ByRef sErrorMsgPassIn As String, ByRef sOriWorksheetName As String, ByRef sControlDesc As String) As Boolean
        Try

            Dim iErrorLogCount As Integer
            With tblErrorLog


                ' The row is added with no values, so it is always the last row. That is why Count
                ' - 1 is used as its index on the next line.
                .Rows.Add()
                iErrorLogCount = tblErrorLog.Rows.Count - 1
                .Rows(iErrorLogCount)("ColumnIndex") = sColumnIndex
                .Rows(iErrorLogCount)("RowCode") = sRowCode

                Dim strErrorMsg As String = ""
                ' A type code that matches no case, such as "1" or "5", leaves strErrorMsg empty,
                ' but the row is still logged with its column and row code.
                Select Case iErrorType
                    Case "0"
                        'All required
                        strErrorMsg = sErrorMsgPassIn + " is missing"

                    Case "2"
                        'Maximum Length Check 
                        strErrorMsg = "Maximum number of characters is " + sErrorMsgPassIn

                    Case "3"
                        'Numeric Checking
                        strErrorMsg = "This field must be numeric"

                    Case "4"
                        'Leading Space 
                        strErrorMsg = sErrorMsgPassIn + " contains ""space"" in front of the code/description. Please remove the space in front of the code/description before import"

                    Case "7"
                        'Code and description changed
                        strErrorMsg = "This " + sErrorMsgPassIn + " code exists in system but the descriptions are different."

                    Case "9"
                        'Return error message from btnAdd_Click 
                        strErrorMsg = sErrorMsgPassIn

                    Case "10"
                        'When validate period is false at import on adjustment date field
                        strErrorMsg = "You are not allowed to define Historical Adjustment on this period"
                    Case "11"
                        'Duplicate code and description changed
                        strErrorMsg = "This new " + sErrorMsgPassIn + " code has duplicated records but the description are different."

                    Case "13"
                        'Code and description changed
                        strErrorMsg = "This " + sErrorMsgPassIn + " description exists in system but the code are different."
                    Case "14"
                        'duplicate Code and description changed
                        strErrorMsg = "This new " + sErrorMsgPassIn + " description has duplicated records but the codes are different."

                    Case "15"
                        strErrorMsg = "This new " + sErrorMsgPassIn + " code has duplicated records."


                    ' Here sErrorMsgPassIn is not shown to the user. It is used as a key into
                    ' clsError.resourcesError, and the text found there becomes the message.
                    Case "16"
                        'Invalid validation
                        strErrorMsg = clsError.resourcesError.GetString(sErrorMsgPassIn)

                    Case "18"
                        'Yes/No checking
                        strErrorMsg = "You are only allowed to define ""Y"" for 'Yes' or leave blank for 'No')"

                    Case "19"
                        'Half checking
                        strErrorMsg = "You are only allowed to define ""1/2"" in this field"

                    Case "20"
                        'Trigger Validation for finance lease
                        strErrorMsg = "Please blank this field due to you select finance lease on Type of Financing"

                    Case "21"
                        'Date Checking
                        strErrorMsg = "Please provide a valid date"

                    Case "22"
                        '>= 0
                        strErrorMsg = "You are just allow to define positive amount on this field"
                    Case "23"
                        '<> 0
                        strErrorMsg = "Rate must not equal to zero"
                    Case "24"
                        '<=100
                        strErrorMsg = "Rate must not greather than 100"
                    Case "25"
                        'Decimal Checking
                        strErrorMsg = "This is not decimal fields"
                    Case "26"
                        'QE Checking
                        strErrorMsg = "You are only allowed to define ""QE/NQE"" in this field"

                    Case "27"
                        'Check Code and Description
                        strErrorMsg = "This " + sErrorMsgPassIn + " code or description doesn’t exist in system, or " + sErrorMsgPassIn + " code doesn't match with the " + sErrorMsgPassIn + " description"


                    Case "28"
                        'Check Acc. Category
                        strErrorMsg = "Please blank this field due to acc category is missing"

                    Case "29"
                        '2 decimal point
                        strErrorMsg = "You are just allowed to define maximum 2 decimal place on this field"

                    Case "30"
                        'Chart of account mapping
                        strErrorMsg = "Please assign chart of account mapping"

                    Case "31"
                        'Positive only
                        strErrorMsg = "The balance amount must be positive amount"

                    Case "32"
                        'Acc category not allowed on acc type
                        strErrorMsg = "This acc category is disallowed on the selected acc type"

                    Case "33"
                        'Negative only
                        strErrorMsg = "The balance amount must be negative amount"

                    Case "34"
                        strErrorMsg = "Please blank this field due to the selected acc type doesn't allowed you to define any exp code or description"

                    Case "35"
                        'AR Item with Negative Movement
                        strErrorMsg = "CA Item : " + sErrorMsgPassIn + ", amount entered should be YTD amount. Negative current period movement (Current YTD less Previous YTD) is not allowed"

                    Case "36"
                        'Asset Item with Negative Movement
                        strErrorMsg = "Asset Item : " + sErrorMsgPassIn + ", amount entered should be YTD amount. Negative current period movement (Current YTD less Previous YTD) is not allowed"
                End Select


                ' The message is written last. If anything above throws, the row added earlier
                ' stays in the table without an ErrorMsg.
                .Rows(iErrorLogCount)("ErrorMsg") = strErrorMsg
            End With
            ' True is returned only once the row is complete. On any exception the empty Catch
            ' lets the function reach its end, and VB then returns the Boolean default, False.
            Return True
        Catch ex As Exception


        End Try

    End Function

    ''' <summary>
    ''' Opens the workbook at strLocation in a new Excel instance and appends a sheet named
    ''' sErrorWsName that lists every logged error. It moves that sheet next to sOriWorksheetName,
    ''' saves over the same file, and returns True, or False if any step throws.
    ''' </summary>
    Public Function gf_ExportErrorWorkSheet(ByRef strLocation As String, ByRef tblErrorLog As DataTable, ByRef sOriWorksheetName As String, ByRef sErrorWsName As String, ByRef blnIsAfterOriWorksheet As Boolean) As Boolean
        Dim oExcel As Excel.Application = Nothing
        Dim oBooks As Excel.Workbook = Nothing
        Try
            Dim sErrorLink As String
            Dim intCount As Integer
            Dim intStartRowCode As Integer
            oExcel = New Excel.Application
            Dim oSheet As Excel.Worksheet

            ' Keeps this automation instance from answering requests sent by other applications
            ' while it works on the file.
            oExcel.IgnoreRemoteRequests = True
            oBooks = oExcel.Workbooks.Open(strLocation)

            ' The new sheet is added after the last worksheet and then fetched as the last
            ' worksheet by count. If the name is already used in the workbook, the assignment
            ' throws and the method returns False.
            oBooks.Sheets.Add(After:=oBooks.Worksheets(oBooks.Worksheets.Count))
            oSheet = oBooks.Worksheets(oBooks.Worksheets.Count)
            oSheet.Name = sErrorWsName


            'headings
            With oSheet
                .Cells(1, 1) = "Index"
                .Cells(1, 2) = "Error Link"
                .Cells(1, 3) = "Error Message"
                .Rows(1).Font.Bold = True

            End With

            intStartRowCode = 1

            With tblErrorLog

                If tblErrorLog.Rows.Count > 0 Then

                    For intCount = 0 To tblErrorLog.Rows.Count - 1

                        ' Data starts on row 2, under the headings in row 1. The Index column
                        ' numbers the errors 1, 2, 3 and so on, in table order.
                        oSheet.Cells(intCount + 2, 1) = intStartRowCode + intCount
                        sErrorLink = ""

                        ' Builds a HYPERLINK formula whose target is the failing cell on the
                        ' original sheet, with the row taken as the RowCode value (through
                        ' clsExtended.IsDBNumberNull) plus one. For example, sheet Data,
                        ' ColumnIndex C and RowCode 4 give
                        ' =HYPERLINK("#"&CELL("address",'Data'!C5),"Data!C5").
                        sErrorLink = "=HYPERLINK(" & Chr(34) & "#" & Chr(34) & "&CELL(" & Chr(34) & "address" & Chr(34) & "," & Chr(39) &
                         sOriWorksheetName & Chr(39) & "!" & tblErrorLog.Rows(intCount)("ColumnIndex") & _
                           (clsExtended.IsDBNumberNull(tblErrorLog.Rows(intCount)("RowCode")) + 1) & ")," & Chr(34) & sOriWorksheetName & "!" & tblErrorLog.Rows(intCount)("ColumnIndex") & _
                            (clsExtended.IsDBNumberNull(tblErrorLog.Rows(intCount)("RowCode")) + 1) & Chr(34) & ")"

                        oSheet.Cells(intCount + 2, 2) = sErrorLink
                        oSheet.Cells(intCount + 2, 3) = tblErrorLog.Rows(intCount)("ErrorMsg")

                    Next
                End If
            End With


            ' Called with A2, the first cell below the headings, together with the sheet,
            ' application and workbook.
            gf_FreezePanel("A2", oSheet, oExcel, oBooks)


            ' Sets widths of 20, 40 and 150 for columns A, B and C, turns on wrapping, then
            ' autofits. Autofit may change the width that was just set.
            For myCount As Integer = 0 To 2

                Dim iColWidth As Integer

                Select Case myCount
                    Case 0
                        iColWidth = 20
                    Case 1
                        iColWidth = 40
                    Case Else
                        iColWidth = 150
                End Select

                With oSheet
                    .Columns(myCount + 1).ColumnWidth = iColWidth
                    .Columns(myCount + 1).WrapText = True
                    .Columns(myCount + 1).autofit()
                End With
            Next

            'move next to the original worksheet
            If blnIsAfterOriWorksheet = True Then
                ' The original sheet is looked up by name. If no sheet has that name, the
                ' exception sends the method to the Catch and it returns False.
                oSheet.Move(After:=oBooks.Sheets(sOriWorksheetName))
            Else
                oSheet.Move(Before:=oBooks.Sheets(sOriWorksheetName))
            End If

            oSheet.Select()

            ' Alerts are turned off so SaveAs can overwrite the existing file at strLocation
            ' without a prompt, then turned back on.
            oExcel.DisplayAlerts = False
            oBooks.SaveAs(strLocation)
            oExcel.DisplayAlerts = True
            ' The instance and workbook go to clsExtended.gf_KillExcelProcess on success, and the
            ' Catch does the same on failure.
            clsExtended.gf_KillExcelProcess(oExcel, oBooks)
            Return True
        Catch ex As Exception
            ' The check is needed because the failure may happen before the Excel instance was
            ' created.
            If oExcel IsNot Nothing Then clsExtended.gf_KillExcelProcess(oExcel, oBooks)
            Return False
        End Try
    End Function

#End Region

End Class
