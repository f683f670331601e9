' Maintains the business source master records in M_AR_BizSource for the company in gCompanyID,
' for a maintenance form. It loads the non-system rows into a grid and fills edit controls for one
' record. It checks input and duplicate codes or descriptions, and asks a stored procedure whether
' a record may be deleted. Inserts, updates and deletes go through stored procedures, each after
' an audit trail row is written. The key string sFinCode drives every path: an empty key means a
' new record, and a non-empty key selects the existing row and is left out of its own duplicate
' check.
Imports DrateTix
Imports System.Data.SqlClient
Imports System.Data
Public Class clsMARBizSource
    Inherits clsData

#Region "Shared Declare"


#End Region

#Region "Not in Use"
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing
    End Function


    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
#End Region

#Region "Shared Function"
    ''' <summary>
    ''' Binds all business sources of the current company that are not system rows to the grid, in
    ''' order of Code. The key column stays in the bound table but is hidden, so the form can still
    ''' read it from the selected row. On an exception it falls through and returns the default
    ''' False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext) As Boolean

        Dim ds As DataSet
        Dim strSQL As String

        Try
            strSQL = "SELECT Fin_AR_BizSource_Code, Code, Description " & _
                " FROM M_AR_BizSource WITH (NOLOCK) " & _
                " WHERE CompanyID = '" & gCompanyID & "' AND IsSystem = 0 " & _
                " ORDER BY Code"

            ds = clsConnection.gf_ExecuteDataset(strSQL)

            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()
                .Columns("Fin_AR_BizSource_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 130
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 250
            End With
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs its checks in a fixed order and stops at the first failure, with one error shown on the
    ''' ErrorProvider. The order is: blank code, blank description, a space in the code, a duplicate
    ''' code, then a duplicate description.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef txtMainCategoryCode As FMerge_TextBox, _
                                ByRef txtDescription As FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Dim sCodeTrim As String

        Try
            ErrorProvider.Clear()
            gf_Validate = True

            If txtMainCategoryCode.Text.Trim() = "" Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("InvalidCode"))
                Return False
            End If

            If txtDescription.Text.Trim() = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                Return False
            End If

            ' The untrimmed text is tested here, so leading or trailing blanks are rejected too.
            ' For example, " AB" passes the blank check above because its trimmed value is "AB",
            ' but it fails here with CodeWithSpace.
            sCodeTrim = txtMainCategoryCode.Text
            If sCodeTrim.Contains(" ") Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("CodeWithSpace"))
                Return False
            End If

            If Not gf_Validate(ErrorProvider, 0, txtMainCategoryCode, sFinCode) Then
                Return False
            End If

            If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) Then
                Return False
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Searches the company's rows for the trimmed text, by Code when iType is 0 and by Description
    ''' otherwise. Any match marks the field as redundant.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef iType As Integer, ByRef _
                                  txtValidatedObj As FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Dim DS As DataSet
        Dim sSQL, sValidatedValue, sErr As String

        Try
            ErrorProvider.Clear()
            gf_Validate = True
            DS = New DataSet
            sValidatedValue = txtValidatedObj.Text.Trim
            ' Single quotes are doubled so the text can sit inside the SQL literal. For example,
            ' O'Neil becomes O''Neil.
            sValidatedValue = sValidatedValue.Replace("'", "''")
            sSQL = "SELECT * FROM M_AR_BizSource WITH (NOLOCK) " & _
                     "WHERE CompanyID='" & gCompanyID & "' AND "

            If iType = 0 Then
                'Validate category Code
                sSQL &= "Code = '" & sValidatedValue & "'"
            Else
                'Validate category Name
                sSQL &= "Description = '" & sValidatedValue & "'"
            End If

            ' When a record is being edited, its own row is excluded, so saving it with an
            ' unchanged code or description does not count as a duplicate.
            If sFinCode <> "" Then
                sSQL &= " AND Fin_AR_BizSource_Code <> '" & lf_QuoteLiteral(sFinCode) & "'"
            End If

            DS = clsConnection.gf_ExecuteDataset(sSQL)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sErr = ""
                            If iType = 0 Then
                                'Validate Code
                                sErr = "RedundantName"
                            Else
                                'Validate Description
                                sErr = "redundantDescription"
                            End If
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(sErr))
                            Return False
                        End If
                    End With
                End If
            End With
            Return gf_Validate
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function
   
    ''' <summary>
    ''' Gate before a delete. An empty key returns False with no message. Any positive count from
    ''' the procedure shows the MainCategoryUsed message and blocks the delete.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Dim iCountValidated As Integer

        Try
            gf_Validate = True

            If sFinCode = "" Then
                Return False
            End If

            iCountValidated = 0

            ' The private overload fills iCountValidated through its ByRef argument. If it returns
            ' False, the procedure call failed and the count is not used.
            If Not gf_Validate(sFinCode, iCountValidated) Then
                Return False
            End If
            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                Return False
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Calls Finproc_M_AR_BizSourceDeleteValidated with the key and company. It returns the
    ''' procedure's output count to the caller through iCountValidated.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef sFinCode As String, ByRef iCountValidated As Integer) As Boolean
        Dim DS As DataSet
        Dim prmFinCode, prmCompanyID, prmCountValidated As SqlParameter
        Dim sSPName As String

        Try
            gf_Validate = True
            DS = New DataSet

            sSPName = "Finproc_M_AR_BizSourceDeleteValidated"

            prmFinCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmCountValidated = New SqlParameter("@iCountValidated", SqlDbType.Int)

            ' The key arrives as a string but is sent in a parameter declared as Int.
            prmFinCode.Value = sFinCode
            prmCompanyID.Value = gCompanyID
            prmCountValidated.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(Data.CommandType.StoredProcedure, sSPName, _
                                                    prmFinCode, prmCompanyID, prmCountValidated)

            iCountValidated = prmCountValidated.Value
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves one record. An empty sFinCode calls the insert procedure, and any other value calls
    ''' the update procedure for that key. On an exception it returns the default False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef txtMainCategoryCode As FMerge_TextBox, _
                                  ByRef txtDescription As FMerge_TextBox, ByRef chkPioneerStatus As CheckBox, _
                                        ByRef sFormName As String) As Boolean

        Dim sSPName As String
        Dim sMode, sExistingCode, sReasonContent As String
        Dim prmCompanyID, prmCode, prmDesc, prmStatus As SqlParameter
        Dim prmReturnCode, prmIsSystem As SqlParameter

        Try
            sMode = ""
            sReasonContent = ""
            sExistingCode = ""


            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            prmDesc = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmIsSystem = New SqlParameter("@IsSystem", SqlDbType.Bit)
            prmStatus = New SqlParameter("@PioneerStatus", SqlDbType.Bit)
            prmReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            ' For an insert, the last parameter passed to the procedure is the output
            ' @Fin_AR_M_ReturnCode. For an update, that variable is replaced by an input
            ' @Fin_AR_BizSource_Code that carries the key, so the same argument slot serves both
            ' procedures.
            If sFinCode = "" Then
                sSPName = "Finproc_M_AR_BizSourceInsert"
                prmReturnCode.Direction = ParameterDirection.Output
                prmReturnCode.Value = ""
                prmReturnCode.Value = 0
                sMode = "Insert"
            Else
                ' A changed code is recorded as the audit reason. For example, a stored code "RET"
                ' edited to "RTL" gives: Code has been change from "RET" to "RTL". The comparison
                ' uses the untrimmed text.
                sExistingCode = gf_RetrieveExistingCode(sFinCode)
                If sExistingCode <> txtMainCategoryCode.Text Then
                    sReasonContent = "Code has been change from """ & sExistingCode & """ to """ & txtMainCategoryCode.Text & """"
                End If
                sSPName = "Finproc_M_AR_BizSourceUpdate"
                prmReturnCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
                prmReturnCode.Value = sFinCode
                sMode = "Update"
            End If

            prmCompanyID.Value = gCompanyID
            prmCode.Value = txtMainCategoryCode.Text
            prmDesc.Value = txtDescription.Text
            ' Records saved here are always marked as non-system, which keeps them in the grid
            ' loaded by gf_IntializeForm, since that grid shows only rows with IsSystem = 0.
            prmIsSystem.Value = False
            prmStatus.Value = chkPioneerStatus.Checked

            ' The audit row is written before the stored procedure runs. If the audit insert
            ' fails, the save is abandoned and the procedure is not called.
            If clsExtended.gf_AuditTrialInsert(sFormName, _
                                    "", "", "", "", "", _
                                    prmCode.Value, "", "", "", "", "", sReasonContent, _
                                    sMode, False) = False Then

                Return False
            End If


            clsConnection.gf_ExecuteStoredProcedure(Data.CommandType.StoredProcedure, sSPName, _
                                            prmCompanyID, prmCode, prmDesc, prmIsSystem, prmStatus, _
                                            prmReturnCode)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Makes a value safe to place inside a single-quoted SQL literal. Nothing becomes an empty
    ''' string, and each quote is doubled.
    ''' </summary>
    Private Shared Function lf_QuoteLiteral(ByVal sValue As String) As String
        If sValue Is Nothing Then Return ""
        Return sValue.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the current Code of the record, or "" when no row matches. A failed query is passed
    ''' on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String

        Dim sSQL As String
        Dim DS As DataSet
        Try
            gf_RetrieveExistingCode = ""
            DS = New DataSet

            sSQL = "SELECT Code FROM M_AR_BizSource WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                    "AND Fin_AR_BizSource_Code = '" & lf_QuoteLiteral(sFinCode) & "'"

            DS = clsConnection.gf_ExecuteDataset(sSQL)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveExistingCode = .Rows(0).Item("Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RetrieveExistingCode = ""
            ' The exception is rethrown, so a save or delete that calls this function goes to its
            ' own catch block, and neither the audit row nor the procedure is run.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes one record by key. An empty key leaves the function at once and returns True without
    ''' touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        Dim prmFinCode As SqlParameter
        Dim sSPName, sExistingCode As String
        Try
            'Intialization
            sExistingCode = ""

            gf_DeleteRecord = True

            If sFinCode = "" Then Exit Function

            prmFinCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sSPName = "Finproc_M_AR_BizSourceDelete"
            prmFinCode.Value = sFinCode

            ' The code is read before the delete so the audit trail can still name the record once
            ' its row is gone.
            sExistingCode = gf_RetrieveExistingCode(sFinCode)

            ' As in the save, a failed audit insert returns False and the delete procedure is
            ' never called.
            If clsExtended.gf_AuditTrialInsert(sFormName, _
                                    "", "", "", "", "", _
                                    sExistingCode, "", "", "", "", "", "", "Delete", False) = False Then

                Return False
            End If

            clsConnection.gf_ExecuteStoredProcedure(Data.CommandType.StoredProcedure, sSPName, prmFinCode)

        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Fills the three controls from the company's row with this key. If no row matches, the
    ''' controls are left as they were and the function still returns True. It returns False only
    ''' when an exception occurs.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef txtMainCategoryCode As FMerge_TextBox, _
                                      ByRef txtDescription As FMerge_TextBox, ByRef chkPioneerStatus As CheckBox) _
                                            As Boolean
        Dim DS As DataSet
        Dim sSQL As String
        Try
            gf_RetrieveRecord = True
            DS = New DataSet
            sSQL = "SELECT Code, Description, PioneerStatus FROM M_AR_BizSource WITH (NOLOCK) " & _
                    "WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_BizSource_Code = '" & _
                    lf_QuoteLiteral(sFinCode) & "'"

            DS = clsConnection.gf_ExecuteDataset(sSQL)

            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                'Populate Data
                                txtMainCategoryCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                                txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                                ' PioneerStatus is first passed through IsDBStrNull and then
                                ' converted with CBool to set the check box.
                                chkPioneerStatus.Checked = CBool(clsExtended.IsDBStrNull(.Item("PioneerStatus")))
                            End With
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave chooses the permission being checked: True checks save rights and False checks
    ''' delete rights. Both checks use the form key "MultiProfile" and the current user group. An
    ''' exception is reported and returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiProfile", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("MultiProfile", clsData.UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function
#End Region

End Class
