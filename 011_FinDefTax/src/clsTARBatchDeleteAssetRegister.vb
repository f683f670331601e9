' Loads a company's asset items into an entry grid, checks that at least one row is ticked, and
' deletes ticked items one grid row at a time through a single clsMARAssetRegister instance.
' gf_IntializeForm must run first, because it binds the query result and appends the Progress,
' Status and Select columns that gf_Validate and gf_DeleteRecord read by name. gf_DeleteRecord
' writes each row's outcome into those columns and pumps the message loop so the grid repaints
' during a batch. Option Strict Off lets the Object cell values be compared with True and added to
' numbers through late binding.
Option Strict Off
Option Explicit On
Imports DrateTix
Imports system.data
Imports system.data.SqlClient
Public Class clsTARBatchDeleteAssetRegister
	Inherits clsData
	''' <summary>
	''' Created once in the constructor and reused for every row's in-use check and delete call.
	''' </summary>
	Dim pclsMARAssetRegister As clsMARAssetRegister
	
	Public Sub New()
		MyBase.New()
		
		pclsMARAssetRegister = New clsMARAssetRegister
	End Sub

	''' <summary>
	''' The parameterless overrides exist to satisfy clsData; the Boolean ones have empty bodies and
	''' so return False, the VB default, and gf_RetrieveRecord returns Nothing.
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
        Dim dsAssetItem As DataSet
		Try

            strSQL = ""
            dsAssetItem = New DataSet
			
            ' The four inner joins mean an item is listed only if its sub-category, main category,
            ' asset type and financing parameter rows all exist. Single quotes in gCompanyID are
            ' doubled, so a value such as A'B becomes A''B and stays inside the SQL literal.
            strSQL = "SELECT Fin_AR_Item_Code, A.Code, A.Description, " & _
                    "B.Code AS SubCatCode, B.Description AS SubCat, E.Description AS TypeOfFinance " & _
                    "FROM M_AR_AssetItem A WITH (NOLOCK) INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON  " & _
                    "    A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code  " & _
                    "    INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code  " & _
                    "    INNER JOIN M_AR_AssetsType D WITH (NOLOCK) ON C.Fin_AR_AssetType_Code = D.Fin_AR_AssetType_Code  " & _
                    "    INNER JOIN M_SystemParameter E ON E.ParameterID=A.TypeOfFinancingCode " & _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' ORDER BY A.Code, B.Code, C.Code, D.Code"
            dsAssetItem = clsConnection.gf_ExecuteDataset(strSQL)

            ' Clearing first means a repeat call starts from no columns before rebinding, instead
            ' of keeping the Progress, Status and Select columns from the last call.
            dgvDetails.Columns.Clear()

            ' A Nothing result or a dataset with no tables leaves the grid empty. Nothing in this
            ' method assigns a result, so the caller gets False on every path.
            If Not dsAssetItem Is Nothing Then
                If dsAssetItem.Tables.Count > 0 Then
                    With dgvDetails
                        .DataSource = dsAssetItem.Tables(0)
                        .Refresh()

                        ' The key column stays in the grid but hidden, because gf_DeleteRecord
                        ' reads the code to delete from it.
                        .Columns("Fin_AR_Item_Code").Visible = False

                        .Columns("Code").HeaderText = "Asset Item Code"
                        .Columns("Code").Width = 110
                        .Columns("Code").ReadOnly = True

                        .Columns("Description").HeaderText = "Asset Item Description"
                        .Columns("Description").Width = 190
                        .Columns("Description").ReadOnly = True

                        .Columns("SubCatCode").HeaderText = "Sub-Cate Code"
                        .Columns("SubCatCode").Width = 110
                        .Columns("SubCatCode").ReadOnly = True

                        .Columns("SubCat").HeaderText = "Sub-Cate Description"
                        .Columns("SubCat").Width = 190
                        .Columns("SubCat").ReadOnly = True

                        .Columns("TypeOfFinance").HeaderText = "Type Of Financing"
                        .Columns("TypeOfFinance").Width = 130
                        .Columns("TypeOfFinance").ReadOnly = True

                        'Add Progress
                        .Columns.Insert(6, New DrateTix.FMerge_DataGridViewEntry.ProgressColumn)
                        ' The query yields six columns (indices 0 to 5), so inserting at 6, 7 and
                        ' 8 appends Progress, Status and Select after them. Each width is the
                        ' header length times a factor, so "Progress" gets 8 × 10 = 80 pixels.
                        .Columns(6).HeaderText = "Progress"
                        ' gf_Validate and gf_DeleteRecord look these columns up by these Name
                        ' values, so renaming them breaks both methods.
                        .Columns(6).Name = "Progress"
                        .Columns(6).Width = Len(.Columns(6).HeaderText) * 10
                        .Columns(6).ReadOnly = True

                        '   Add Status
                        .Columns.Insert(7, New DrateTix.FMerge_DataGridViewEntry.FMerge_TextBox)
                        .Columns(7).HeaderText = "Status"
                        .Columns(7).Name = "Status"
                        ' "Status" has 6 letters, so its width is 6 × 16 = 96 pixels.
                        .Columns(7).Width = Len(.Columns(7).HeaderText) * 16
                        .Columns(7).ReadOnly = True


                        '   Add CheckBox
                        .Columns.Insert(8, New DataGridViewCheckBoxColumn)
                        .Columns(8).HeaderText = "Select"
                        .Columns(8).Width = Len(.Columns(8).HeaderText) * 8
                        .Columns(8).Name = "Select"
                        ' This is the only column left editable, so ticking rows is the only
                        ' change a user can make in the grid; its width is 6 × 8 = 48 pixels.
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
    ''' Returns what gf_ValidateAllowProcessForm reports for the MultiSetup process and the current
    ''' UserGroupId. The first True is overwritten, and any exception gives False.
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
	''' Returns True once any row's Select cell is ticked. The loop stops at the first tick, so
	''' iCounter1 ends as 0 or 1. An empty grid returns False without showing an error, while a grid
	''' with no ticks flags chkShowAll with the InvalidRecordProceed message.
	''' </summary>
	Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef chkShowAll As CheckBox) As Boolean
        Dim iCounter As Integer
        Dim iCounter1 As Integer

		Try

			' Clears any error left on chkShowAll by an earlier failed check before this run
			' decides again.
			Call ErrorProvider.Clear()
			
			gf_Validate = True
			
            With dgvDetails
                If .Rows.Count > 0 Then
                    For iCounter = 0 To .Rows.Count - 1
                        ' A cell that was never ticked holds Nothing, which late binding compares
                        ' as not equal to True.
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
    ''' Handles one row, so the Progress, Status and Fin_AR_Item_Code columns from gf_IntializeForm
    ''' must exist. It checks through clsMARAssetRegister whether the code is in use and deletes it
    ''' only when the count is zero. It returns True only after the delete call; a failed check
    ''' leaves the row showing "Delete AR Item", and an in-use code turns the row yellow.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef iRowIndex As Integer) As Boolean
        Dim iExist As Integer
        Dim strAssetRegisterCode As String

		Try
            With dgvDetails
                '   Start Process
                .Rows(iRowIndex).Cells("Progress").Value += 25
                .Rows(iRowIndex).Cells("Status").Value = "Delete AR Item"
                ' DoEvents lets the grid repaint the new status before the database calls hold up
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                '--------------------------------------------------------------------
                strAssetRegisterCode = .Rows(iRowIndex).Cells("Fin_AR_Item_Code").Value

                '   Check If Code Is Used
                iExist = 0
                ' A positive iExist after this check stops the delete and marks the row instead.
                If Not pclsMARAssetRegister.gf_Validate(strAssetRegisterCode, iExist) Then
                    gf_DeleteRecord = False
                    Exit Function
                End If
                If iExist > 0 Then
                    .Rows(iRowIndex).Cells("Status").Value = clsError.resourcesError.GetString("SubCatUsed")
                    .Rows(iRowIndex).Cells("Status").Style.BackColor = System.Drawing.Color.LightGoldenrodYellow
                    System.Windows.Forms.Application.DoEvents()
                    gf_DeleteRecord = False
                    Exit Function
                End If

                '   Update Database
                Call pclsMARAssetRegister.gf_DeleteRecord(strAssetRegisterCode, "M_AR_AssetRegister")

                '   Completed
                With .Rows(iRowIndex)
                    ' This point is reached only if the delete call returned without throwing, and
                    ' Progress jumps straight to 100.
                    .Cells("Status").Value = "Completed"
                    .Cells("Status").Style.BackColor = System.Drawing.Color.LimeGreen
                    .Cells("Progress").Value = 100
                    Application.DoEvents()
                End With
            End With
            gf_DeleteRecord = True
			Exit Function
			
		Catch ex As Exception
            ' Any exception, including a column name the grid lacks, lands here and returns False;
            ' the row keeps whatever status it had reached.
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function
End Class
