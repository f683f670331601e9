' Backs a screen that maintains receivables sub-categories, each linked to a main category. It
' fills a summary grid and a main-category lookup, checks the entered code and description, and
' saves through insert or update stored procedures. It also checks whether a record may be
' deleted, deletes it, and loads a single record back into the editing controls. An empty key
' string stands for a new or unselected record, and each inline SQL query is limited to the global
' company id. Save and delete write an audit trail entry first, and skip the database change when
' that entry fails. Most errors go to the shared error handler and come back as False rather than
' being thrown.
Option Explicit On

Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports DrateTix

''' <summary>
''' The screen works through the Overloads versions that take controls and keys; the parameterless
''' overrides below only satisfy the base contract.
''' </summary>
Public Class clsMARSubCategory
    Inherits clsData

#Region " Overriding Sure panel action" 
    ''' <summary>
    ''' The body is empty, so the function returns the default False; the same holds for the other
    ''' empty Boolean overrides in this region.
    ''' </summary>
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

#Region " MultiSetup Intialize Form "

    ''' <summary>
    ''' Binds the summary grid to every sub-category of the current company and configures the
    ''' lookup so it can load main categories itself.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef cboMainCategory As FMerge_LookUp) As Boolean
        Try
            '-------------------------------------------------------------
            'This function is to intialize Form
            'Created date: 28/06/06
            'Modified Date: -
            '-------------------------------------------------------------
            Dim dsTemp As DataSet
            Dim sSql As String
            ' The inner join leaves out any sub-category whose main category row is missing, and
            ' rows are sorted by sub-category code first. Single quotes in the company id are
            ' doubled so the value stays inside its SQL literal.
            sSql = "SELECT Fin_AR_SubCategory_Code, A.Code, A.Description, B.Code AS MainCode, B.Description AS MainDesc " & _
                    "FROM M_AR_SubCategory A WITH (NOLOCK) INNER JOIN " & _
                            "M_AR_MainCategory B WITH (NOLOCK) ON " & _
                            "     A.Fin_AR_MainCategory_Code = B.Fin_AR_MainCategory_Code " & _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "'" & _
                    " ORDER BY A.Code, B.Code"
            dsTemp = clsConnection.gf_ExecuteDataset(sSql)
            With dgvSummary.dgvData
                ' Only the first table of the returned DataSet is bound to the grid.
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                ' The surrogate key column is hidden from the user but stays in the bound data.
                .Columns("Fin_AR_SubCategory_Code").Visible = False

                .Columns("Code").HeaderText = "Sub Category Code"
                .Columns("Code").Width = 100

                .Columns("Description").HeaderText = "Sub Category Description"
                .Columns("Description").Width = 200

                .Columns("MainCode").HeaderText = "Main Category Code"
                .Columns("MainCode").Width = 100

                .Columns("MainDesc").HeaderText = "Main Category Description"
                .Columns("MainDesc").Width = 200
            End With

            ' The lookup is given a connection string and query parts instead of rows. The where
            ' clause keeps it to the current company, and Description is the column it returns as
            ' its value.
            With cboMainCategory
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_MainCategory_Code, Code, Description " & _
                             "FROM M_AR_MainCategory WITH (NOLOCK) "
                .WhereClause = "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region " Validate Form "

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so at most one control carries an
    ''' error at a time. sFinSubCategoryCode is empty for a new record and holds the key when an
    ''' existing record is being edited.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef txtSubCategoryCode As FMerge_TextBox, _
                                ByRef txtDescription As FMerge_TextBox, _
                                ByRef cboMainCategory As FMerge_LookUp, _
                                ByRef sFinSubCategoryCode As String) As Boolean
        '-------------------------------------------------------------
        'This function is to validate the Record
        'Created date: 29/06/06
        'Modified Date: -
        '-------------------------------------------------------------

        Try
            ' Clears marks left by an earlier attempt before any new error is set.
            ErrorProvider.Clear()
            gf_Validate = True
            Dim sTemp As String

            ' The emptiness checks use trimmed text, so input made only of blanks is treated as
            ' empty.
            If txtSubCategoryCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtSubCategoryCode, clsError.resourcesError.GetString("InvalidCode"))
                Return False
            End If

            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                Return False
            End If

            If cboMainCategory.Text.Trim = "" Then
                ErrorProvider.SetError(cboMainCategory, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                Return False
            End If

            ' The space check uses the untrimmed text, so leading and trailing blanks are rejected
            ' as well. For example, " A1" passes the emptiness check above but fails here with
            ' CodeWithSpace.
            sTemp = txtSubCategoryCode.Text
            If sTemp.Contains(" ") Then
                ErrorProvider.SetError(txtSubCategoryCode, clsError.resourcesError.GetString("CodeWithSpace"))
                Return False
            End If

            ' Uniqueness is checked only after the format checks pass: the code first (type 0),
            ' then the description (type 1).
            If Not gf_Validate(ErrorProvider, 0, txtSubCategoryCode, sFinSubCategoryCode) Then
                Return False
            End If

            If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinSubCategoryCode) Then
                Return False
            End If

        Catch ex As Exception
            ' An unexpected error is reported without ending the caller, and the record is treated
            ' as invalid.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Reports a duplicate when another row of the same company already has the given code or
    ''' description. When sFinCode is set, that record is excluded, so re-saving an unchanged record
    ''' is not flagged. For example, editing key 12 with its own code "A1" queries with "&lt;&gt;
    ''' '12'", finds no rows and passes.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                    ByRef iType As Integer, _
                                    ByRef txtValidatedObj As FMerge_TextBox, _
                                    ByRef sFinCode As String) As Boolean
        '-------------------------------------------------------------
        'iType: 0 - Code; 1: Description
        'This function is to check the Code/Desc exist or not
        'Created date: 30/06/06
        'Modified date: -
        '-------------------------------------------------------------
        Try
            ErrorProvider.Clear()
            gf_Validate = True
            Dim dsTemp As New DataSet
            Dim sTemp As String
            Dim sSql As String
            sTemp = txtValidatedObj.Text.Trim
            ' Quotes in the user's text are doubled so the text stays inside its SQL string
            ' literal.
            sTemp = sTemp.Replace("'", "''")
            sSql = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK) WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND "
            ' Type 0 compares Code; any other value compares Description.
            If iType = 0 Then
                sSql = sSql & "Code = '" & sTemp & "'"
            Else
                sSql = sSql & "Description = '" & sTemp & "'"
            End If

            ' An empty key means a new record, so no row is excluded and any match at all counts
            ' as a duplicate.
            If sFinCode <> "" Then
                sSql = sSql & " AND Fin_AR_SubCategory_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dsTemp = clsConnection.gf_ExecuteDataset(sSql)

            With dsTemp
                ' Any returned row counts as a duplicate. The resource key for the message is
                ' chosen by the type that was checked.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            Dim strError As String = ""
                            If iType = 0 Then
                                strError = "RedundantName"
                            Else
                                strError = "redundantDescription"
                            End If
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(strError))
                            Return False
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

