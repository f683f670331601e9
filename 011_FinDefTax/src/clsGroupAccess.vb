' Sets up the group access screen and saves its result. It lists user groups in a summary grid and
' a combo box, builds dtblGroupAccess with one row per privilege detail and four permission flags,
' overlays the flags stored for a chosen group, and saves the whole table back for that group.
' gf_IntializeDataTable must run before gf_IntializeDataTableData, because the overlay only
' updates rows that already exist. The sub-menu and dependency grids show filtered copies of
' dtblGroupAccess. gf_SaveRecord deletes the group's stored rows and reinserts every row of the
' table inside one transaction.
Option Strict Off
Option Explicit On

Imports FinDefTax.clsExtended
Imports FinDefTax.globalModule
Imports FinDefTax.clsConnection
Imports System.Data.SqlClient

Public Class clsGroupAccess
    Inherits clsData

    ''' <summary>
    ''' Holds one row per privilege detail: the main, sub and detail codes, a description and the
    ''' Save, Process, Delete and View flags. gf_IntializeDataTable replaces it with a new table,
    ''' gf_IntializeDataTableData sets its flags, and gf_SaveRecord writes it out.
    ''' </summary>
    Public dtblGroupAccess As New DataTable

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    '--------------------------------------------------------------------------------
    ' PURPOSE:    To initialize form
    '
    ' ACCEPTS:    dgvSummary
    '--------------------------------------------------------------------------------
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef cboGroup As ComboBox) As Boolean


        Dim dsUserGroup As DataSet
        Dim sQuery As String

        ' The group codes hidden depend on the login: login 1 hides only group '1', and every
        ' other login hides groups '1' and '2'. For example, login 2 lists only groups whose codes
        ' are neither '1' nor '2'.
        Try
            If gLoginId = 1 Then

                sQuery = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) " & _
                         "WHERE Fin_UserGroupCode<>'1' " & _
                         "ORDER BY Fin_UserGroupCode"

            ElseIf gLoginId = 2 Then

                sQuery = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) " & _
                         "WHERE Fin_UserGroupCode NOT IN ('1', '2') " & _
                         "ORDER BY Fin_UserGroupCode"

            Else

                sQuery = "SELECT * FROM M_New_UserGroup WITH (NOLOCK) " & _
                         "WHERE Fin_UserGroupCode NOT IN ('1', '2') " & _
                         "ORDER BY Fin_UserGroupCode"

            End If
            ' The grid and the combo box are both bound to this one result table.
            dsUserGroup = gf_ExecuteDataset(sQuery)

            dgvSummary.dgvData.DataSource = dsUserGroup.Tables(0)
            dgvSummary.dgvData.Refresh()
            ' These columns must exist in the M_New_UserGroup result, or an exception goes to the
            ' handler below.
            dgvSummary.dgvData.Columns("GroupName").HeaderText = "User Group Name"
            dgvSummary.dgvData.Columns("Description").HeaderText = "Description"
            dgvSummary.dgvData.Columns("Fin_UserGroupCode").Visible = False

            ' The combo box shows Description and returns Fin_UserGroupCode as SelectedValue,
            ' which gf_SaveRecord later sends as the group parameter.
            cboGroup.DataSource = dsUserGroup.Tables(0)
            cboGroup.DisplayMember = dsUserGroup.Tables(0).Columns("Description").ToString
            cboGroup.ValueMember = dsUserGroup.Tables(0).Columns("Fin_UserGroupCode").ToString


            ' Rebuilds the privilege table with every flag False, so a later
            ' gf_IntializeDataTableData call starts from a blank state.
            gf_IntializeDataTable()

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds dtblGroupAccess from the main, sub and detail privilege tables, with every
    ''' permission flag cleared.
    ''' </summary>
    Public Function gf_IntializeDataTable() As Boolean

        Dim iLoopRow As Integer
        Dim dsUserPrivilege As DataSet
        Dim sQuery As String
        Dim nRow As DataRow

        Try

            ' Creates a new table instance, so flags loaded earlier are dropped rather than
            ' merged.
            dtblGroupAccess = New DataTable
            With dtblGroupAccess
                .Columns.Add("UserPrivilege_MainCode", GetType(String))
                .Columns.Add("UserPrivilege_SubCode", GetType(String))
                .Columns.Add("UserPrivilege_DetailCode", GetType(String))
                .Columns.Add("Description", GetType(String))
                .Columns.Add("GA_Save", GetType(Boolean))
                .Columns.Add("GA_Process", GetType(Boolean))
                .Columns.Add("GA_Delete", GetType(Boolean))
                .Columns.Add("GA_View", GetType(Boolean))
            End With

            dsUserPrivilege = New DataSet
            ' The inner joins keep only details that have both a sub and a main entry, and the
            ' three SortSeq keys put the rows in menu order.
            sQuery = "SELECT UserPrivilege_MainCode, B.UserPrivilege_SubCode, " & _
                                    "C.UserPrivilege_DetailCode, C.Description " & _
                                    " FROM Sys_UserPrivilege_Main A WITH (NOLOCK) " & _
                                    "INNER JOIN Sys_UserPrivilege_Sub B WITH (NOLOCK) " & _
                                    "ON      A.Fin_UserPrivilege_Main_Code = B.Fin_UserPrivilege_Main_Code " & _
                                    "    INNER JOIN Sys_UserPrivilege_Detail C WITH (NOLOCK) " & _
                                    "ON B.Fin_UserPrivilege_Sub_Code = C.Fin_UserPrivilege_Sub_Code " & _
                                    "ORDER BY A.SortSeq, B.SortSeq, C.SortSeq"
            dsUserPrivilege = gf_ExecuteDataset(sQuery)

            With dsUserPrivilege
                ' An empty result leaves the table with its columns and no rows.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoopRow = 0 To .Rows.Count - 1
                                nRow = dtblGroupAccess.NewRow
                                nRow.Item("UserPrivilege_MainCode") = .Rows(iLoopRow).Item("UserPrivilege_MainCode")
                                nRow.Item("UserPrivilege_SubCode") = .Rows(iLoopRow).Item("UserPrivilege_SubCode")
                                nRow.Item("UserPrivilege_DetailCode") = .Rows(iLoopRow).Item("UserPrivilege_DetailCode")
                                nRow.Item("Description") = .Rows(iLoopRow).Item("Description")
                                ' A detail starts with all four flags off until a stored access
                                ' row for the group sets them.
                                nRow.Item("GA_Save") = False
                                nRow.Item("GA_Process") = False
                                nRow.Item("GA_Delete") = False
                                nRow.Item("GA_View") = False
                                dtblGroupAccess.Rows.Add(nRow)
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function


    ''' <summary>
    ''' Copies the stored flags of one group onto the matching rows of dtblGroupAccess.
    ''' </summary>
    Public Function gf_IntializeDataTableData(ByRef GroupID As String) As Boolean

        Dim iLoopRow As Integer
        Dim dsUserPrivilege As DataSet
        Dim getQuery() As DataRow
        Dim sQuery As String
        Dim nRow As DataRow

        Try

            dsUserPrivilege = New DataSet
            sQuery = "SELECT UserPrivilege_DetailCode, GA_Save, GA_Process, GA_Delete, GA_View " & _
                     "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                     "WHERE Fin_UserGroupCode = '" & Replace(GroupID, "'", "''") & "'"
            dsUserPrivilege = gf_ExecuteDataset(sQuery)

            With dsUserPrivilege
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For iLoopRow = 0 To .Rows.Count - 1
                                nRow = .Rows(iLoopRow)
                                ' Matches stored rows to table rows by detail code, and only the
                                ' first match is updated. A stored code with no row in
                                ' dtblGroupAccess is ignored. For example, a stored 'BackUp' row
                                ' with GA_View = 1 sets GA_View True on the 'BackUp' row.
                                getQuery = dtblGroupAccess.Select("UserPrivilege_DetailCode = '" & nRow.Item("UserPrivilege_DetailCode") & "'")
                                If getQuery.Length > 0 Then
                                    getQuery(0).Item("GA_Save") = nRow.Item("GA_Save")
                                    getQuery(0).Item("GA_Process") = nRow.Item("GA_Process")
                                    getQuery(0).Item("GA_Delete") = nRow.Item("GA_Delete")
                                    getQuery(0).Item("GA_View") = nRow.Item("GA_View")
                                End If
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef GroupID As String, ByRef dgSubMenu As DataGridView, ByRef sMenu As String) As Boolean

        Try

            ' An empty sMenu leaves the sub-menu grid as it is.
            If sMenu <> "" Then
                Call gs_IntializeForm(dgSubMenu, sMenu)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Binds the sub-menu grid to the privilege details under one sub code and lays out its
    ''' columns.
    ''' </summary>
    Private Sub gs_IntializeForm(ByRef dgSubMenu As DataGridView, ByRef sMenu As String)

        Dim dtblView As DataTable

        ' No current cell while the columns go (Mono's grid otherwise leaves a removed cell).
        dgSubMenu.CurrentCell = Nothing
        ' Clears the old columns so that the columns generated for the new data source replace the
        ' previous layout.
        dgSubMenu.Columns.Clear()
        ' EditOnEnter puts a cell into edit mode as soon as it takes focus, so a flag can be
        ' ticked without a second click.
        dgSubMenu.EditMode = DataGridViewEditMode.EditOnEnter

        With New DataView(dtblGroupAccess)
            ' Keeps only the details of one sub-menu. For example, sMenu 'X' shows only the rows
            ' whose UserPrivilege_SubCode is 'X'.
            .RowFilter = "UserPrivilege_SubCode = '" & sMenu & "'"
            ' ToTable copies the filtered rows into a new table, so the grid is bound to that copy
            ' rather than to dtblGroupAccess itself.
            dtblView = .ToTable()
            dgSubMenu.DataSource = dtblView
        End With
        With dgSubMenu
            ' Hides the code columns, which leaves the description and the four flag columns
            ' visible.
            .Columns("UserPrivilege_MainCode").Visible = False
            .Columns("UserPrivilege_SubCode").Visible = False
            .Columns("UserPrivilege_DetailCode").Visible = False
            .Columns("GA_Save").HeaderText = "New / Edit"
            .Columns("GA_Process").HeaderText = "Process"
            .Columns("GA_Delete").HeaderText = "Delete"
            .Columns("GA_View").HeaderText = "View / Report"
            .Columns("Description").Width = 60
            .Columns("GA_Save").Width = 20
            .Columns("GA_Process").Width = 20
            .Columns("GA_Delete").Width = 15
            .Columns("GA_View").Width = 55
            ' The description cannot be edited, while the flag columns stay editable.
            .Columns("Description").ReadOnly = True
        End With
    End Sub


    ''' <summary>
    ''' Shows or hides a read-only dependency grid based on which detail row and which flag column
    ''' is selected in the sub-menu grid.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgSubMenu As DataGridView, ByRef dgDependency As DataGridView, ByRef lblRemark As Label, ByRef lblDependency As Label) As Boolean

        Dim dtblView As DataTable
        Dim sMenu As String
        Dim sSubMenu As String
        Dim sSelectedDetail As String
        Dim bRemark As Boolean

        Try
            ' The result is True by default, so each early exit below counts as success.
            gf_IntializeForm = True
            sSelectedDetail = ""
            sMenu = ""
            sSubMenu = ""
            bRemark = False

            ' There is nothing to inspect until the sub-menu grid has columns and rows.
            If dgSubMenu.Columns.Count = 0 Then
                Exit Function
            End If
            If dgSubMenu.Rows.Count = 0 Then
                Exit Function
            End If

            ' Takes the detail code from the row of the first selected cell, so at least one cell
            ' must be selected.
            sSelectedDetail = dgSubMenu.Rows(dgSubMenu.SelectedCells(0).RowIndex).Cells("UserPrivilege_DetailCode").Value

            dgDependency.Columns.Clear()
            ' Only three details have dependencies, and each maps to a RowFilter expression over
            ' detail codes. Any other detail leaves sMenu empty, which hides the dependency
            ' controls below.
            Select Case sSelectedDetail

                Case "SingleErrorTrack"
                    sMenu = "UserPrivilege_DetailCode IN ('SingleSetupTranx','RatesCA')"
                Case "MultiCOMapping"
                    sMenu = "UserPrivilege_DetailCode IN ('MultiIncomeExp')"
                Case "YearEnd"
                    sMenu = "UserPrivilege_DetailCode IN ('BackUp')"
            End Select

            With dgSubMenu
                ' The selected column sets sSubMenu. For YearEnd, a Process or View click keeps
                ' that column's name. For SingleErrorTrack and MultiCOMapping, a Process click
                ' becomes "GA_Save". For example, SingleErrorTrack with GA_Process selected gives
                ' sSubMenu = "GA_Save".
                Select Case sSelectedDetail
                    Case "YearEnd"
                        If .SelectedCells(0).ColumnIndex = .Columns("GA_Process").Index Then
                            bRemark = True
                            sSubMenu = .Columns("GA_Process").Name
                        End If
                        If .SelectedCells(0).ColumnIndex = .Columns("GA_View").Index Then
                            bRemark = True
                            sSubMenu = .Columns("GA_View").Name
                        End If
                    Case "SingleErrorTrack", "MultiCOMapping"
                        If .SelectedCells(0).ColumnIndex = .Columns("GA_Process").Index Then
                            bRemark = True
                            sSubMenu = .Columns("GA_Save").Name
                        End If
                        If .SelectedCells(0).ColumnIndex = .Columns("GA_View").Index Then
                            bRemark = True
                            sSubMenu = .Columns("GA_View").Name
                        End If
                End Select
            End With

            ' The remark, dependency label and grid appear only when the detail has dependencies
            ' and the selected cell is in the Process or View column.
            If sMenu = "" Then
                lblRemark.Visible = False
                lblDependency.Visible = False
                dgDependency.Visible = False
            Else
                If bRemark = True Then
                    lblRemark.Visible = True
                    lblDependency.Visible = True
                    dgDependency.Visible = True
                Else
                    lblRemark.Visible = False
                    lblDependency.Visible = False
                    dgDependency.Visible = False
                End If
            End If

            If sMenu = "" Then Exit Function
            If bRemark = False Then Exit Function
            ' Applies the dependency expression to the full privilege table. For example, YearEnd
            ' shows only the 'BackUp' row.
            With New DataView(dtblGroupAccess)
                .RowFilter = sMenu
                dtblView = .ToTable()
                dgDependency.DataSource = dtblView
            End With
            With dgDependency
                .Columns("UserPrivilege_MainCode").Visible = False
                .Columns("UserPrivilege_SubCode").Visible = False
                .Columns("UserPrivilege_DetailCode").Visible = False
                .Columns("GA_Save").HeaderText = "New / Edit"
                .Columns("GA_Process").HeaderText = "Process"
                .Columns("GA_Delete").HeaderText = "Delete"
                .Columns("GA_View").HeaderText = "View / Report"
                .Columns("Description").Width = 60
                .Columns("GA_Save").Width = 20
                .Columns("GA_Process").Width = 20
                .Columns("GA_Delete").Width = 15
                .Columns("GA_View").Width = 55
                .Columns("Description").ReadOnly = True
                ' The dependency grid is for display only, and Process starts hidden so that each
                ' case below can reveal it.
                .ReadOnly = True
                .Columns("GA_Process").Visible = False
            End With

            ' Sets the visible columns for each case. YearEnd with Process shows only Process.
            ' YearEnd with View shows only View, because Process stays hidden. SingleErrorTrack
            ' with Save shows Save and Delete. MultiCOMapping with Save shows Save, Process and
            ' Delete.
            Select Case sSelectedDetail
                Case "YearEnd"
                    If sSubMenu = "GA_Process" Then
                        dgDependency.Columns("GA_Process").Visible = True
                        dgDependency.Columns("GA_Save").Visible = False
                        dgDependency.Columns("GA_Delete").Visible = False
                        dgDependency.Columns("GA_View").Visible = False
                    End If
                    If sSubMenu = "GA_View" Then
                        dgDependency.Columns("GA_Save").Visible = False
                        dgDependency.Columns("GA_Delete").Visible = False
                    End If

                Case "SingleErrorTrack"
                    If sSubMenu = "GA_Save" Then
                        dgDependency.Columns("GA_Delete").Visible = True
                        dgDependency.Columns("GA_View").Visible = False
                    End If
                    If sSubMenu = "GA_View" Then
                        dgDependency.Columns("GA_Save").Visible = False
                        dgDependency.Columns("GA_Delete").Visible = False
                    End If

                Case "MultiCOMapping"
                    If sSubMenu = "GA_Save" Then
                        dgDependency.Columns("GA_Delete").Visible = True

                        dgDependency.Columns("GA_Process").Visible = True
                        dgDependency.Columns("GA_View").Visible = False
                    End If
                    If sSubMenu = "GA_View" Then
                        dgDependency.Columns("GA_Save").Visible = False
                        dgDependency.Columns("GA_Delete").Visible = False
                    End If
            End Select

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces a group's stored access with the current contents of dtblGroupAccess in one
    ''' transaction.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef cboGroup As ComboBox, ByRef sFormName As String) As Boolean

        Dim sQuery As String
        Dim paraGroupID As SqlParameter
        Dim paraSaveGa As SqlParameter
        Dim paraUnSaveGa As SqlParameter
        Dim paraDeleteGa As SqlParameter
        Dim paraProcessGa As SqlParameter
        Dim paraViewGa As SqlParameter

        Dim iCount As Integer

        Try

            paraGroupID = New SqlParameter("@Fin_UserGroupCode", SqlDbType.NVarChar, 20)
            ' paraDeleteGa carries the detail code and paraUnSaveGa carries the Delete flag, so
            ' each parameter's SQL name shows what it actually holds.
            paraDeleteGa = New SqlParameter("@UserPrivilege_DetailCode", SqlDbType.NVarChar, 50)
            paraSaveGa = New SqlParameter("@Ga_Save", SqlDbType.Bit)
            paraProcessGa = New SqlParameter("@Ga_Process", SqlDbType.Bit)
            paraUnSaveGa = New SqlParameter("@Ga_Delete", SqlDbType.Bit)
            paraViewGa = New SqlParameter("@Ga_View", SqlDbType.Bit)

            'to Audit Trial Record
            gf_BeginTrans()

