Imports System.Data.SqlClient

''' <summary>
''' Company selection: lists the companies the logged-in user may open (M_UserGroup_Access) and,
''' when one is chosen, makes it the current company of the program and of this login's session.
''' </summary>
Public Class clsCompanySelection
    Inherits clsData

#Region "Overridable branch.. for end user purpose"
    ''' <summary>
    ''' These parameterless overrides exist to meet clsData; the Boolean ones give False and
    ''' gf_RetrieveRecord gives Nothing.
    ''' </summary>
    Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Overrides Function gf_IntializeForm() As Boolean
    End Function

    Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Overrides Function gf_SaveRecord() As Boolean
    End Function

    Overrides Function gf_Validate() As Boolean
    End Function
#End Region

    ''' <summary>
    ''' Fills the grid: cell 0 the company ID, then name, registration number and current year, and
    ''' in column 4 the button that opens the company.
    ''' </summary>
    Overloads Function gf_IntializeForm(ByRef inForm As M_CompanySelection, ByVal sLoginId As String) As Boolean
        Dim sSql As String
        Dim prmLoginId As SqlParameter
        Dim dsCompany As DataSet
        Dim colOpen As DataGridViewButtonColumn

        Try
            ' An empty login ID falls back to the logged-in user, so callers may pass "" to list
            ' their own companies.
            If sLoginId = "" Then sLoginId = gLoginId

            ' The inner join keeps only companies with an access row for this login, giving one
            ' grid row per matching access row, sorted by name.
            sSql = "SELECT A.CompanyID, A.CompanyName, A.CompanyNo, A.CurrentYear " & _
                   "FROM M_CompanyProfile A WITH (NOLOCK) " & _
                   "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.CompanyID = B.CompanyId " & _
                   "WHERE B.LoginId = @LoginId " & _
                   "ORDER BY A.CompanyName"
            prmLoginId = New SqlParameter("@LoginId", SqlDbType.NVarChar, 20)
            prmLoginId.Value = sLoginId
            dsCompany = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSql, prmLoginId)

            With inForm.dgCoSelection
                ' Clearing before binding drops the Open column of an earlier call; the data
                ' columns are rebuilt from the new table, so without this a second fill would add
                ' a second button column.
                .Columns.Clear()
                ' Binding the table creates one column per selected field, named after it, which
                ' the lines below then retitle; CompanyName takes the remaining width.
                .DataSource = dsCompany.Tables(0)
                .Columns("CompanyID").HeaderText = "Company ID"
                .Columns("CompanyName").HeaderText = "Company Name"
                .Columns("CompanyNo").HeaderText = "Company No."
                .Columns("CurrentYear").HeaderText = "Current Year"
                .Columns("CompanyName").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                colOpen = New DataGridViewButtonColumn
                colOpen.Name = "Open"
                colOpen.HeaderText = ""
                colOpen.Text = "Open"
                ' With this flag, every row's button shows the column's text Open instead of a
                ' cell value.
                colOpen.UseColumnTextForButtonValue = True
                .Columns.Add(colOpen)
            End With
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A company may be opened when the logged-in user has access to it.
    ''' </summary>
    Overloads Function gf_Validate(ByVal sCompanyID As String) As Boolean
        Dim prmCompanyID, prmLoginId As SqlParameter
        Dim dsAccess As DataSet

        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmCompanyID.Value = sCompanyID
            prmLoginId = New SqlParameter("@LoginId", SqlDbType.NVarChar, 20)
            prmLoginId.Value = gLoginId
            dsAccess = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                "SELECT GroupId FROM M_UserGroup_Access WITH (NOLOCK) WHERE CompanyId = @CompanyID AND LoginId = @LoginId", _
                prmCompanyID, prmLoginId)
            ' Any access row, whatever its group, allows the company; a failed query is reported
            ' and refuses it.
            Return dsAccess.Tables(0).Rows.Count > 0

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sCompanyID the current company: its name, current year, transaction year type and
    ''' depreciation settings, the user's group in it, and the company of this login's session.
    ''' </summary>
    Overloads Function gf_RetrieveRecord(ByRef inForm As M_CompanySelection, ByVal sCompanyID As String) As Boolean
        Dim prmCompanyID, prmLoginId, prmLogInKey As SqlParameter
        Dim dsCompany As DataSet

        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmCompanyID.Value = sCompanyID
            prmLoginId = New SqlParameter("@LoginId", SqlDbType.NVarChar, 20)
            prmLoginId.Value = gLoginId
            ' Joining on the login returns the user's group along with the settings, and returns
            ' no row when the user lacks access.
            dsCompany = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                "SELECT A.CompanyName, A.CurrentYear, A.ParameterID, A.DepValue1, A.DepValue2, A.DepAsset, A.DepDisposal, B.GroupId " & _
                "FROM M_CompanyProfile A WITH (NOLOCK) " & _
                "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.CompanyID = B.CompanyId " & _
                "WHERE A.CompanyID = @CompanyID AND B.LoginId = @LoginId", _
                prmCompanyID, prmLoginId)

            With dsCompany.Tables(0)
                ' Without a row, the method returns False before touching any global, so the
                ' company already open stays current.
                If .Rows.Count = 0 Then Return False
                gCompanyID = sCompanyID
                gCompanyName = clsExtended.IsDBStrNull(.Rows(0)("CompanyName"))
                gCurrentYear = clsExtended.IsDBStrNull(.Rows(0)("CurrentYear"))
                gTransactionYearType = clsExtended.IsDBStrNull(.Rows(0)("ParameterID"))
                gDepValue1 = clsExtended.IsDBNumberNull(.Rows(0)("DepValue1"))
                gDepValue2 = clsExtended.IsDBNumberNull(.Rows(0)("DepValue2"))
                ' The flags are read as numbers and turned into Booleans by CBool, 0 giving False
                ' and any other value True; for example, 1 gives True.
                gDepAsset = CBool(clsExtended.IsDBNumberNull(.Rows(0)("DepAsset")))
                gDepDisposal = CBool(clsExtended.IsDBNumberNull(.Rows(0)("DepDisposal")))
                ' GroupId is converted directly with CInt, so a null group throws and ends in the
                ' Catch after the company globals above are already set.
                clsData.UserGroupId = CInt(.Rows(0)("GroupId"))
            End With

            ' A new @CompanyID parameter is built because a SqlParameter added to one command's
            ' parameter collection cannot be added to another's.
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmCompanyID.Value = sCompanyID
            prmLogInKey = New SqlParameter("@LogInKey", SqlDbType.NVarChar, 100)
            prmLogInKey.Value = gActivationKey
            ' The session row is the one whose LogInKey equals gActivationKey; if none matches,
            ' nothing is updated and the method still returns True.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.Text, _
                "UPDATE M_SystemNetwork SET CompanyID = @CompanyID WHERE LogInKey = @LogInKey", prmCompanyID, prmLogInKey)

            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

End Class
