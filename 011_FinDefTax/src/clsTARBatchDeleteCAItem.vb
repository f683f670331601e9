' Lists a company's capital allowance items with their asset item and allowance class, lets the
' user tick rows, and deletes each ticked item through one clsMARCAItem instance, one grid row per
' call. gf_IntializeForm must run first, because the Progress, Status, Select and
' Fin_AR_CAItem_Code columns it sets up are read by name in gf_Validate and gf_DeleteRecord.
' Progress and status are written into the row itself and shown at once through DoEvents. Option
' Strict Off permits the late-bound cell comparisons and arithmetic.
Option Strict Off
Option Explicit On
Imports DrateTix
Imports system.data
Imports system.data.SqlClient
Public Class clsTARBatchDeleteCAItem
	Inherits clsData
	''' <summary>
	''' Built in the constructor and shared by every gf_DeleteRecord call for its in-use check and
	''' deletion.
	''' </summary>
	Dim pclsMARCAItem As clsMARCAItem
	
	Public Sub New()
		MyBase.New()
		
		pclsMARCAItem = New clsMARCAItem
	End Sub

    ''' <summary>
    ''' The empty-bodied Boolean overrides return False, and gf_RetrieveRecord returns Nothing; the
    ''' working logic is in the overloads below.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Procedure of Intialize Fields
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry) As Boolean
        Dim strSQL As String
        Dim dsItem As DataSet
		Try

            strSQL = ""
            dsItem = New DataSet

            ' Inner joins drop any CA item whose asset item or allowance class row is missing. The
            ' company ID has each ' doubled to '' so it cannot end the quoted literal early.
            strSQL = "SELECT Fin_AR_CAItem_Code, A.Code, A.Description, " & _
                    "B.Code AS AssetItemCode, B.Description AS AssetItem, " & _
                    "       C.Description AS CAClass " & _
                    "FROM M_AR_CAItem A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                    "     INNER JOIN M_AR_RateOfCapitalAllowance C WITH (NOLOCK) ON A.Fin_Class_Code = C.Fin_Class_Code " & _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' ORDER BY A.Code, B.Code"
            dsItem = clsConnection.gf_ExecuteDataset(strSQL)

            ' All columns are removed before rebinding, so the grid carries no columns from an
            ' earlier load.
            dgvDetails.Columns.Clear()

            ' An empty or tableless result leaves the grid with no columns. The function's result
            ' is never assigned, so it returns False on each path.
            If Not dsItem Is Nothing Then
                If dsItem.Tables.Count > 0 Then
                    With dgvDetails
                        .DataSource = dsItem.Tables(0)
                        .Refresh()

                        ' Hidden rather than removed, because gf_DeleteRecord takes the code to
                        ' delete from this cell.
                        .Columns("Fin_AR_CAItem_Code").Visible = False

                        .Columns("Code").HeaderText = "CA Item Code"
                        .Columns("Code").Width = 110
                        .Columns("Code").ReadOnly = True

                        .Columns("Description").HeaderText = "CA Item Description"
                        .Columns("Description").Width = 190
                        .Columns("Description").ReadOnly = True

                        .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                        .Columns("AssetItemCode").Width = 110
                        .Columns("AssetItemCode").ReadOnly = True

                        .Columns("AssetItem").HeaderText = "Asset Item Description"
                        .Columns("AssetItem").Width = 190
                        .Columns("AssetItem").ReadOnly = True

                        .Columns("CAClass").HeaderText = "CA Class"
                        .Columns("CAClass").Width = 80
                        .Columns("CAClass").ReadOnly = True

                        'Add Progress
                        .Columns.Insert(6, New DrateTix.FMerge_DataGridViewEntry.ProgressColumn)
                        ' Six query columns occupy indices 0 to 5, so Progress, Status and Select
                        ' go to 6, 7 and 8; "Progress" gives 8 letters × 10 = 80 pixels.
                        .Columns(6).HeaderText = "Progress"
                        ' These names must match the Cells lookups in gf_Validate and
                        ' gf_DeleteRecord.
                        .Columns(6).Name = "Progress"
                        .Columns(6).Width = Len(.Columns(6).HeaderText) * 10
                        .Columns(6).ReadOnly = True

                        '   Add Status
                        .Columns.Insert(7, New DrateTix.FMerge_DataGridViewEntry.FMerge_TextBox)
                        .Columns(7).HeaderText = "Status"
                        .Columns(7).Name = "Status"
                        ' "Status" has 6 letters, so 6 × 16 = 96 pixels.
                        .Columns(7).Width = Len(.Columns(7).HeaderText) * 16
                        .Columns(7).ReadOnly = True


                        '   Add CheckBox
                        .Columns.Insert(8, New DataGridViewCheckBoxColumn)
                        .Columns(8).HeaderText = "Select"
                        .Columns(8).Width = Len(.Columns(8).HeaderText) * 8
                        .Columns(8).Name = "Select"
                        ' The tick column is the only editable one; its width is 6 × 8 = 48
                        ' pixels.
                        .Columns(8).ReadOnly = False
                    End With
                Else
                    dgvDetails.Columns.Clear()
                    dgvDetails.Refresh()
                End If
            Else
                dgvDetails.Columns.Clear()
                dgvDetails.Refresh()
            End If

            Exit Function

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns the result of gf_ValidateAllowProcessForm for MultiSetup and UserGroupId, or False
    ''' if that call throws.
    ''' </summary>
    Function gf_ValidateBatchProcessUserSecurities() As Boolean
        Try
            gf_ValidateBatchProcessUserSecurities = True

            gf_ValidateBatchProcessUserSecurities = gf_ValidateAllowProcessForm("MultiSetup", UserGroupId)
            Exit Function

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateBatchProcessUserSecurities = False
        End Try
    End Function
	
	''' <summary>
	''' Passes as soon as one ticked Select cell is found, since the loop exits at the first match.
	''' An empty grid fails silently, and a grid with rows but no ticks puts the
	''' InvalidRecordProceed error on chkShowAll.
	''' </summary>
	Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef chkShowAll As CheckBox) As Boolean
		
        Dim iCounter As Integer
        Dim iCounter1 As Integer

        Try

            ' Removes a previous error marker so it does not outlive the condition that caused it.
            Call ErrorProvider.Clear()

            gf_Validate = True

            With dgvDetails
                If .Rows.Count > 0 Then
                    For iCounter = 0 To .Rows.Count - 1
                        ' Nothing in an untouched cell compares unequal to True, so such rows are
                        ' skipped.
                        If .Rows(iCounter).Cells("Select").Value = True Then
                            iCounter1 = iCounter1 + 1
                            Exit For
                        End If
                    Next
                Else
                    gf_Validate = False
                    Exit Function
                End If
            End With

            If iCounter1 = 0 Then
                Call ErrorProvider.SetError(chkShowAll, clsError.resourcesError.GetString("InvalidRecordProceed"))

                gf_Validate = False
                Exit Function
            End If

            Exit Function

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function
	
    ''' <summary>
    ''' Deletes the CA item in row iRowIndex only when clsMARCAItem reports no usage. It returns
    ''' False if the check fails, if the code is in use (the row turns yellow) or on an exception,
    ''' and True after the delete call.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef iRowIndex As Integer) As Boolean
        Dim iExist As Integer
        Dim strCADItemCode As String

        Try
            With dgvDetails
                '   Start Process
                .Rows(iRowIndex).Cells("Progress").Value += 25
                .Rows(iRowIndex).Cells("Status").Value = "Delete CA Item"
                ' Pumps the message queue so the row's new status shows before the validation and
                ' delete calls run.
                System.Windows.Forms.Application.DoEvents()
                '--------------------------------------------------------------------
                strCADItemCode = .Rows(iRowIndex).Cells("Fin_AR_CAItem_Code").Value

                '   Check If Code Is Used
                iExist = 0
                ' If the check itself fails, the row stays at "Delete CA Item" with Progress at
                ' 25.
                If Not pclsMARCAItem.gf_Validate(strCADItemCode, iExist) Then
                    gf_DeleteRecord = False
                    Exit Function
                End If
                ' Any positive usage count blocks the delete; the row keeps Progress at 25 and
                ' shows the in-use message.
                If iExist > 0 Then
                    .Rows(iRowIndex).Cells("Status").Value = clsError.resourcesError.GetString("SubCatUsed")
                    .Rows(iRowIndex).Cells("Status").Style.BackColor = System.Drawing.Color.LightGoldenrodYellow
                    System.Windows.Forms.Application.DoEvents()
                    gf_DeleteRecord = False
                    Exit Function
                End If

                '   Update Database
                Call pclsMARCAItem.gf_DeleteRecord(strCADItemCode, "M_AR_CAItem")

                '   Completed
                With .Rows(iRowIndex)
                    ' Reached only after the delete call returns without throwing; Progress goes
                    ' straight from 25 to 100.
                    .Cells("Status").Value = "Completed"
                    .Cells("Status").Style.BackColor = System.Drawing.Color.LimeGreen
                    .Cells("Progress").Value = 100
                    Application.DoEvents()
                End With
            End With
            gf_DeleteRecord = True
            Exit Function

        Catch ex As Exception
            ' Errors such as a missing column or a failing database call end here with False, and
            ' the row keeps its last status.
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function
End Class
