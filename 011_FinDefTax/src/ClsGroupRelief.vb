' Manages group relief entries on the Trx_GroupRelief form, scoped by the global gCompanyID and
' gCurrentYear. It loads the grid and lookup combos, fills the editor for one entry, validates
' input, saves through insert or update stored procedures, and deletes entries. gf_IntializeForm
' and the public gf_RetrieveRecord both end by calling getAdjustedIncomeLosses, which fills
' txtAdjIncomeLoss for the selected year; gf_SaveRecord then sends that figure along with the
' entry. The private gf_RetrieveRecord reads the stored relief type name and company description,
' so save and delete can record them in the audit trail.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class clsGroupRelief
    Inherits clsData

#Region " Class Method "

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function


    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Both checks always run, and each failing box gets its own ErrorProvider mark, so the result
    ''' is False if either check fails. Clearing first removes marks left by earlier attempts.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As FinDefTax.Trx_GroupRelief) As Boolean

        Try
            gf_Validate = True
            mdiMain.ErrorProvider.Clear()

            ' Check If Surrender/Claim Company is Blank/Not
            If inForm.txtCompany.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.txtCompany, clsError.resourcesError.GetString("BlankGrpReliefCo"))
                gf_Validate = False
            End If

            ' Check for negative Amount
            If clsExtended.IsDBNumberNull(inForm.txtAmount.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAmount, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    Public Overloads Function gf_IntializeForm(ByRef inForm As FinDefTax.Trx_GroupRelief) As Boolean

        Dim dsCommon As System.Data.DataSet
        Dim sSelect As String
        Try
            ' The grid lists every entry for the current company and year, with the type's
            ' description aliased as TypeOfGroupReflief. Because of the inner join, an entry whose
            ' GroupReliefType has no M_SystemParameter match is not shown.
            sSelect = "Select Trx_GroupRelief.* , (M_SystemParameter.Description) as TypeOfGroupReflief From Trx_GroupRelief INNER JOIN M_SystemParameter ON Trx_GroupRelief.GroupReliefType = M_SystemParameter.ParameterID " & _
                        "Where Trx_GroupRelief.CompanyID = '" & gCompanyID & "' AND Trx_GroupRelief.FiscalYear = '" & gCurrentYear & "'"
            dsCommon = clsConnection.gf_ExecuteDataset(sSelect)

            inForm.dgGroupRelief.DataSource = dsCommon.Tables(0)
            inForm.dgGroupRelief.Refresh()

            ' These column names must exist in the result of "*". A missing name throws, and the
            ' Catch then skips the rest of setup, including both combos and the adjusted figure.
            inForm.dgGroupRelief.Columns("CompanyID").Visible = False
            inForm.dgGroupRelief.Columns("GroupReliefCode").Visible = False
            inForm.dgGroupRelief.Columns("GroupReliefType").Visible = False

            inForm.dgGroupRelief.Columns("Description").HeaderText = "Surrender / Claim Company"
            inForm.dgGroupRelief.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgGroupRelief.Columns("TypeOfGroupReflief").HeaderText = "Type Of Group Relief"

            ' Year and company are moved to the front of the grid; the other columns keep their
            ' query order.
            inForm.dgGroupRelief.Columns("FiscalYear").DisplayIndex = 0
            inForm.dgGroupRelief.Columns("Description").DisplayIndex = 1

            dsCommon.Dispose()

            dsCommon = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")

            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsCommon.Tables(0)
            inForm.cmbYear.DisplayMember = dsCommon.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsCommon.Tables(0).Columns(0).ToString

            ' This selects the current year only if M_Year lists it for the company.
            inForm.cmbYear.SelectedValue = gCurrentYear

            dsCommon.Dispose()

            '' Group Relief Status
            dsCommon = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter Where ParameterType = 'GROUPRELIEF'  ORDER BY Description ")

            ' The type combo shows the Description but holds the ParameterID as its value, because
            ' GroupReliefType stores the ParameterID.
            inForm.cmbType.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbType.DataSource = dsCommon.Tables(0)
            inForm.cmbType.DisplayMember = dsCommon.Tables(0).Columns(1).ToString
            inForm.cmbType.ValueMember = dsCommon.Tables(0).Columns(0).ToString

            '' Call function to get the Adjusted Income and Losses
            getAdjustedIncomeLosses(inForm)

            ' Clearing after loading removes validation marks left from earlier use of the form.
            mdiMain.ErrorProvider.Clear()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Loads one entry by code, within the current company and year, into the editor. If no row
    ''' matches, the fields keep their previous values. Either way, the adjusted figure is then
    ''' recomputed for whichever year is selected.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As FinDefTax.Trx_GroupRelief, ByRef Code As Integer) As Boolean

        Dim ds As System.Data.DataSet
        Dim sSQL As String
        Dim dt As System.Data.DataTable
        Dim row As System.Data.DataRow

        Try

            sSQL = "SELECT * From Trx_GroupRelief Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND GroupReliefCode='" & Code & "' "
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            dt = ds.Tables(0)

            If dt.Rows.Count > 0 Then

                inForm.cmbYear.SelectedValue = dt.Rows(0)("FiscalYear")
                inForm.cmbType.SelectedValue = dt.Rows(0)("GroupReliefType")
                inForm.txtCompany.Text = dt.Rows(0)("Description")
                ' Shows the amount with no decimal places; group separators and leading digits
                ' follow the regional defaults.
                inForm.txtAmount.Text = Strings.FormatNumber(dt.Rows(0)("Amount"), 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)  'In UD format - no decimal.

            End If

            dt = Nothing
            Call getAdjustedIncomeLosses(inForm)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' An sCode of "0" means a new entry, which runs the insert procedure with an empty code. Any
    ''' other value updates that code, after first reading the stored company description so a
    ''' rename can be given as the audit reason.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As FinDefTax.Trx_GroupRelief, ByRef sCode As String) As Boolean

        Dim sAction As String
        Dim sQuerySP As String
        Dim sResultReturn As String

        Dim paramCompanyID As SqlParameter
        Dim paramDescription As SqlParameter
        Dim paramGroupReliefType As SqlParameter
        Dim paramGroupReliefCode As SqlParameter
        Dim paramAmount As SqlParameter
        Dim paramFiscalYear As SqlParameter
        Dim paramAdjIncomeLosses As SqlParameter
        Dim paramResult As SqlParameter
        Dim dblAdjIncomeLosses As Decimal
        Dim sAudReason As String
        Dim sStatementType As String
        Dim sStatementDesp As String
        Dim strReliefCompany As String = ""

        Try
            sAction = ""
            sAudReason = ""
            sStatementType = ""
            sStatementDesp = ""

            paramCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paramGroupReliefType = New SqlParameter("@GroupReliefType", SqlDbType.NVarChar, 20)
            paramGroupReliefCode = New SqlParameter("@GroupReliefCode", SqlDbType.NVarChar, 20)
            paramAmount = New SqlParameter("@Amount", SqlDbType.NVarChar, 100)
            paramFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paramAdjIncomeLosses = New SqlParameter("@AdjIncomeLosses", SqlDbType.NVarChar, 100)
            paramResult = New SqlParameter("@ResultReturn", SqlDbType.NVarChar, 20)

            If sCode = "0" Then
                sQuerySP = "Finproc_Trx_GroupReliefInsert"
                paramGroupReliefCode.Value = ""
                sAction = "Insert"
            Else
                Call gf_RetrieveRecord(sCode, strReliefCompany, sStatementDesp)
                ' For example, a stored "A" and a typed "B" produce a reason stating that the
                ' company changed from "A" to "B". An unchanged name leaves the reason empty.
                If sStatementDesp <> inForm.txtCompany.Text Then
                    sAudReason = "Surrender/Claim Company has been change from """ & sStatementDesp & """ to """ & _
                                 inForm.txtCompany.Text & """"
                End If
                sQuerySP = "Finproc_Trx_GroupReliefUpdate"
                paramGroupReliefCode.Value = sCode
                sAction = "Update"
            End If

            ' Only the magnitude is sent, so -5000 becomes 5000 and 5000 stays 5000.
            If clsExtended.IsDBNumberNull(inForm.txtAdjIncomeLoss.Text) < 0 Then
                dblAdjIncomeLosses = -clsExtended.IsDBNumberNull(inForm.txtAdjIncomeLoss.Text)
            Else
                dblAdjIncomeLosses = clsExtended.IsDBNumberNull(inForm.txtAdjIncomeLoss.Text)
            End If

            paramCompanyID.Value = gCompanyID
            'Additional Surrender / Claim Company
            paramDescription.Value = inForm.txtCompany.Text
            ' These pass the combos' underlying values, ParameterID and FiscalYear, not the
            ' displayed text.
            paramGroupReliefType.Value = inForm.cmbType.SelectedValue
            paramAmount.Value = clsExtended.IsDBNumberNull(inForm.txtAmount.Text)
            paramFiscalYear.Value = inForm.cmbYear.SelectedValue
            paramAdjIncomeLosses.Value = dblAdjIncomeLosses
            ' The procedure fills this output, and it is read back after the call.
            paramResult.Direction = ParameterDirection.Output
            Call clsConnection.gf_ExecuteStoredProcedure(4, sQuerySP, paramCompanyID, paramFiscalYear, _
            paramGroupReliefType, paramGroupReliefCode, paramDescription, paramAmount, _
               paramAdjIncomeLosses, paramResult)

            ' When the procedure returns "1", the "ExitedAdjustedIncomeLosses" message is shown
            ' and the method leaves without an audit entry. The result is then the Boolean
            ' default, False.
            If Not IsDBNull(paramResult.Value) Then
                If paramResult.Value = "1" Then
                    gclsError.gf_ErrorHandler("ExitedAdjustedIncomeLosses", , MsgBoxStyle.Critical)
                    Exit Function
                End If
            End If

            'STEP :INSERT AUDIT TRAIL


            If clsExtended.gf_AuditTrialInsert(inForm.Name, inForm.cmbType.Text, "", "", "", "", "", paramDescription.Value, "", "", paramFiscalYear.Value, "", sAudReason, sAction, False) = False Then
                ' The result reflects only the audit insert, because the stored procedure has
                ' already run by this point.
                gf_SaveRecord = False
            Else
                gf_SaveRecord = True
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Looks up the stored type and description by code, writes the audit entry, and only then
    ''' calls the delete procedure, so an audit failure leaves the row in place. There is no Try
    ''' here, so exceptions reach the caller.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As FinDefTax.Trx_GroupRelief, ByRef sFYear As String, ByVal Code As Integer) As Boolean

        Dim sQuerySP As String
        Dim sDescription As String = ""
        Dim strReliefCompany As String = ""

        Dim paramCompanyID As SqlParameter
        Dim paramFiscalYear As SqlParameter
        Dim paramGroupReliefCode As SqlParameter

        paramCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        paramFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        paramGroupReliefCode = New SqlParameter("@GroupReliefCode", SqlDbType.NVarChar, 20)

        Call gf_RetrieveRecord(Code, strReliefCompany, sDescription)
        sQuerySP = "Finproc_Trx_GroupReliefDelete"


        paramCompanyID.Value = gCompanyID
        ' The fiscal year comes from the caller, while the lookup above matches on company and
        ' code only.
        paramFiscalYear.Value = sFYear
        paramGroupReliefCode.Value = Code

        If clsExtended.gf_AuditTrialInsert(inForm.Name, strReliefCompany, "", "", "", "", "", sDescription, "", "", sFYear, "", "", "Delete", False) = False Then
            gf_DeleteRecord = False
        Else
            Call clsConnection.gf_ExecuteStoredProcedure(4, sQuerySP, paramCompanyID, paramFiscalYear, paramGroupReliefCode)
            gf_DeleteRecord = True

        End If

    End Function

    ''' <summary>
    ''' Returns the type description and company description through the ByRef arguments. When no
    ''' row is found or the query throws, both outputs keep the values the caller passed in.
    ''' Doubling apostrophes lets a code containing a quote still match literally.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sGroupRefliefType As String, ByRef sDescription As String) As Boolean

        Dim dsCommon As New DataSet
        Dim sSQL As String
        Try

            sSQL = "SELECT B.Description AS GType, A.Description " & _
                    " FROM Trx_GroupRelief A WITH (NOLOCK) INNER JOIN M_SystemParameter B WITH (NOLOCK) ON A.GroupReliefType = B.ParameterID " & _
                    "WHERE CompanyID = '" & gCompanyID & "' " & _
                    " AND GroupReliefCode = '" & Replace(sFinCode, "'", "''") & "'" & _
                    " AND ParameterType = 'GROUPRELIEF'"

            dsCommon = clsConnection.gf_ExecuteDataset(sSQL)

            With dsCommon
                ' These guards leave the outputs untouched when the result has no table or no
                ' rows.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sGroupRefliefType = .Rows(0)("GType")
                            sDescription = .Rows(0)("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Calls the computation procedure for the company and the selected year, as of today. A
    ''' database null shows as "0"; otherwise the procedure's output text is shown as returned.
    ''' </summary>
    Private Sub getAdjustedIncomeLosses(ByRef inForm As FinDefTax.Trx_GroupRelief)
        ''Get the Adjusted Income and Losses
        Dim param1 As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        Dim param2 As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        Dim param3 As New SqlParameter("@sToday", SqlDbType.DateTime, 20)
        Dim paramResult As New SqlParameter("@nAdjIncomeLosses", SqlDbType.NVarChar, 25)
        Dim sQuerySP = "Finproc_Trx_GroupRelief_Computation"

        'Computation
        param1.Value = gCompanyID
        param2.Value = inForm.cmbYear.SelectedValue
        param3.Value = Date.Today.ToShortDateString
        paramResult.Direction = ParameterDirection.Output

        Call clsConnection.gf_ExecuteStoredProcedure(4, sQuerySP, param1, param2, param3, paramResult)

        If IsDBNull(paramResult.Value) = True Then
            inForm.txtAdjIncomeLoss.Text = "0"
        Else
            inForm.txtAdjIncomeLoss.Text = paramResult.Value
        End If

    End Sub

    ''' <summary>
    ''' Chooses the save or delete permission check for the "SingleBizLoss" key and the global
    ''' UserGroupId, and Return passes that check's answer back. The result is False only when an
    ''' exception reaches the Catch.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim sTemp As String

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then

                sTemp = "SingleBizLoss"
                Return gf_ValidateAllowSaveForm(sTemp, UserGroupId)

            Else

                sTemp = "SingleBizLoss"
                Return gf_ValidateAllowDeleteForm(sTemp, UserGroupId)

            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

#End Region
End Class