#If Not CONFIG = "Debug" Then
            ' In builds other than Debug, an "Update" audit entry with the group's text is written
            ' first. If it fails, the transaction is rolled back and the function returns False.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", cboGroup.Text, "", "", "", "", "", "Update", True) = False Then
                gf_RollbackTrans()
                Exit Function
            End If
#End If
            ' Deletes every stored row for the group before the inserts, so the saved rows match
            ' dtblGroupAccess exactly.
            sQuery = "Finproc_M_New_GroupAccessDelete"

            ' SelectedValue is Fin_UserGroupCode because of the ValueMember set when the form is
            ' initialized.
            paraGroupID.Value = cboGroup.SelectedValue

            Call gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sQuery, paraGroupID)

            sQuery = "Finproc_M_New_GroupAccessInsert"

            With dtblGroupAccess
                If .Rows.Count > 0 Then
                    ' Runs one insert per table row, reusing the same parameter objects with new
                    ' values each time.
                    For iCount = 0 To .Rows.Count - 1
                        ' Skips rows whose detail code gives an empty string from IsDBStrNull.
                        If IsDBStrNull(.Rows(iCount).Item("UserPrivilege_DetailCode")) <> "" Then
                            paraDeleteGa.Value = .Rows(iCount).Item("UserPrivilege_DetailCode")
                            paraSaveGa.Value = .Rows(iCount).Item("GA_Save")
                            paraProcessGa.Value = .Rows(iCount).Item("GA_Process")
                            paraUnSaveGa.Value = .Rows(iCount).Item("GA_Delete")
                            paraViewGa.Value = .Rows(iCount).Item("GA_View")
                            Call gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sQuery, paraGroupID, paraDeleteGa, paraSaveGa, paraProcessGa, paraUnSaveGa, paraViewGa)
                        End If
                    Next
                End If
            End With

            ' Commits only after the delete and every insert have succeeded, and True is set only
            ' on this path.
            gf_CommitTrans()
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' Any failure rolls back both the delete and the inserts, and the result stays False.
            gf_RollbackTrans()
        End Try

    End Function

    Public Function gf_ValidateUserSecurities() As Boolean
        Dim sFormName As String
        Dim sUserGroupID As String

        Try
            gf_ValidateUserSecurities = True

            ' Checks whether the current user group may save the form keyed "GrpAccess". The
            ' result of gf_ValidateAllowSaveForm becomes the return value.
            sFormName = "GrpAccess"
            sUserGroupID = UserGroupId

            gf_ValidateUserSecurities = gf_ValidateAllowSaveForm(sFormName, sUserGroupID)

            UserGroupId = sUserGroupID
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' An exception during the check counts as not allowed.
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
