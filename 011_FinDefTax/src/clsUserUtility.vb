' Manages which user group each user belongs to through a grid, writing the result to
' M_UserGroup_Access. gf_IntializeForm fills the grid with users outside groups 1 and 2, or with
' no group at all. It adds a group combo and a Select checkbox, and records each row's loaded
' group in arrUser. gf_Validate checks the ticked rows, and gf_SaveRecord compares each row with
' its arrUser entry to choose between insert, update and delete. Save reads arrUser by row index,
' so gf_IntializeForm must load the grid on the same instance first, and the row order must not
' change.
Imports DrateTix

Public Class clsUserUtility
    Inherits clsData

    ''' <summary>
    ''' Holds one entry per grid row, in row order: the GroupId loaded for gCompanyID, or 0 when the
    ''' user had none there. Entries are only ever appended, never removed.
    ''' </summary>
    Dim arrUser As New ArrayList

    ''' <summary>
    ''' The parameterless overrides do nothing: the Boolean ones return False and gf_RetrieveRecord
    ''' returns Nothing. The grid overloads below do the actual work.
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

    Public Overloads Function gf_IntializeForm(ByRef dgUserUtility As FMerge_DataGridView) As Boolean
        Dim sSQLCmd As String
        Dim dsTemp As DataSet
        Dim dcGroup As DataGridViewComboBoxColumn
        Dim dcSelect As DataGridViewCheckBoxColumn
        Dim iRow As Integer

        Try
            dgUserUtility.ReadOnly = False
            ' The first part takes users with at least one access row in a group other than 1 or
            ' 2, in any company; the second adds users with no access row at all. A user whose
            ' only rows are in groups 1 or 2 is left out, and UNION keeps each user once.
            sSQLCmd = "SELECT DISTINCT A.LoginId, UserLogin, UserName" _
                                & " FROM M_User A WITH (NOLOCK)" _
                                & " INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.LoginId = B.LoginId" _
                                & " WHERE B.GroupId <> 1 And B.GroupId <> 2" _
                                & " UNION" _
                                & " SELECT LoginId, UserLogin, UserName FROM M_User A WITH (NOLOCK)" _
                                & " WHERE LoginId NOT IN (SELECT LoginId FROM M_UserGroup_Access WITH (NOLOCK))" _
                                & " ORDER BY A.LoginId,A.UserLogin"

            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dgUserUtility
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                ' LoginId is hidden but stays in the grid, since the later queries and the save
                ' read it from each row's LoginId cell.
                .Columns("LoginId").Visible = False
                .Columns("UserLogin").ReadOnly = True
                .Columns("UserLogin").HeaderText = "User ID"
                .Columns("UserName").ReadOnly = True
                .Columns("UserName").HeaderText = "User Name"
            End With


            dsTemp.Dispose()
            ' Group choices also exclude codes 1 and 2. The combo shows GroupName (column 1) and
            ' stores Fin_UserGroupCode (column 0) as the cell value.
            dsTemp = clsConnection.gf_ExecuteDataset("SELECT Fin_UserGroupCode, GroupName FROM M_New_UserGroup WITH (NOLOCK) Where Fin_UserGroupCode<>'1' And Fin_UserGroupCode<>'2' ORDER BY Fin_UserGroupCode")

            dcGroup = New DataGridViewComboBoxColumn()
            With dcGroup
                .HeaderText = "User Group"
                .Name = "Group"
                ' Only when UserGroupId is 2 can the Group and Select columns be edited; for
                ' anyone else both are read-only and shaded beige.
                If UserGroupId = 2 Then
                    .ReadOnly = False
                Else
                    .ReadOnly = True
                    .DefaultCellStyle.BackColor = Color.Beige
                End If
                .DataSource = dsTemp.Tables(0)
                .DisplayMember = dsTemp.Tables(0).Columns(1).ToString
                .ValueMember = dsTemp.Tables(0).Columns(0).ToString
            End With
            dgUserUtility.Columns.Add(dcGroup)


            dcSelect = New DataGridViewCheckBoxColumn()
            With dcSelect
                .HeaderText = "Select"
                .Name = "Select"
                .ThreeState = False
                If UserGroupId = 2 Then
                    .ReadOnly = False
                Else
                    .ReadOnly = True
                    .DefaultCellStyle.BackColor = Color.Beige
                End If
                .FalseValue = False
                .TrueValue = True
                .ValueType = GetType(Boolean)
            End With
            dgUserUtility.Columns.Add(dcSelect)
            ' Sorting is turned off on every column, which keeps the grid rows in the same order
            ' as the arrUser entries added below.
            For Each dcColumn As DataGridViewColumn In dgUserUtility.Columns
                dcColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            dgUserUtility.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            With dgUserUtility
                If .Rows.Count > 0 Then
                    ' For each row, looks up the user's access row for gCompanyID only. If found,
                    ' the first row's GroupId fills the combo, ticks Select and is added to
                    ' arrUser; otherwise 0 is added and Select stays unticked. For example, a user
                    ' with group 3 in this company gets Group 3, a tick and an arrUser entry of 3.
                    For iRow = 0 To .Rows.Count - 1
                        dsTemp.Dispose()
                        sSQLCmd = "SELECT B.GroupId" _
                                    & " FROM M_User A WITH (NOLOCK)" _
                                    & " INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.LoginId=B.LoginId" _
                                    & " WHERE B.CompanyId='" & gCompanyID & "' AND" _
                                    & "       A.LoginId='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "'"
                        dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)

                        If dsTemp.Tables(0).Rows.Count > 0 Then
                            .Rows(iRow).Cells("Group").Value = dsTemp.Tables(0).Rows(0).Item("GroupId")
                            .Rows(iRow).Cells("Select").Value = True
                            arrUser.Add(dsTemp.Tables(0).Rows(0).Item("GroupId"))
                        Else
                            arrUser.Add(0)
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs two passes. The first requires at least one ticked row, else it shows the NoSelect
    ''' message and returns False. The second requires each ticked row's Group to be non-zero after
    ''' clsExtended.IsDBNumberNull.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef dgUserUtility As FMerge_DataGridView) As Boolean
        Dim iRow As Integer
        Dim iChecked As Integer

        Try
            gf_Validate = True
            For iRow = 0 To dgUserUtility.RowCount - 1
                If dgUserUtility.Rows(iRow).Cells("Select").Value = True Then
                    iChecked = 1
                End If
            Next
            If iChecked <= 0 Then
                gf_Validate = False
                gclsError.gf_ErrorHandler("NoSelect", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            With dgUserUtility
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1
                        If .Rows(iRow).Cells("Select").Value = True Then
                            If clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) = 0 Then
                                gf_Validate = False
                                ' Row numbers in the message are 1-based, so the third grid row
                                ' (index 2) reports Row '3'; checking stops at the first bad row.
                                MsgBox("Invalid Group, at Row '" & (iRow + 1).ToString & "'")
                                Exit Function
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes the audit entry first and returns False without touching access rows if that fails.
    ''' Each row is then handled on its own, by its Select tick and arrUser entry. Every statement
    ''' runs as a separate call, so an exception part way through leaves earlier rows already
    ''' written.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef dgUserUtility As FMerge_DataGridView, ByRef sFormName As String) As Boolean
        Dim sSQLCmd As String
        Dim dsTemp As DataSet
        Dim dsTemp2 As DataSet
        Dim dtCompany As DataTable
        Dim iRow As Integer
        Dim CompanyID As Integer
        Dim iRow1 As Integer

        Try
            gf_SaveRecord = True

            dsTemp = New DataSet
            dsTemp2 = New DataSet
            sSQLCmd = ""
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", "", "", "", "Update", False) Then
                gf_SaveRecord = False
                Exit Function
            End If

            With dgUserUtility
                If .Rows.Count > 0 Then
                    For iRow = 0 To .Rows.Count - 1
                        If .Rows(iRow).Cells("Select").Value = True Then
                            ' A ticked row with a loaded group changes only when the chosen group
                            ' differs from it; a ticked row whose group is unchanged issues no
                            ' statement.
                            If arrUser(iRow) <> 0 Then
                                If arrUser(iRow) <> clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) Then
                                    ' Moving a user to group 2 replaces all of the user's access
                                    ' rows, in every company, with group 2 rows for each company
                                    ' in M_CompanyProfile. CompanyID here holds the row's LoginId,
                                    ' so for login 7 and companies 1 and 3 this deletes login 7's
                                    ' rows and inserts (2, 1, 7) and (2, 3, 7).
                                    If clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) = 2 Then
                                        dsTemp = clsConnection.gf_ExecuteDataset("DELETE FROM M_UserGroup_Access WHERE LoginId='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "'")
                                        CompanyID = clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value)
                                        dsTemp2 = clsConnection.gf_ExecuteDataset("SELECT CompanyID FROM M_CompanyProfile WITH (NOLOCK)")
                                        dtCompany = dsTemp2.Tables(0)
                                        If dtCompany.Rows.Count > 0 Then
                                            For iRow1 = 0 To dtCompany.Rows.Count - 1
                                                dsTemp.Dispose()
                                                dsTemp = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) VALUES ('2','" & dtCompany.Rows(iRow1).Item("CompanyId") & "','" & CompanyID & "')")
                                            Next
                                        End If
                                        dtCompany = Nothing
                                    Else
                                        ' Any other new group updates only the row for gCompanyID
                                        ' whose GroupId is the loaded one, so moving from 3 to 4
                                        ' rewrites the row with GroupId '3' to '4'.
                                        sSQLCmd = "Update M_UserGroup_Access SET " _
                                                    & "GroupId ='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) & "' WHERE " _
                                                    & "CompanyId = '" & gCompanyID & "' AND " _
                                                    & "LoginId= '" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "' AND " _
                                                    & "GroupId='" & arrUser(iRow) & "' "
                                        dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
                                    End If

                                End If
                            Else
                                ' A ticked row that had no group for gCompanyID gets a new access
                                ' row for that company, unless one with the same login and chosen
                                ' group already exists.
                                sSQLCmd = "SELECT * FROM M_User A WITH (NOLOCK) INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.LoginId=B.LoginId" _
                                            & " WHERE B.CompanyId='" & gCompanyID & "' AND       A.LoginId='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "' AND       B.GroupId='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) & "'"
                                dsTemp2 = clsConnection.gf_ExecuteDataset(sSQLCmd)
                                If dsTemp2.Tables(0).Rows.Count = 0 Then
                                    sSQLCmd = "Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) " _
                                                & "VALUES ('" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("Group").Value) & "', " _
                                                & " '" & gCompanyID & "', " _
                                                & " '" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "' ) "
                                    dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
                                End If
                            End If
                        Else
                            ' Deletes by the group loaded for the row, for this company only. A
                            ' row that never had access matches nothing.
                            sSQLCmd = "DELETE FROM M_UserGroup_Access WHERE GroupId='" & arrUser(iRow) & "'AND CompanyId='" & gCompanyID & "' AND LoginId='" & clsExtended.IsDBNumberNull(.Rows(iRow).Cells("LoginId").Value) & "' "
                            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function
End Class