#End Region

#Region " Delete Record "

    ''' <summary>
    ''' Decides whether the selected sub-category may be deleted. An empty key returns False at
    ''' once. Otherwise the stored procedure's usage count must be zero.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinSubCategoryCode As String) As Boolean
        Try
            gf_Validate = True
            If sFinSubCategoryCode = "" Then
                Return False
            End If

            ' Starts at zero so that the value read back from the procedure is the only source of
            ' a non-zero count.
            Dim iCountValidated As Integer = 0
            '--------------------------------------------------------------
            'Delete Validate here
            If Not gf_Validate(sFinSubCategoryCode, iCountValidated) Then
                Return False
            End If
            ' A non-zero count blocks the delete. For example, a count of 3 shows the error
            ' message and returns False.
            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If
            '--------------------------------------------------------------

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Asks the delete-validation stored procedure how many rows use this key, and hands the count
    ''' back through the ByRef argument.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef sFinSubCategoryCode As String, ByRef iCountValidated As Integer) As Boolean
        Try
            gf_Validate = True
            Dim dsTemp As New DataSet
            Dim sSql As String
            Dim prmFinSubCategory As SqlParameter
            Dim prmCompanyID As SqlParameter
            Dim prmCountValidated As SqlParameter
            sSql = "Finproc_M_AR_SubCategoryDeleteValidated"

            prmFinSubCategory = New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmCountValidated = New SqlParameter("@iCountValidated", SqlDbType.Int)

            prmFinSubCategory.Value = sFinSubCategoryCode
            prmCompanyID.Value = gCompanyID
            ' The count parameter must be marked as output, or the procedure's value would not be
            ' copied back after the call.
            prmCountValidated.Direction = Data.ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, prmFinSubCategory, prmCompanyID, prmCountValidated)

            ' The output value is read only after the procedure has run and is passed to the
            ' caller through iCountValidated.
            iCountValidated = prmCountValidated.Value

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

#End Region

