' Lists the network login entries in a grid on the M_UserLoginTool form and deletes a chosen
' entry. gf_IntializeForm rebuilds the grid's columns, runs one query over M_SystemNetwork joined
' to user and company details, and copies each result row into the grid by column name. The hidden
' LoginId and LogInKey cells, together with the CompanyID cell, carry the three values that
' gf_DeleteRecord uses to find the row to delete. Null values in the query become "-"
' placeholders, and the delete turns a "-" company back into 0 so that both sides agree. Errors
' from either path go to gclsError.gf_ErrorHandler.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Public Class clsUserLoginTool
    Inherits clsData

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overloads Function gf_IntializeForm(ByRef inForm As M_UserLoginTool) As Boolean

        With inForm

            Try
                .tsExport.Items("CloseToolStripButton").Enabled = True
                .tsExport.Items("ExportToolStripButton").Visible = False
                .tsExport.Items("HelpToolStripButton").Visible = False

                Dim strSQL As String

                Dim data As New DataSet
                Dim dTable As DataTable
                ' Button column for kicking out a session. UseColumnTextForButtonValue shows "Kick
                ' Out" on every row, and the empty DataPropertyName leaves it unbound to any data.
                Dim xlsKickOut As New DataGridViewButtonColumn

                Dim i As Integer

                With xlsKickOut
                    .HeaderText = "Kick Out"
                    .Text = "Kick Out"
                    .UseColumnTextForButtonValue = True
                    .DataPropertyName = ""
                End With

                With .dgvUserLoginTool
                    .Rows.Clear()
                    ' Any exception from clearing the columns is ignored, so the columns below are
                    ' still inserted.
                    Try
                        .Columns.Clear()
                    Catch ex As Exception
                    End Try


                    ' The fill loop reads these columns by Name, and the width settings further
                    ' down use index positions, so the names and the insertion order 0 to 6 must
                    ' stay in step.
                    .Columns.Insert(0, New DataGridViewTextBoxColumn)
                    .Columns(0).HeaderText = "Login ID"
                    .Columns(0).Name = "LoginId"
                    .Columns(0).ReadOnly = True
                    ' LoginId and LogInKey stay hidden but are kept in the row so that a delete
                    ' can identify the entry.
                    .Columns(0).Visible = False

                    .Columns.Insert(1, New DataGridViewTextBoxColumn)
                    .Columns(1).HeaderText = "LogInKey"
                    .Columns(1).Name = "LogInKey"
                    .Columns(1).ReadOnly = True
                    .Columns(1).Visible = False

                    .Columns.Insert(2, New DataGridViewTextBoxColumn)
                    .Columns(2).HeaderText = "User Login ID"
                    .Columns(2).Name = "UserLogin"
                    .Columns(2).ReadOnly = True

                    .Columns.Insert(3, New DataGridViewTextBoxColumn)
                    .Columns(3).HeaderText = "User Name"
                    .Columns(3).Name = "UserName"
                    .Columns(3).ReadOnly = True

                    .Columns.Insert(4, New DataGridViewTextBoxColumn)
                    .Columns(4).HeaderText = "Company ID"
                    .Columns(4).Name = "CompanyID"
                    .Columns(4).ReadOnly = True

                    .Columns.Insert(5, New DataGridViewTextBoxColumn)
                    .Columns(5).HeaderText = "Company Name"
                    .Columns(5).Name = "CompanyName"
                    .Columns(5).ReadOnly = True

                    .Columns.Insert(6, xlsKickOut)
                    .Columns(6).Name = "KickOut"
                    ' The Kick Out column is visible only when UserGroupId equals 2. For every
                    ' other value it exists but is hidden.
                    If UserGroupId = 2 Then
                        .Columns(6).Visible = True
                    Else
                        .Columns(6).Visible = False
                    End If
                    .Columns(2).Width = 120
                    .Columns(3).Width = 160
                    .Columns(4).Width = 110
                    .Columns(5).Width = 160
                    .Columns(6).Width = 80

                End With

                ' The LEFT JOINs keep every M_SystemNetwork row even when no user or company
                ' matches. ISNULL turns missing values into 0, '' or '-'. CompanyID is cast to
                ' NVARCHAR so that '-' can share the column; for example, a null CompanyID is
                ' shown as '-' and a CompanyID of 5 as '5'.
                strSQL = "SELECT" _
                         & " ISNULL(A.LoginId,0) AS LoginId," _
                         & " ISNULL(LogInKey,'') AS LogInKey," _
                         & " ISNULL(B.UserLogin,'-') AS UserLogin," _
                         & "        ISNULL(B.UserName,'-') AS UserName," _
                         & " ISNULL(CAST(A.CompanyID AS NVARCHAR(50)),'-') AS CompanyID," _
                         & "        ISNULL(CompanyName,'-') AS CompanyName" _
                         & " FROM M_SystemNetwork A WITH (NOLOCK)" _
                         & " LEFT JOIN M_User B WITH (NOLOCK)" _
                         & " ON ISNULL(A.LoginId, 0) = B.LoginId" _
                         & "      LEFT JOIN M_CompanyProfile C WITH (NOLOCK)" _
                         & " ON ISNULL(A.CompanyID, 0) = C.CompanyID"

                data = clsConnection.gf_ExecuteDataset(strSQL)

                With data

                    If .Tables.Count > 0 Then

                        dTable = .Tables(0)

                        ' With no result rows the grid stays empty after the earlier Rows.Clear.
                        If dTable.Rows.Count > 0 Then
                            inForm.dgvUserLoginTool.Rows.Clear()
                            ' Adds all the blank rows in one call, then fills them by index; for
                            ' example, 3 result rows become grid rows 0 to 2.
                            inForm.dgvUserLoginTool.Rows.Add(dTable.Rows.Count)
                            For i = 0 To dTable.Rows.Count - 1
                                inForm.dgvUserLoginTool.Rows(i).Cells("LoginId").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("LoginId"))
                                inForm.dgvUserLoginTool.Rows(i).Cells("LogInKey").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("LogInKey"))
                                inForm.dgvUserLoginTool.Rows(i).Cells("UserLogin").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("UserLogin"))
                                inForm.dgvUserLoginTool.Rows(i).Cells("UserName").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("UserName"))
                                inForm.dgvUserLoginTool.Rows(i).Cells("CompanyID").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("CompanyID"))
                                inForm.dgvUserLoginTool.Rows(i).Cells("CompanyName").Value = clsExtended.IsDBStrNull(dTable.Rows(i).Item("CompanyName"))
                            Next
                        End If


                        dTable = Nothing
                    End If

                    data = Nothing
                End With

            Catch ex As Exception
                ' The True argument is passed to the error handler. Any columns or rows built
                ' before the exception remain on the grid.
                gclsError.gf_ErrorHandler(ex, True)
            End Try
        End With
    End Function

    ''' <summary>
    ''' Deletes the M_SystemNetwork rows whose LoginId, CompanyID and LogInKey match the values
    ''' shown in the grid. The ByRef arguments are copied or only read, so the caller's strings are
    ''' unchanged.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sLoginID As String, ByRef sCompanyID As String, ByRef sLogInKey As String) As Boolean
        Dim strSQL As String

        Try

            Dim strCompanyID As String = sCompanyID
            Dim strLoginKey As String = sLogInKey

            ' "-" is the placeholder the grid query gives to a null CompanyID. Mapping it to "0"
            ' matches ISNULL(CompanyID,0); for example, a row showing "-" is compared against '0'.
            If strCompanyID = "-" Then
                strCompanyID = "0"
            End If

            ' Doubling single quotes keeps the value inside its SQL string literal; for example,
            ' ab'c becomes ab''c.
            strLoginKey = strLoginKey.Replace("'", "''")
            ' The ISNULL defaults mirror those in the grid query, so rows with null columns can
            ' still be matched.
            strSQL = "DELETE FROM M_SystemNetwork" _
                        & " WHERE ISNULL(LoginId,0) = '" & Replace(sLoginID, "'", "''") _
                        & "' AND ISNULL(CompanyID,0) = '" & Replace(strCompanyID, "'", "''") _
                        & "' AND" _
                        & "       ISNULL(LogInKey,'') = '" & strLoginKey & "'"

            ' The result of the call is not read. The function returns True whenever no exception
            ' occurs, even if no row matched.
            clsConnection.gf_ExecuteDataset(strSQL)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

End Class
