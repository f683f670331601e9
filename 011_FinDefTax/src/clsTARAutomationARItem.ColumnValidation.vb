' Checks an uploaded item setup worksheet before its rows are imported. gf_ValidateExcelColumnName
' compares the header captions of the first table's first 28 columns with fixed text and renames
' each matching column to an internal name. pf_ImportARCAItemExcelValidation then reads cells only
' by those internal names, so the renaming must run first or its lookups fail. Problems are
' written to tblErrorLog through ps_ImportExcelValidation with a column letter, a one-based row
' number and a message code, and each validator returns False when anything failed.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class clsTARAutomationARItem
    Inherits clsData


#Region " DEFINE VARIABLE "
#End Region

#Region " CONSTRUCTOR - FINALIZE "

#End Region

#Region " BUSINESS FUNCTION "

    ''' <summary>
    ''' This method is use to validate the column name of excel sheet with the normal column name
    ''' </summary>
    ''' <param name="lExcelDataset">dataset of the records</param>
    ''' <returns>Boolean</returns>
    Private Function gf_ValidateExcelColumnName(ByRef lExcelDataset As DataSet) As Boolean

        ' Any exception sends control to the Catch and returns False. Reading Columns(n) on a
        ' sheet with fewer than 28 columns throws, and renaming a column to a name another column
        ' already has throws DuplicateNameException.
        Try
            ' Starts True and is only ever cleared. A mismatch does not stop the checks, so every
            ' column that does match is still renamed even when the result is False.
            gf_ValidateExcelColumnName = True

            With lExcelDataset
                ' With no table the function returns True and renames nothing.
                If .Tables.Count > 0 Then

                    With .Tables(0)
                        ' With a table but no data rows the headers are not checked and True is
                        ' returned. The import validation then reports NoData for the empty sheet.
                        If .Rows.Count > 0 Then
                            ' The caption is the column's name unless it was set separately. Only
                            ' case is ignored, with no trimming: "Asset Type Code" passes, but
                            ' "Asset Type Code " with a trailing space fails.
                            If .Columns(0).Caption.ToString.ToLower <> "asset type code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                ' Later code reads this column by "AssetTypeCode", so a header
                                ' that fails here leaves the column unreachable by that name.
                                .Columns(0).ColumnName = "AssetTypeCode"
                            End If

                            If .Columns(1).Caption.ToString.ToLower <> "asset type description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(1).ColumnName = "AssetType"
                            End If

                            If .Columns(2).Caption.ToString.ToLower <> "main category code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(2).ColumnName = "MainCatCode"
                            End If

                            If .Columns(3).Caption.ToString.ToLower <> "main category description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(3).ColumnName = "MainCat"
                            End If

                            If .Columns(4).Caption.ToString.ToLower <> "sub category code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(4).ColumnName = "SubCatCode"
                            End If

                            If .Columns(5).Caption.ToString.ToLower <> "sub category description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(5).ColumnName = "SubCat"
                            End If

                            If .Columns(6).Caption.ToString.ToLower <> "asset item code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(6).ColumnName = "AssetItemCode"
                            End If

                            If .Columns(7).Caption.ToString.ToLower <> "asset item description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(7).ColumnName = "AssetItem"
                            End If

                            If .Columns(8).Caption.ToString.ToLower <> "ca item code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(8).ColumnName = "CAItemCode"
                            End If

                            If .Columns(9).Caption.ToString.ToLower <> "ca item description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(9).ColumnName = "CAItem"
                            End If

                            If .Columns(10).Caption.ToString.ToLower <> "biz source code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(10).ColumnName = "BizSourceCode"
                            End If

                            If .Columns(11).Caption.ToString.ToLower <> "biz source description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(11).ColumnName = "BizSource"
                            End If

                            If .Columns(12).Caption.ToString.ToLower <> "location code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(12).ColumnName = "LocationCode"
                            End If

                            If .Columns(13).Caption.ToString.ToLower <> "location description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(13).ColumnName = "Location"
                            End If

                            If .Columns(14).Caption.ToString.ToLower <> "department code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(14).ColumnName = "DepartmentCode"
                            End If

                            If .Columns(15).Caption.ToString.ToLower <> "department description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(15).ColumnName = "Department"
                            End If

                            If .Columns(16).Caption.ToString.ToLower <> "date of purchase" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(16).ColumnName = "DatePurchase"
                            End If

                            If .Columns(17).Caption.ToString.ToLower <> "ca class code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(17).ColumnName = "CAClassCode"
                            End If

                            If .Columns(18).Caption.ToString.ToLower <> "ca class description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(18).ColumnName = "CAClass"
                            End If

                            ' The header text must match character for character, including the
                            ' "(%)" suffix.
                            If .Columns(19).Caption.ToString.ToLower <> "depreciation rate (%)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(19).ColumnName = "DepreciationRate"
                            End If

                            ' No space follows the hyphen here, unlike the " - " in the
                            ' denominator header below. A sheet typed either way must match each
                            ' header exactly.
                            If .Columns(20).Caption.ToString.ToLower <> "depreciation rate (1) -numerator" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(20).ColumnName = "Numerator"
                            End If

                            If .Columns(21).Caption.ToString.ToLower <> "depreciation rate (2) - denominator" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(21).ColumnName = "Denominator"
                            End If

                            If .Columns(22).Caption.ToString.ToLower <> "type of financing" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(22).ColumnName = "TypeofFinancing"
                            End If

                            If .Columns(23).Caption.ToString.ToLower <> "threshold amount" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(23).ColumnName = "ThresholdAmount"
                            End If

                            If .Columns(24).Caption.ToString.ToLower <> "use threshold for depreciation" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(24).ColumnName = "UseThreshold"
                            End If

                            ' Only the first 28 columns (0 to 27) are checked. Any columns after
                            ' AB are left with their original names.
                            If .Columns(25).Caption.ToString.ToLower <> "restrict balance carry forward by threshold" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(25).ColumnName = "RestrictCarryForward"
                            End If

                            If .Columns(26).Caption.ToString.ToLower <> "minimum net book value restriction" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(26).ColumnName = "NetBookValueRestrictionType"
                            End If

                            If .Columns(27).Caption.ToString.ToLower <> "minimum net book value" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(27).ColumnName = "NetBookValueRestrictionAmt"
                            End If
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Columns renamed before the failure keep their new names in the caller's dataset,
            ' because the table is changed in place.
            gf_ValidateExcelColumnName = False
        End Try


    End Function

    ''' <summary>
    ''' First pass over the AR_Item_Setup rows, before any master data is read: the cells every row
    ''' needs, the leading spaces, the numbers and the Y/blank flags. A row whose type of financing is
    ''' "1" carries a CA item, so its CA item, purchase date and CA class are required too. Each row
    ''' logs at most one error, the first rule it breaks in column order; the loop goes on to the next
    ''' row, so every bad row is listed.
    ''' </summary>
    Private Function pf_ImportARCAItemExcelValidation(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable) As Boolean
        Dim lintRowCount As Integer
        Dim lintCol As Integer
        Dim blnValid As Boolean
        Dim blnCAItem As Boolean
        Dim sValue As String
        ' Column letter, column name and the name used in the message, in the template's order.
        Dim sRequired(,) As String = {{"A", "AssetTypeCode", "Asset Type Code"}, {"B", "AssetType", "Asset Type Description"}, _
                                      {"C", "MainCatCode", "Main Category Code"}, {"D", "MainCat", "Main Category Description"}, _
                                      {"E", "SubCatCode", "Sub Category Code"}, {"F", "SubCat", "Sub Category Description"}, _
                                      {"G", "AssetItemCode", "Asset Item Code"}, {"H", "AssetItem", "Asset Item Description"}}
        ' These cells are required only when the row's type of financing is exactly "1".
        Dim sCARequired(,) As String = {{"I", "CAItemCode", "CA Item Code"}, {"J", "CAItem", "CA Item Description"}, _
                                        {"Q", "DatePurchase", "Date of Purchase"}, {"R", "CAClassCode", "CA Class Code"}, _
                                        {"S", "CAClass", "CA Class Description"}}
        ' These columns are optional, but a filled cell must be a non-negative number. Type of
        ' financing (W) is checked separately, and restriction type (AA) is not checked here.
        Dim sNumeric(,) As String = {{"T", "DepreciationRate"}, {"U", "Numerator"}, {"V", "Denominator"}, _
                                     {"X", "ThresholdAmount"}, {"AB", "NetBookValueRestrictionAmt"}}
        ' These flags accept only blank or Y.
        Dim sYesNo(,) As String = {{"Y", "UseThreshold"}, {"Z", "RestrictCarryForward"}}
        Try
            ' Starts True and becomes False once any row fails. A later good row never restores
            ' it.
            pf_ImportARCAItemExcelValidation = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' An empty sheet shows the NoData message straight away and logs nothing
                        ' to tblErrorLog.
                        If .Rows.Count = 0 Then
                            gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            pf_ImportARCAItemExcelValidation = False
                            Exit Function
                        End If

                        ' Rows are zero-based here, but every log entry uses lintRowCount + 1. The
                        ' first data row is reported as row 1.
                        For lintRowCount = 0 To .Rows.Count - 1
                            ' Each row starts valid. Every later check runs only while blnValid is
                            ' still True, so a row logs at most one error, the first one it hits.
                            blnValid = True

                            ' The type of financing decides whether the CA item columns are needed.
                            sValue = clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("TypeofFinancing")).Trim
                            ' A blank type of financing is logged against column W with code 0. A
                            ' non-numeric value is logged with code 3.
                            If sValue.Length = 0 Then
                                ps_ImportExcelValidation(tblErrorLog, "W", CStr(lintRowCount + 1), CStr(0), "Type of Financing", "", "")
                                blnValid = False
                            ElseIf Not IsNumeric(sValue) Then
                                ps_ImportExcelValidation(tblErrorLog, "W", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                blnValid = False
                            End If
                            ' Only the trimmed text "1" counts. "1.0" passes IsNumeric but does
                            ' not equal "1", so its CA columns are not required.
                            blnCAItem = (sValue = "1")

                            ' Required cells are checked in column order A to H. The first empty
                            ' or space-led cell stops the rest of the row's checks.
                            For lintCol = 0 To sRequired.GetUpperBound(0)
                                If blnValid Then
                                    blnValid = pf_ValidateRequiredCell(.Rows(lintRowCount), sRequired(lintCol, 0), sRequired(lintCol, 1), sRequired(lintCol, 2), lintRowCount, tblErrorLog)
                                End If
                            Next

                            If blnCAItem Then
                                For lintCol = 0 To sCARequired.GetUpperBound(0)
                                    If blnValid Then
                                        blnValid = pf_ValidateRequiredCell(.Rows(lintRowCount), sCARequired(lintCol, 0), sCARequired(lintCol, 1), sCARequired(lintCol, 2), lintRowCount, tblErrorLog)
                                    End If
                                Next
                                ' The date is tested only after all five CA cells are present. A
                                ' missing date is therefore reported as a required-cell error, not
                                ' as code 21.
                                If blnValid Then
                                    ' IsDate receives the raw cell object, not a trimmed string.
                                    If Not IsDate(.Rows(lintRowCount).Item("DatePurchase")) Then
                                        ps_ImportExcelValidation(tblErrorLog, "Q", CStr(lintRowCount + 1), CStr(21), "", "", "")
                                        blnValid = False
                                    End If
                                End If
                            End If

                            ' Blank numeric cells are skipped. A filled one is checked as
                            ' non-numeric (code 3), then negative (code 22), then a rate over 100
                            ' (code 24).
                            For lintCol = 0 To sNumeric.GetUpperBound(0)
                                If blnValid Then
                                    sValue = clsExtended.IsDBStrNull(.Rows(lintRowCount).Item(sNumeric(lintCol, 1))).Trim
                                    If sValue <> "" Then
                                        If Not IsNumeric(sValue) Then
                                            ps_ImportExcelValidation(tblErrorLog, sNumeric(lintCol, 0), CStr(lintRowCount + 1), CStr(3), "", "", "")
                                            blnValid = False
                                        ElseIf CDbl(sValue) < 0 Then
                                            ps_ImportExcelValidation(tblErrorLog, sNumeric(lintCol, 0), CStr(lintRowCount + 1), CStr(22), "", "", "")
                                            blnValid = False
                                        ElseIf sNumeric(lintCol, 1) = "DepreciationRate" And CDbl(sValue) > 100 Then
                                            ps_ImportExcelValidation(tblErrorLog, sNumeric(lintCol, 0), CStr(lintRowCount + 1), CStr(24), "", "", "")
                                            blnValid = False
                                        End If
                                    End If
                                End If
                            Next

                            For lintCol = 0 To sYesNo.GetUpperBound(0)
                                If blnValid Then
                                    sValue = clsExtended.IsDBStrNull(.Rows(lintRowCount).Item(sYesNo(lintCol, 1))).Trim
                                    ' The test is not case-sensitive: "y" and "Y" pass, and "N" or
                                    ' "Yes" is logged with code 18.
                                    If sValue <> "" And sValue.ToUpper <> "Y" Then
                                        ps_ImportExcelValidation(tblErrorLog, sYesNo(lintCol, 0), CStr(lintRowCount + 1), CStr(18), "", "", "")
                                        blnValid = False
                                    End If
                                End If
                            Next

                            ' The loop goes on to the next row after a failure, so the log lists
                            ' every bad row, not just the first.
                            If Not blnValid Then
                                pf_ImportARCAItemExcelValidation = False
                            End If
                        Next
                    End With
                End If
            End With
        Catch ex As Exception
            ' A row lookup by an internal name that was never assigned raises ArgumentException
            ' and lands here. This happens when the header check was skipped or did not rename the
            ' column. Rows already logged stay in tblErrorLog.
            gclsError.gf_ErrorHandler(ex, False)
            pf_ImportARCAItemExcelValidation = False
        End Try
    End Function

    ''' <summary>
    ''' A code or description cell must be filled and must not start with a space. Logs the error and
    ''' returns False otherwise.
    ''' </summary>
    Private Function pf_ValidateRequiredCell(ByRef drRow As DataRow, ByRef sColumnIndex As String, ByRef sColumnName As String, ByRef sControlDesc As String, ByRef lintRowCount As Integer, ByRef tblErrorLog As DataTable) As Boolean
        ' The untrimmed value is kept so the leading-space check below sees the cell as typed.
        Dim sValue As String = clsExtended.IsDBStrNull(drRow.Item(sColumnName))
        ' A cell of only whitespace counts as empty and is logged with code 0, not code 4. For
        ' example, "   " gives code 0.
        If sValue.Trim.Length = 0 Then
            ps_ImportExcelValidation(tblErrorLog, sColumnIndex, CStr(lintRowCount + 1), CStr(0), sControlDesc, "", "")
            Return False
        End If
        ' Only a leading space character is caught. " ABC" is logged with code 4, but a trailing
        ' space or a leading tab passes.
        If sValue.StartsWith(" ") Then
            ps_ImportExcelValidation(tblErrorLog, sColumnIndex, CStr(lintRowCount + 1), CStr(4), sControlDesc, "", "")
            Return False
        End If
        ' True means the cell passed both checks and nothing was logged.
        Return True
    End Function
#End Region

End Class
