Option Explicit On
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports LanleTor
Imports FMergeControl

Public Class clsExtended
    Dim ExcelConn As System.Data.OleDb.OleDbConnection

    Public Shared Sub FilterSubCategoryComboBox(ByVal inForm As Form, ByVal sMainCategory As String, Optional ByVal sFinType As String = "")
        Dim lReportDataset As DataSet
        Dim sSubSql As String
        If sFinType <> "" Then
            sSubSql = "SELECT SubCategoryID, Description FROM M_SubCategory WITH (NOLOCK) " & _
                        "WHERE CategoryID ='" & Replace(sMainCategory, "'", "''") & "' AND CompanyID= '" & gCompanyID & "' AND  " & _
                        "     TypeOfFinancingCode<>'" & Replace(sFinType, "'", "''") & "' ORDER BY Description "

        Else
            sSubSql = "SELECT SubCategoryID, Description FROM M_SubCategory WITH (NOLOCK) " & _
                        "WHERE CategoryID ='" & Replace(sMainCategory, "'", "''") & "' AND CompanyID= '" & gCompanyID & "' ORDER BY Description "
        End If


        lReportDataset = gf_ExecuteDataset(sSubSql)

        For Each ctl As Control In inForm.Controls
            If ctl.Controls.Count > 0 Then
                Call FilterSubCategoryComboBox(ctl, lReportDataset)
            Else
                If TypeOf ctl Is FMerge_ComboBox And ctl.Name = "cmbSubCat" Then
                    With CType(ctl, FMerge_ComboBox)
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .DataSource = lReportDataset.Tables(0)
                        .DisplayMember = lReportDataset.Tables(0).Columns(1).ToString
                        .ValueMember = lReportDataset.Tables(0).Columns(0).ToString
                        .Enabled = True
                        Exit For
                    End With
                End If
            End If
        Next
    End Sub
    Public Shared Sub FilterSubCategoryComboBox(ByRef inCtrl As Control, ByRef inDataset As DataSet)
        For Each inCtrl In inCtrl.Controls
            If inCtrl.Controls.Count > 0 Then
                Call FilterSubCategoryComboBox(inCtrl, inDataset)
            Else
                If TypeOf inCtrl Is FMerge_ComboBox And inCtrl.Name = "cmbSubCat" Then
                    With CType(inCtrl, FMerge_ComboBox)
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .DataSource = inDataset.Tables(0)
                        .DisplayMember = inDataset.Tables(0).Columns(1).ToString
                        .ValueMember = inDataset.Tables(0).Columns(0).ToString
                        .Enabled = True
                        Exit For
                    End With
                End If
            End If
        Next
    End Sub

    Public Shared Sub FilterFinanceTypeSubCatComboBox(ByVal inForm As Form, ByVal sMainCategory As String)
        Dim lReportDataset As DataSet
        Dim sSubSql As String
        sSubSql = "SELECT  SubCategoryID, Description FROM M_SubCategory WHERE CategoryID ='" & Replace(sMainCategory, "'", "''") & "' AND CompanyID= '" & gCompanyID & "' AND " & _
                    "TypeOfFinancingCode='FINTYPE3'"
        lReportDataset = gf_ExecuteDataset(sSubSql)

        For Each ctl As Control In inForm.Controls
            If ctl.Controls.Count > 0 Then
                Call FilterSubCategoryComboBox(ctl, lReportDataset)
            Else
                If TypeOf ctl Is FMerge_ComboBox And ctl.Name = "cmbSubCat" Then
                    With CType(ctl, FMerge_ComboBox)
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .DataSource = lReportDataset.Tables(0)
                        .DisplayMember = lReportDataset.Tables(0).Columns(1).ToString
                        .ValueMember = lReportDataset.Tables(0).Columns(0).ToString
                        .Enabled = True
                        Exit For
                    End With
                End If
            End If
        Next
    End Sub

    Public Shared Sub FilterFinanceTypeSubCatComboBox(ByRef inCtrl As Control, ByRef inDataset As DataSet)
        For Each inCtrl In inCtrl.Controls
            If inCtrl.Controls.Count > 0 Then
                Call FilterSubCategoryComboBox(inCtrl, inDataset)
            Else
                If TypeOf inCtrl Is FMerge_ComboBox And inCtrl.Name = "cmbSubCat" Then
                    With CType(inCtrl, FMerge_ComboBox)
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .DataSource = inDataset.Tables(0)
                        .DisplayMember = inDataset.Tables(0).Columns(1).ToString
                        .ValueMember = inDataset.Tables(0).Columns(0).ToString
                        .Enabled = True
                        Exit For
                    End With
                End If
            End If
        Next
    End Sub

    Public Shared Function retrievePreviousFinancialYear() As String
        Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim prmFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim prmCompanyIDRtn As New SqlParameter("@CompanyIDRtn", SqlDbType.NVarChar, 20)


        prmCompanyID.Value = gCompanyID
        prmFiscalYear.Value = gCurrentYear
        prmCompanyIDRtn.Direction = ParameterDirection.Output

        gf_ExecuteStoredProcedure( _
                                 CommandType.StoredProcedure, _
                                 "Movement_prevFiscalYear", _
                                 prmCompanyID, _
                                 prmFiscalYear, _
                                 prmCompanyIDRtn _
                                 )

        If IsDBNull(prmCompanyIDRtn.Value) Then
            retrievePreviousFinancialYear = ""
        Else
            retrievePreviousFinancialYear = prmCompanyIDRtn.Value
        End If
    End Function


    Public Shared Function retrieveMaxPeriod(Optional ByVal sYear As String = "") As String
        Dim sSql As String
        Dim lMaxPeriodDataset As DataSet
        Dim lMaxPeriodDataTable As DataTable

        sSql = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM M_Period WITH (NOLOCK) "
        If sYear <> "" Then
            sSql = sSql & "WHERE CompanyID='" & gCompanyID & "' AND FiscalYear='" & Replace(sYear, "'", "''") & "'"
        Else
            sSql = sSql & "WHERE CompanyID='" & gCompanyID & "' AND FiscalYear='" & gCurrentYear & "'"
        End If

        lMaxPeriodDataset = gf_ExecuteDataset(sSql)

        lMaxPeriodDataTable = lMaxPeriodDataset.Tables(0)
        If lMaxPeriodDataTable.Rows.Count > 0 Then
            retrieveMaxPeriod = lMaxPeriodDataTable.Rows(0)(0)
        Else
            retrieveMaxPeriod = 0
        End If

        lMaxPeriodDataTable = Nothing
    End Function

    Public Shared Function FilterSubCategory(ByVal sFromSubCat As String, ByVal sToSubCat As String) As ArrayList
        Try
            Dim lSubCatDataset As DataSet
            Dim lSubCatDataTable As DataTable
            Dim iFromCnt As Integer = 0
            Dim iToCnt As Integer = 0
            Dim arrSubCatFilter As New ArrayList

            Dim sSql As String

            sSql = "SELECT SubCategoryID, Description FROM M_SubCategory WHERE CompanyID='" & gCompanyID & "' ORDER BY Description"

            lSubCatDataset = gf_ExecuteDataset(sSql)

            lSubCatDataTable = lSubCatDataset.Tables(0)
            For iRowCnt As Integer = 0 To lSubCatDataTable.Rows.Count - 1
                If lSubCatDataTable.Rows(iRowCnt)("Description") = sFromSubCat Then
                    iFromCnt = iRowCnt
                    Exit For
                End If
            Next

            For iRowCnt As Integer = 0 To lSubCatDataTable.Rows.Count - 1
                If lSubCatDataTable.Rows(iRowCnt)("Description") = sToSubCat Then
                    iToCnt = iRowCnt
                    Exit For
                End If
            Next

            lSubCatDataTable = lSubCatDataset.Tables(0)
            For iRowcnt As Integer = iFromCnt To iToCnt
                arrSubCatFilter.Add(lSubCatDataTable.Rows(iRowcnt)("SubCategoryID"))
            Next

            lSubCatDataTable = Nothing

            lSubCatDataset.Tables(0).Rows.Remove(lSubCatDataset.Tables(0).Rows(0))


            Return arrSubCatFilter

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return Nothing
        End Try
    End Function

    Public Shared Sub RemoveDatasetRow(ByRef lReportDataset As DataSet, ByRef arrSubCatFilter As ArrayList)
        Try
            Dim bFilter As Boolean = False
            Dim lDatatable As New DataTable
            Dim lDataset As New DataSet
            Dim iRowCnt As Integer = 0

            If lReportDataset.Tables.Count > 0 Then
                lDatatable = lReportDataset.Tables(0)

                Do While iRowCnt < lDatatable.Rows.Count - 1
                    bFilter = False
                    If arrSubCatFilter.Count > 0 Then
                        For iArrCnt As Integer = 0 To arrSubCatFilter.Count - 1
                            If Not IsDBNull(lDatatable.Rows(iRowCnt)("SubCategoryID")) Then
                                If lDatatable.Rows(iRowCnt)("SubCategoryID") = arrSubCatFilter(iArrCnt) Then
                                    bFilter = True
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next
                    Else
                        bFilter = True
                    End If

                    If Not bFilter Then
                        lDatatable.Rows.RemoveAt(iRowCnt)
                        iRowCnt = 0
                    Else
                        iRowCnt = iRowCnt + 1
                    End If
                Loop

            End If

            lDatatable = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    Public Shared Function IsDBStrNull(ByVal sString As Object) As String
        Try
            If IsDBNull(sString) Then
                IsDBStrNull = String.Empty
            Else
                IsDBStrNull = Trim(CType(sString, String))
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Shared Function IsDBNumberNull(ByVal sValue As Object) As Double
        Try
            Select Case sValue
                Case (IsDBNull(sValue))
                    IsDBNumberNull = 0
                Case Else
                    IsDBNumberNull = CType(sValue, Double)
            End Select

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ' IsDBNumberNull gives rise to unnecessary SQL query error
    Public Shared Function IsDBNumberNothing(ByVal sValue As Object) As Object
        Try
            Select Case True
                Case IsDBNull(sValue)
                    Return Nothing
                Case Else
                    Return CInt(sValue)
            End Select

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Shared Function IsDBBitNull(ByVal sValue As Object) As Boolean
        Try
            If IsDBNull(sValue) Then
                IsDBBitNull = False
            Else
                IsDBBitNull = CType(sValue, Boolean)
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function ExcelConnection(ByRef strLocation As String, ByRef lDataset As DataSet, ByRef ExcelSheetName As String) As Boolean

        Try
            Dim strConnection As String
            strConnection = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & strLocation & "; " & _
                             "Extended Properties=""Excel 12.0 Xml;HDR=YES;IMEX=1;"""

            ExcelConnection = True

            Dim objConn As New OleDb.OleDbConnection(strConnection)

            Dim exlcmd As New OleDb.OleDbCommand

            Dim exlda As New OleDb.OleDbDataAdapter

            exlcmd.CommandText = "SELECT * FROM [" & ExcelSheetName & "] " & _
                                 "WHERE [Main Category] <>'' AND [Sub Category] <> ''"

            exlda.SelectCommand = exlcmd
            exlda.SelectCommand.Connection = objConn
            objConn.Open()
            exlda.Fill(lDataset, "ImportTable")
            objConn.Close()


        Catch ex As Exception
            ExcelConnection = False
            gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
        End Try

    End Function

    Public Shared Function gf_CheckYearEndNotInProgress() As Boolean
        Dim lDatatset As DataSet
        Dim sSQL As String

        Try
            gf_CheckYearEndNotInProgress = True

            lDatatset = New DataSet
            sSQL = "SELECT ISNULL(Fin_YearEnd,0) FROM M_SystemSetting WITH (NOLOCK)"
            lDatatset = gf_ExecuteDataset(sSQL)
            With lDatatset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If .Rows(0)(0) = True Then
                                gf_CheckYearEndNotInProgress = False
                                gclsError.gf_ErrorHandler("YearEndDetectedErr", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                            End If
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_CheckYearEndNotInProgress = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    Public Shared Function gf_PasswordVerification(ByRef gServer_Standalone As Integer, ByRef sPassword As String) As Boolean
        Try
            gf_PasswordVerification = False
            If Connser = 0 Then
                If gf_PasswordVerificationDetails(sPassword) Then gf_PasswordVerification = True
            Else
                If gf_PasswordVerificationDetails(sPassword) Then gf_PasswordVerification = True
            End If

        Catch ex As Exception
            gf_PasswordVerification = False
        End Try
    End Function

    Private Shared Function gf_PasswordVerificationDetails(ByRef sPassword As String) As Boolean
        Dim lDatatset As DataSet
        Dim sSQL As String

        Try
            gf_PasswordVerificationDetails = False

            sSQL = "SELECT UserPassword FROM M_User WITH (NOLOCK) WHERE LoginId ='" & Replace(gLoginId, "'", "''") & _
                    "' AND UserPassword='" & Replace(sPassword, "'", "''") & "'"

            lDatatset = gf_ExecuteDataset(sSQL)

            With lDatatset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_PasswordVerificationDetails = True
                        Else
                            gf_PasswordVerificationDetails = False
                        End If
                    End With
                Else
                    gf_PasswordVerificationDetails = False
                End If
            End With

        Catch ex As Exception
            gf_PasswordVerificationDetails = False
        End Try
    End Function

    Public Shared Function FormatNumber(ByRef objCtrl As Object, Optional ByRef blnDecimal As Boolean = True)
        Try
            If IsDBNull(objCtrl) Then
                FormatNumber = 0
            ElseIf objCtrl.ToString = "" Then
                FormatNumber = 0
            Else
                Select Case objCtrl
                    Case (objCtrl Is Nothing)
                        FormatNumber = 0
                    Case Else
                        If blnDecimal = False Then
                            FormatNumber = Format(CDbl(objCtrl), MimetiaIntegerFormat)
                        Else
                            FormatNumber = Strings.FormatNumber(objCtrl)
                        End If
                End Select
            End If
        Catch ex As Exception
            FormatNumber = 0
        End Try

    End Function

    Public Shared Function gf_DetermineIsARProfileExists() As Boolean
        Dim lDatatset As DataSet
        Dim sSQL As String

        Try
            gf_DetermineIsARProfileExists = False

            sSQL = "SELECT * FROM M_AR_Profile WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "'"
            lDatatset = gf_ExecuteDataset(sSQL)
            With lDatatset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then gf_DetermineIsARProfileExists = True
                    End With

                End If
            End With

        Catch ex As Exception
            gf_DetermineIsARProfileExists = False
        End Try
    End Function

    Public Shared Sub gs_ReplaceFileNameNotAllowSpecialChar(ByRef strFileName As String)
        'The special name characters not allowed are : \  / : ? * " < > |

        'Replace strFileName special character by "" (no space)
        strFileName = strFileName.Replace("\", "")
        strFileName = strFileName.Replace("/", "")
        strFileName = strFileName.Replace(":", "")
        strFileName = strFileName.Replace("*", "")
        strFileName = strFileName.Replace("?", "")
        strFileName = strFileName.Replace("""", "")
        strFileName = strFileName.Replace("<", "")
        strFileName = strFileName.Replace(">", "")
        strFileName = strFileName.Replace("|", "")

    End Sub

    Public Shared Function CheckFolderExists(ByVal sDBPath As String)
        If (IO.Directory.Exists(sDBPath)) Then
            CheckFolderExists = True
        Else
            Try
                'Make sure the path is there.
                IO.Directory.CreateDirectory(sDBPath)
                AddDirectorySecurity(sDBPath, "Everyone", FileSystemRights.Read, AccessControlType.Allow)
                Return True
            Catch ex As Exception
                Dim sErr As String = ex.ToString
                Return IO.Directory.Exists(sDBPath)
            End Try

        End If

    End Function

    Private Shared Sub AddDirectorySecurity(ByVal FileName As String, ByVal Account As String, ByVal Rights As System.Security.AccessControl.FileSystemRights, ByVal ControlType As System.Security.AccessControl.AccessControlType)

        ' Create a new DirectoryInfo object.
        Dim dInfo As New DirectoryInfo(FileName)
        ' Get a DirectorySecurity object that represents the 
        ' current security settings.
        Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()
        ' Add the FileSystemAccessRule to the security settings. 
        dSecurity.AddAccessRule(New FileSystemAccessRule(Account, Rights, ControlType))
        ' Set the new access settings.
        dInfo.SetAccessControl(dSecurity)

    End Sub

    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As IntPtr) As IntPtr

    'MOT-4700
    Public Shared Function gf_KillExcelProcess(ByRef xlApp As Microsoft.Office.Interop.Excel.Application, ByRef xlWorkBook As Microsoft.Office.Interop.Excel.Workbook) As Boolean
        Try
            Dim xlProcess As Process
            Dim pid As IntPtr
            ' A workbook that never opened is Nothing: Excel is still quit.
            If xlWorkBook IsNot Nothing Then
                xlWorkBook.Close()
                Marshal.ReleaseComObject(xlWorkBook)
                xlWorkBook = Nothing
            End If
            xlApp.Quit()
            GetWindowThreadProcessId(xlApp.Hwnd, pid)
            xlProcess = Process.GetProcessById(pid.ToInt32)
            Debug.WriteLine(pid)
            xlProcess.Kill()

        Catch ex As Exception

        End Try
    End Function

    Public Shared Function gf_AuditTrialInsert(ByRef sFormName As String, ByRef sFormCriteria1 As String, ByRef sFormCriteria2 As String, ByRef sFormCriteria3 As String, _
                                               ByRef sFormCriteria4 As String, ByRef sFormCriteria5 As String, _
                                                ByRef sTrxCode As String, ByRef sTrxName As String, ByRef sTrxCode2 As String, _
                                               ByRef sTrxName2 As String, ByRef sFinancialYear As String, ByRef sFinancialPeriod As String, ByRef sRemarks As String, ByRef sFormAction As String, ByRef blnIsSQLTrans As Boolean) As Boolean
        Dim sSQL As String

        Dim prmCompanyID As SqlParameter
        Dim prmUserName As SqlParameter
        Dim prmFormName As SqlParameter
        Dim prmFormCriteria1 As SqlParameter
        Dim prmFormCriteria2 As SqlParameter
        Dim prmFormCriteria3 As SqlParameter
        Dim prmFormCriteria4 As SqlParameter
        Dim prmFormCriteria5 As SqlParameter

        Dim prmTrxCode As SqlParameter
        Dim prmTrxName As SqlParameter
        Dim prmTrxCode2 As SqlParameter
        Dim prmTrxName2 As SqlParameter

        Dim prmFinancialYear As SqlParameter
        Dim prmFinancialPeriod As SqlParameter
        Dim prmRemarks As SqlParameter
        Dim prmFormAction As SqlParameter

        Try
            gf_AuditTrialInsert = True
            sSQL = "Finproc_Sys_Audit_TrialInsert"
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmUserName = New SqlParameter("@UserName", SqlDbType.NVarChar, 255)
            prmFormName = New SqlParameter("@FormName", SqlDbType.NVarChar, 255)
            prmFormCriteria1 = New SqlParameter("@FormCriteria1", SqlDbType.NVarChar, 255)
            prmFormCriteria2 = New SqlParameter("@FormCriteria2", SqlDbType.NVarChar, 255)
            prmFormCriteria3 = New SqlParameter("@FormCriteria3", SqlDbType.NVarChar, 255)
            prmFormCriteria4 = New SqlParameter("@FormCriteria4", SqlDbType.NVarChar, 255)
            prmFormCriteria5 = New SqlParameter("@FormCriteria5", SqlDbType.NVarChar, 255)

            prmTrxCode = New SqlParameter("@TrxCode", SqlDbType.NVarChar, 150)
            prmTrxName = New SqlParameter("@TrxName", SqlDbType.NVarChar, 150)
            prmTrxCode2 = New SqlParameter("@TrxCode2", SqlDbType.NVarChar, 150)
            prmTrxName2 = New SqlParameter("@TrxName2", SqlDbType.NVarChar, 150)

            prmFinancialYear = New SqlParameter("@FinancialYear", SqlDbType.NVarChar, 50)
            prmFinancialPeriod = New SqlParameter("@FinancialPeriod", SqlDbType.NVarChar, 50)
            prmRemarks = New SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            prmFormAction = New SqlParameter("@FormAction", SqlDbType.NVarChar, 50)

            prmCompanyID.Value = gCompanyID
            prmUserName.Value = gLoginName
            prmFormName.Value = sFormName
            prmFormCriteria1.Value = sFormCriteria1
            prmFormCriteria2.Value = sFormCriteria2
            prmFormCriteria3.Value = sFormCriteria3
            prmFormCriteria4.Value = sFormCriteria4
            prmFormCriteria5.Value = sFormCriteria5

            prmTrxCode.Value = sTrxCode
            prmTrxName.Value = sTrxName
            prmTrxCode2.Value = sTrxCode2
            prmTrxName2.Value = sTrxName2


            prmFinancialYear.Value = sFinancialYear
            prmFinancialPeriod.Value = sFinancialPeriod
            prmRemarks.Value = sRemarks
            prmFormAction.Value = sFormAction

            If blnIsSQLTrans Then
                gf_ExecuteStoredProcedure(True, _
                                  CommandType.StoredProcedure, _
                                  sSQL, _
                                  prmCompanyID, _
                                  prmUserName, _
                                  prmFormName, _
                                  prmFormCriteria1, _
                                  prmFormCriteria2, _
                                  prmFormCriteria3, _
                                  prmFormCriteria4, _
                                  prmFormCriteria5, _
                                  prmTrxCode, _
                                  prmTrxName, _
                                  prmTrxCode2, _
                                  prmTrxName2, _
                                  prmFinancialYear, _
                                  prmFinancialPeriod, _
                                  prmRemarks, _
                                  prmFormAction)
            Else
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                 sSQL, _
                                 prmCompanyID, _
                                 prmUserName, _
                                 prmFormName, _
                                 prmFormCriteria1, _
                                 prmFormCriteria2, _
                                 prmFormCriteria3, _
                                 prmFormCriteria4, _
                                 prmFormCriteria5, _
                                 prmTrxCode, _
                                 prmTrxName, _
                                 prmTrxCode2, _
                                 prmTrxName2, _
                                 prmFinancialYear, _
                                 prmFinancialPeriod, _
                                 prmRemarks, _
                                 prmFormAction)

            End If

        Catch ex As Exception
            gf_AuditTrialInsert = False
        End Try

    End Function

    Public Shared Function gf_AuditTrialGroupFileInsert(ByRef sCompanyID As String, ByRef sCompanyName As String, _
                                                   ByRef sRemarks As String, ByRef sAction As String, ByRef blnIsSQLTrans As Boolean) As Boolean
        Dim sSQL As String
        Dim prmAction As SqlParameter
        Dim prmCompanyID As SqlParameter
        Dim prmCompanyName As SqlParameter
        Dim prmUserName As SqlParameter
        Dim prmRemarks As SqlParameter

        Try

            gf_AuditTrialGroupFileInsert = True
            sSQL = "Finproc_Sys_AuditTrial_GroupFileInsert"

            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmCompanyName = New SqlParameter("@CompanyName", SqlDbType.NVarChar, 255)
            prmUserName = New SqlParameter("@UserName", SqlDbType.NVarChar, 255)
            prmRemarks = New SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            prmAction = New SqlParameter("@Action", SqlDbType.NVarChar, 50)

            prmCompanyID.Value = sCompanyID
            prmCompanyName.Value = sCompanyName
            prmUserName.Value = gLoginName
            prmRemarks.Value = sRemarks
            prmAction.Value = sAction

            If blnIsSQLTrans Then
                gf_ExecuteStoredProcedure(True, _
                                               CommandType.StoredProcedure, _
                                               sSQL, _
                                               prmCompanyID, _
                                               prmCompanyName, _
                                               prmUserName, _
                                               prmRemarks, _
                                               prmAction)
            Else
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                                sSQL, _
                                                prmCompanyID, _
                                                prmCompanyName, _
                                                prmUserName, _
                                                prmRemarks, _
                                                prmAction)
            End If

        Catch ex As Exception
            gf_AuditTrialGroupFileInsert = False
        End Try
    End Function
End Class
