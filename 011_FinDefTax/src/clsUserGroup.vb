' Maintains the user groups held in the M_New_UserGroup table. It fills a summary grid, loads one
' group, checks and saves a group name and description, and deletes a group together with its
' access rows. The group code passes between these methods as a string, and an empty string stands
' for a new group. Save and delete both write an audit entry through clsExtended before running
' their stored procedures. Codes 1 to 5 cannot be changed through validation or deleted. Errors
' are reported through gclsError instead of thrown, except in gf_RetrieveGroupName, whose callers
' catch what it throws.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.SqlClient
Imports DrateTix

Public Class clsUserGroup
    Inherits clsData

    ''' <summary>
    ''' These parameterless overrides of clsData have empty bodies, so they return False, or Nothing
    ''' for the DataSet one. The overloads below take the form's controls and do the real work.
    ''' </summary>
    Public Overrides Function gf_Validate() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

#Region "Validation"
    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, so at most one error is
    ''' flagged at a time. The order is: empty name, empty description, protected code, duplicate
    ''' name, then duplicate description.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sGroupID As String, ByRef txtGroupName As FMerge_TextBox _
                                , ByRef txtDescription As FMerge_TextBox _
                                 ) As Boolean

        Try
            gf_Validate = True
            ErrorProvider.Clear()

            If txtGroupName.Text = "" Then
                ErrorProvider.SetError(txtGroupName, clsError.resourcesError.GetString("GroupName"))
                gf_Validate = False
                Exit Function
            End If

            If txtDescription.Text = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidRegionDescription"))
                gf_Validate = False
                Exit Function
            End If

            ' An existing group whose code is 1 to 5 may not be edited. A new record has an empty
            ' code and passes this check.
            If sGroupID <> "" And (sGroupID = "1" Or sGroupID = "2" Or sGroupID = "3" Or sGroupID = "4" Or sGroupID = "5") Then
                gclsError.gf_ErrorHandler("SysAdmin_AdminChange", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Function

            End If

            ' The private overload clears the ErrorProvider again. That does no harm here because
            ' no error has been set yet when it is reached.
            If gf_Validate(ErrorProvider, sGroupID, 1, txtGroupName) = False Then
                gf_Validate = False
                Exit Function
            End If

            If gf_Validate(ErrorProvider, sGroupID, 2, txtDescription) = False Then
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' When iType is 1 it looks for another row with the same GroupName; any other iType checks
    ''' Description. A non-empty sGroupID excludes that row itself, so resaving an unchanged name is
    ''' not a clash. For example, editing group 7 named Sales builds WHERE GroupName = 'Sales' AND
    ''' Fin_UserGroupCode &lt;&gt; '7'.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sGroupID As String, ByRef iType As Integer, ByRef txtObject As FMerge_TextBox) As Boolean

        Try
            gf_Validate = True
            ErrorProvider.Clear()

            Dim dsCurrency As New DataSet
            Dim sSQL As String
            Dim sInputString As String
            Dim sFieldName As String

            sInputString = txtObject.Text
            ' Each single quote is doubled so the text stays inside the SQL string literal. For
            ' example, O'Neil becomes O''Neil.
            sInputString = sInputString.Replace("'", "''")
            sSQL = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) WHERE "
            If (iType = 1) Then
                sSQL &= "GroupName = '" & sInputString & "'"
            Else
                sSQL &= "Description = '" & sInputString & "'"
            End If
            If Not (sGroupID = "") Then sSQL &= " AND Fin_UserGroupCode <> '" & Replace(sGroupID, "'", "''") & "'"

            dsCurrency = clsConnection.gf_ExecuteDataset(sSQL)

            ' Any returned row counts as a duplicate. If no table or no row comes back, the result
            ' stays True.
            With dsCurrency
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If iType = 1 Then
                                sFieldName = "DuplicateGroupName"
                            Else
                                sFieldName = "DuplicateDesc"
                            End If
                            ErrorProvider.SetError(txtObject, clsError.resourcesError.GetString(sFieldName))
                            gf_Validate = False
                            Exit Function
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

#Region "Intialize Form"
    ''' <summary>
    ''' Binds the grid to every group except the hidden low codes, renames two headers and hides the
    ''' code column. The column names must match the table's columns, because Columns.Item throws on
    ''' an unknown name and control then goes to the catch.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef dgCompany As DataGridView) As Boolean

        Try

            Dim sSQL As String
            Dim dsSummary As DataSet
            ' When gLoginId is 1, only group 1 is hidden. In every other case groups 1 and 2 are
            ' both hidden, since the last two branches build the same query.
            If gLoginId = 1 Then
                sSQL = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) WHERE Fin_UserGroupCode<>'1' ORDER BY Fin_UserGroupCode"
            ElseIf UserGroupId = 2 Then
                sSQL = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) WHERE Fin_UserGroupCode NOT IN ('1', '2') ORDER BY Fin_UserGroupCode"
            Else
                sSQL = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) WHERE Fin_UserGroupCode NOT IN ('1', '2') ORDER BY Fin_UserGroupCode"
            End If
            dsSummary = clsConnection.gf_ExecuteDataset(sSQL)
            dgvSummary.dgvData.DataSource = dsSummary.Tables(0)
            dgvSummary.dgvData.Refresh()
            dgvSummary.dgvData.Columns.Item("GroupName").HeaderText = "User Group Name"
            dgvSummary.dgvData.Columns.Item("Description").HeaderText = "Description"
            dgvSummary.dgvData.Columns.Item("Fin_UserGroupCode").Visible = False
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns the GroupName and Description rows for one code. After a reported error it returns
    ''' Nothing, so callers must check for that before using the result.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sGroupID As String) As DataSet

        Try
            Dim dsCurrency As New DataSet
            Dim sSQL As String

            sSQL = "SELECT GroupName,Description FROM M_New_UserGroup WITH (NOLOCK) WHERE Fin_UserGroupCode ='" & Replace(sGroupID, "'", "''") & "'"
            gf_RetrieveRecord = clsConnection.gf_ExecuteDataset(sSQL)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = Nothing
        End Try

    End Function