#Region " Save Record "

    ''' <summary>
    ''' An empty sFinCode makes this an insert; a set key makes it an update of that record. The
    ''' field values come straight from the controls, so gf_Validate is expected to have passed
    ''' beforehand.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                                    ByRef txtSubCategoryCode As FMerge_TextBox, _
                                                    ByRef txtDescription As FMerge_TextBox, _
                                                    ByRef cboMainCategory As FMerge_LookUp, _
                                                    ByRef sFormName As String) As Boolean
        '-------------------------------------------------------------
        'This function is to Save Record
        'Created date: 29/06/06
        'Modified Date: -
        '-------------------------------------------------------------
        Try
            ' Stays True unless the audit insert fails or an exception is caught.
            gf_SaveRecord = True
            Dim sAction As String = ""
            Dim sRemark As String = ""
            Dim sStoredProcedure As String
            Dim sCodeFromDB As String = ""
            Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim prmCode As New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            Dim prmDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim prmMainCategoryID As New SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.Int)
            Dim prmReturnCode As New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            ' For an insert, the return-code parameter is an output, so the procedure can send
            ' back a value through it.
            If sFinCode = "" Then
                sStoredProcedure = "Finproc_M_AR_SubCategoryInsert"
                prmReturnCode.Direction = ParameterDirection.Output
                prmReturnCode.Value = ""
                prmReturnCode.Value = 0
                sAction = "Insert"
            Else
                ' Reads the stored code before the update. A changed code is written into the
                ' audit remark; for example, "A1" becoming "A2" gives: Code has been change from
                ' "A1" to "A2".
                sCodeFromDB = gf_RetrieveExistingCode(sFinCode)
                If sCodeFromDB <> txtSubCategoryCode.Text Then
                    sRemark = "Code has been change from """ & sCodeFromDB & _
                                        """ to """ & txtSubCategoryCode.Text & """"
                End If
                sStoredProcedure = "Finproc_M_AR_SubCategoryUpdate"
                ' For an update, the last parameter is replaced by one named for the sub-category
                ' key and carrying that key. It still takes the same last position in the stored
                ' procedure call below.
                prmReturnCode = New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
                prmReturnCode.Value = sFinCode
                sAction = "Update"
            End If

            prmCompanyID.Value = gCompanyID
            prmCode.Value = txtSubCategoryCode.Text
            prmDescription.Value = txtDescription.Text
            ' The main category key is read from the lookup by column name rather than from the
            ' description it shows.
            prmMainCategoryID.Value = cboMainCategory.Text("Fin_AR_MainCategory_Code")

            '-------------------------------------------------------------------
            'Audit Trial apply here
            If Not clsExtended.gf_AuditTrialInsert(sFormName, _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 prmCode.Value, _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 sRemark, _
                                                                 sAction, _
                                                                 False) Then
                gf_SaveRecord = False
                Exit Function
            End If
            '-------------------------------------------------------------------

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmCompanyID, prmCode, prmDescription, prmMainCategoryID, prmReturnCode)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Returns the stored code for the key, or "" when no row is found. A failed query is passed
    ''' on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Try
            gf_RetrieveExistingCode = ""
            Dim dsTemp As New DataSet
            Dim sSql As String
            ' Matches both the company and the key. The key is compared as a quoted literal with
            ' its quotes doubled.
            sSql = "SELECT Code FROM M_AR_SubCategory WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_SubCategory_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSql)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is used.
                            gf_RetrieveExistingCode = .Rows(0).Item("Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RetrieveExistingCode = ""
            ' Save and delete catch this in their own handlers, so a failed lookup stops them
            ' before any audit entry or data change.
            Throw
        End Try
    End Function

#End Region

#Region " Delete Record "

    ''' <summary>
    ''' Deletes one sub-category by key after recording the deletion in the audit trail. It does not
    ''' check usage itself, which is the job of the gf_Validate(String) overload.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinSubCategoryCode As String, ByRef sFormName As String) As Boolean
        Try
            Dim sCodeFromDB As String = ""
            gf_DeleteRecord = True
            ' An empty key is not treated as an error: the function returns True without touching
            ' the database.
            If sFinSubCategoryCode = "" Then
                Exit Function
            End If

            Dim prmCode As New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            Dim sSql As String = "Finproc_M_AR_SubCategoryDelete"

            prmCode.Value = sFinSubCategoryCode
            ' The readable code is fetched before the row is deleted, because afterwards there
            ' would be nothing left to read for the audit entry.
            sCodeFromDB = gf_RetrieveExistingCode(sFinSubCategoryCode)

            '-------------------------------------------------------------------
            'Audit Trial apply here
            If Not clsExtended.gf_AuditTrialInsert(sFormName, _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 sCodeFromDB, _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "", _
                                                                 "Delete", _
                                                                 False) Then
                gf_DeleteRecord = False
                Exit Function
            End If
            '-------------------------------------------------------------------

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, prmCode)
        Catch ex As Exception
            ' The result is set to False before the handler runs, so the caller sees the failure
            ' whatever the handler does.
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region " Retrieve Record "

    ''' <summary>
    ''' Loads one record into the editing controls. When no row matches, the controls are left as
    ''' they were and the function still returns True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinSubCategoryCode As String, _
                                        ByRef txtSubCategoryCode As FMerge_TextBox, _
                                        ByRef txtDescription As FMerge_TextBox, _
                                        ByRef cboMainCategory As FMerge_LookUp) As Boolean
        Try
            gf_RetrieveRecord = True
            Dim sSql As String
            Dim dsTemp As New DataSet

            sSql = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_SubCategory_Code = '" & Replace(sFinSubCategoryCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSql)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Each stored field is passed through clsExtended.IsDBStrNull
                                ' before it is put into a control.
                                txtSubCategoryCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                                txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                                ' The lookup is positioned by the main category key and its column
                                ' name, not by the text it displays.
                                cboMainCategory.ReturnID(clsExtended.IsDBStrNull(.Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                            End With
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

#End Region

#Region " Validating UserSecurities "

    ''' <summary>
    ''' blnIsSave selects the permission checked for the "MultiSetup" form and the user's group:
    ''' save when True, delete when False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiSetup", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiSetup", UserGroupId)
            End If
        Catch ex As Exception
            ' Any error is reported and results in False, so the action is not allowed.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region

End Class