#End Region

#Region "Save"
    ''' <summary>
    ''' Chooses insert or update by whether a row already exists for sGroupID. Because sGroupID is
    ''' ByRef, an empty code is written back to the caller as "0".
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sGroupID As String, ByRef dgCompany As DataGridView _
                                  , _
                                   ByRef txtGroupName As FMerge_TextBox _
                                   , ByRef txtDescription As FMerge_TextBox _
                                   , ByRef sFormName As String) As Boolean

        Try

            'Declare Local Variable
            Dim scFinUserCode As New SqlClient.SqlParameter
            Dim dsGroup As DataSet
            Dim sLogType As String = ""
            Dim sSQL As String = ""
            Dim sName As String
            Dim sUpdate As String = ""
            Dim sProcName As String = ""
            Dim sReturnName As String = ""
            Dim sDescName As String = ""

            scFinUserCode = New SqlClient.SqlParameter("@Fin_UserGroupCode", SqlDbType.Int)
            Dim scGroupName As New SqlClient.SqlParameter("@GroupName", SqlDbType.NVarChar, 20)
            Dim scDescription As New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim scAccCodeRtn As New SqlParameter("@AccCodeRtn", SqlDbType.Int)

            If sGroupID = "" Then
                sGroupID = "0"
            End If

            sSQL = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) Where Fin_UserGroupCode ='" & Replace(sGroupID, "'", "''") & "'"
            dsGroup = clsConnection.gf_ExecuteDataset(sSQL)

            ' An existing row means update. The audit text names the old and new group names only
            ' when the name changed, for example: Group name has been change from "A" to "B".
            If dsGroup.Tables(0).Rows.Count > 0 Then

                sName = gf_RetrieveGroupName(sGroupID)

                If sName <> txtGroupName.Text Then
                    sUpdate = "Group name has been change from """ & sName & """ to """ & txtGroupName.Text & """"
                End If

                sProcName = "Finproc_M_New_UserGroupUpdate"
                ' On update, both the code parameter and @AccCodeRtn carry the existing code as
                ' input values.
                scAccCodeRtn.Value = sGroupID
                scFinUserCode.Value = sGroupID
                sLogType = "Update"
            Else
                sProcName = "Finproc_M_New_UserGroupInsert"
                ' On insert, @Fin_UserGroupCode gets no value and @AccCodeRtn becomes an output
                ' parameter. sGroupID is forced to "0" so the call below includes it.
                scAccCodeRtn.Direction = ParameterDirection.Output
                sGroupID = "0"
                sLogType = "Insert"

            End If

            ' Both branches send the same name and description. @AccCodeRtn is passed only when
            ' sGroupID is "0", which the insert branch ensures. On update, Nothing takes its place
            ' in the argument list.
            scGroupName.Value = txtGroupName.Text
            scDescription.Value = txtDescription.Text


            ' The audit entry is written before the procedure runs. If the audit insert fails,
            ' nothing is saved and False is returned.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", scGroupName.Value _
                                                   , "", "", "", "", sUpdate, sLogType, False) = False Then
                gf_SaveRecord = False
                Exit Function

            End If

            'Save Group Name
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, scFinUserCode, scGroupName, scDescription _
                                                    , IIf(sGroupID = "0", scAccCodeRtn, Nothing))
            ' Reached only when the procedure call did not throw. After an exception the catch
            ' reports it, and the function keeps its default value of False.
            gf_SaveRecord = True


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when no row is found. An error is passed on to the caller, which
    ''' reports it.
    ''' </summary>
    Private Function gf_RetrieveGroupName(ByRef sFinCode As String) As String

        Try
            gf_RetrieveGroupName = ""
            Dim sSQL As String
            Dim dsGroup As New DataSet

            sSQL = "SELECT GroupName FROM M_New_UserGroup WITH (NOLOCK) WHERE Fin_UserGroupCode = '" & Replace(sFinCode, "'", "''") & "'"
            dsGroup = clsConnection.gf_ExecuteDataset(sSQL)

            With dsGroup
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is read. Option Strict Off lets the field value
                            ' be assigned straight to the String result.
                            gf_RetrieveGroupName = .Rows(0)("GroupName")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_RetrieveGroupName = ""
            Throw
        End Try

    End Function

#End Region

#Region "Delete"
    ''' <summary>
    ''' Returns False without doing anything for an empty code, codes 1 to 5, a group that still has
    ''' M_UserGroup_Access rows, or the group equal to gGroupId. It returns True only after the user
    ''' answers Yes and all four procedures have run.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sGroupID As String, ByRef sFormName As String) As Boolean

        Try

            If sGroupID = "" Then
                Exit Function
            End If

            ' Codes 1 to 5 cannot be deleted at all. The error is reported before any database
            ' work is done.
            If sGroupID = "1" Or sGroupID = "2" Or sGroupID = "3" Or sGroupID = "4" Or sGroupID = "5" Then

                gclsError.gf_ErrorHandler("NoDelDefaultUserGrp", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Function
            End If

            Dim dsUserGrp As New DataSet
            Dim scId As New SqlClient.SqlParameter("@Id", SqlDbType.Int)
            Dim scGroupId As New SqlClient.SqlParameter("@GroupId", SqlDbType.Int)
            Dim scCode As New SqlClient.SqlParameter("@Fin_UserGroupCode", SqlDbType.Int)
            Dim scStatus As New SqlClient.SqlParameter("@status", SqlDbType.Int)
            Dim scGroupAccessCode As New SqlClient.SqlParameter("@MenuCode", SqlDbType.NVarChar, 100)
            Dim scGroupName As New SqlClient.SqlParameter("@GroupCode", SqlDbType.NVarChar, 20)
            Dim sSQL As String = ""
            Dim sProcName As String = ""


            ' Any access row with this GroupId blocks the delete. The same UserGroupDelete message
            ' is used as for the gGroupId case below.
            sSQL = "SELECT * FROM M_UserGroup_Access WITH (NOLOCK) WHERE GroupId = '" & Replace(sGroupID, "'", "''") & "'"
            dsUserGrp = clsConnection.gf_ExecuteDataset(sSQL)

            With dsUserGrp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gclsError.gf_ErrorHandler("UserGroupDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            Exit Function
                        End If
                    End With
                End If
            End With

            If sGroupID <> gGroupId Then

                ' Answering No or Cancel leaves everything unchanged, and the function returns
                ' False.
                If gclsError.gf_ErrorHandler("DeleteUserGroup", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, True) = Windows.Forms.DialogResult.Yes Then

                    Dim sGroupName As String = ""

                    sGroupName = gf_RetrieveGroupName(sGroupID)
                    ' The group name is read before any delete so the audit entry can record it.
                    ' If the audit insert fails, the deletion stops before any procedure runs.
                    If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sGroupName _
                                               , "", "", "", "", "", "Delete", False) = False Then
                        gf_DeleteRecord = False
                        Exit Function
                    End If
                    'Delete user group security
                    sProcName = "Finproc_M_GroupAccessDeleteSec"
                    ' The four procedures run in this order. scCode is reused for the last two
                    ' calls because both take @Fin_UserGroupCode with the same value.
                    scGroupId.Value = sGroupID
                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, scGroupId)

                    'Delete User Group 
                    sProcName = "Finproc_M_UserGroupDelete"
                    scId.Value = sGroupID
                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, scId)

                    'Delete User Group from M_New_UserGroup
                    sProcName = "Finproc_M_New_UserGroupDelete"
                    scCode.Value = sGroupID
                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, scCode)

                    'Delete User Group Security from M_New_GroupAccess
                    sProcName = "Finproc_M_New_GroupAccessDelete"
                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, scCode)
                    gf_DeleteRecord = True

                End If
            Else
                gclsError.gf_ErrorHandler("UserGroupDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave chooses between the save-permission check and the delete-permission check in
    ''' clsData. UserGroupId is passed as text, and because the helper takes it by reference, the
    ''' returned text is converted back with CInt. Any exception, including a failed conversion, is
    ''' reported and gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            Dim sFormName, sUserGroupId As String
            If blnIsSave Then
                sFormName = "UserGroup"
                sUserGroupId = CStr(UserGroupId)

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm(sFormName, sUserGroupId)
                UserGroupId = CInt(sUserGroupId)
            Else
                sUserGroupId = "UserGroup"
                sFormName = CStr(UserGroupId)

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm(sUserGroupId, sFormName)
                UserGroupId = CInt(sFormName)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region
End Class
