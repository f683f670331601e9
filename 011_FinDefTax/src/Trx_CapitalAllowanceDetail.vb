''' <summary>
''' Windows form for capital allowance records, with a Summary tab for browsing by category, sub
''' category and header and an entry tab for editing one record by period. Loading, validating,
''' saving and deleting go through the pclsCapitalAllowanceDetail helper. The form keeps the chosen
''' record keys (sTrxID, sItemNo, sHeader) and passes them on, falling back to the helper's FTrxID,
''' FItemNo and FsHead when they are empty. A summary double-click stores the keys and switches
''' tabs, and tabCapitalAllowance_Selected then loads the record through RetrieveFormData.
''' mblnInitialize stops reload cascades while controls are filled in code, and mblnDirty drives the
''' save prompts, while the summary filter is saved on leaving Summary and put back on return.
''' </summary>
Public Class Trx_CapitalAllowanceDetail

    ''' <summary>
    ''' Request set outside this class: when both are non-empty at load, the form opens straight
    ''' onto the row with this sub category and that period. dgCapitalAllowance_DoubleClick clears
    ''' both after use, so a request is acted on once.
    ''' </summary>
    Public Shared gSubCategory As String
    Public Shared gPeriod As String

    ''' <summary>
    ''' Helper holding the form's data logic. Its FTrxID, FItemNo and FsHead are passed in place of
    ''' sTrxID, sItemNo and sHeader wherever those are empty strings.
    ''' </summary>
    Dim pclsCapitalAllowanceDetail As New clsCapitalAllowanceDetails
    ''' <summary>
    ''' Keys of the record picked in the summary grid, copied from grid cells 0, 7, 4 and 5 for
    ''' sTrxID, sItemNo, sFPeriod and sHeader. They are emptied again right after the entry tab has
    ''' loaded.
    ''' </summary>
    Private sTrxID As String
    Private sItemNo As String
    Private sFPeriod As String
    ''' <summary>
    ''' Period from cell 2 of a double-clicked detail grid row, used by RetrieveFormData for the
    ''' Detail load.
    ''' </summary>
    Private sSelPeriod As String
    ''' <summary>
    ''' Previous year keys passed to gf_SaveRecord and the PrevTrxID retrieval; they are reset to
    ''' empty by New and on returning to Summary.
    ''' </summary>
    Private sPrevYearTrxID As String
    Private sPrevYearItemNo As String
    Private sHeader As String

    ''' <summary>
    ''' Set Dirty by any data control change and Clean after loads, saves and filter changes. The
    ''' Close button and leaving the entry tab offer to save based on it.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' While InitializeStart, DataTextChanged stops before its reload branches, so combos filled in
    ''' code do not reload the grids or form data.
    ''' </summary>
    Private mblnInitialize As clsData.FormInitialize
    Private RetStatus As String
    Private DeleteDirty As Integer
    Private sSubCategoryId As String
    'Filter for Summary
    Private blnFilterShowAll, blnFilterMainCat, blnFilterHeader As Boolean
    ''' <summary>
    ''' These three IDs and the three flags above save the summary filter. They are saved at load,
    ''' on a grid double-click and on entering the entry tab, and put back after a save, on
    ''' returning to Summary and when the entry tab is refused.
    ''' </summary>
    Private sFilterMainCategoryID, sFilterSubCategoryID, sFilterHeaderID As String

    Private Sub Trx_CapitalAllowanceDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sSql As String

        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' WHERE 1=2 returns no rows, only the columns of both joined tables, which is what
        ' gf_SetMaxlength reads the column sizes from.
        sSql = "Select * FROM Trx_CapitalAllowance_Main, Trx_CapitalAllowance_Detail WHERE 1=2 "
        ' Maxlength is set to database column length through function gSet_MaxLength 
        mblnInitialize = clsData.FormInitialize.InitializeStart
        pclsCapitalAllowanceDetail.gf_SetMaxlength(Me, " ", sSql)

        pclsCapitalAllowanceDetail.gf_IntializeForm(Me, False) 'To initialize all the combobox

        ' Combos were filled under InitializeStart so their change events skipped the reloads; the
        ' flag is released before any user input.
        mblnInitialize = clsData.FormInitialize.InitializeEnd
        'initialize the dirty to false
        mblnDirty = False
        'To display the datagrid according to selected main and subcategory
        If gSubCategory IsNot Nothing Then
            ' Mode 1 is the one chkAll uses when checked with chkHeader clear, which ignores the
            ' category combos. The grid then covers every category, so the search in
            ' dgCapitalAllowance_DoubleClick can find the requested sub category.
            If Not (gSubCategory = "") And Not (gPeriod = "") Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 1) 'Select Tab
                'Display according to Hc select cell
                dgCapitalAllowance_DoubleClick(Nothing, Nothing)
            End If
        End If
        ' chkAll takes the global default, then the whole filter state is saved so a later save or
        ' return to Summary can restore it.
        chkAll.Checked = gAllCapitalAllow
        blnFilterShowAll = chkAll.Checked
        blnFilterMainCat = chkMainCategory.Checked
        blnFilterHeader = chkHeader.Checked
        sFilterMainCategoryID = clsExtended.IsDBStrNull(cboMCat.SelectedValue)
        sFilterSubCategoryID = clsExtended.IsDBStrNull(cboSCat.SelectedValue)
        sFilterHeaderID = clsExtended.IsDBStrNull(cboHeader.SelectedValue)

    End Sub

    Private Sub Trx_CapitalAllowanceDetail_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnRes As Boolean
        'MENU SECURITY
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True
        ' Save and Delete are enabled first. If the user group may not view this form, it closes
        ' itself through the Close path of ToolBar_Click.
        blnRes = clsData.gf_ValidateAllowViewForm("SingleSetupTranx", clsData.UserGroupId, False)
        If blnRes = False Then ToolBar_Click(CloseToolStripButton, e)
    End Sub

    ''' <summary>
    ''' Dispatches on the late-bound Name of the clicked button, so a renamed button no longer
    ''' matches any case here.
    ''' </summary>
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click, CloseToolStripButton.Click, NewToolStripButton.Click, DeleteToolStripButton.Click
        Dim blnValidate As Boolean
        Dim sSQL As String
        Select Case sender.name

            Case "SaveToolStripButton"
                'If save in new part, cmbMainCat.SelectedValue is Nothing, program won't save
                If cmbMainCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                ' Saving is allowed only from the entry tab (index 0 is Summary) and only while
                ' the Save button is enabled.
                If Me.tabCapitalAllowance.SelectedIndex = 0 Then Exit Sub
                If Not SaveToolStripButton.Enabled Then Exit Sub

                With pclsCapitalAllowanceDetail
                    blnValidate = .gf_ValidateUserSecurities(True)
                    'Check current record validation
                    If blnValidate Then
                        If .gf_Validate(Me) Then
                            'Save Data 
                            .gf_SaveRecord(Me, IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), sPrevYearTrxID, sPrevYearItemNo, RetStatus)

                            'Change Mode from update to add and Retrieve correct description
                            mblnInitialize = clsData.FormInitialize.InitializeStart
                            pclsCapitalAllowanceDetail.gf_IntializeForm(Me, False) 'To initialize all the combobox
                            .gf_ClearForm(Me)
                            mblnInitialize = clsData.FormInitialize.InitializeEnd
                            mblnDirty = clsData.Modified.Clean
                            ' After a save the form returns to Summary and rebuilds the saved
                            ' filter: check boxes first, then the main category, then the sub
                            ' category list for that category, then sub category and header.
                            Me.tabCapitalAllowance.SelectTab("tabpSummary")
                            tabCADetails.SelectTab("tabpCASummary")  'Select Tab
                            chkAll.Checked = blnFilterShowAll
                            chkMainCategory.Checked = blnFilterMainCat
                            chkHeader.Checked = blnFilterHeader
                            ' cboSCat is rebound only after cboMCat holds the restored category,
                            ' because its list is queried by that category.
                            cboMCat.SelectedValue = clsExtended.IsDBStrNull(sFilterMainCategoryID)

                            Dim dsSCat As DataSet


                            ' Lists the chosen main category's sub categories for this company,
                            ' leaving out financing type FINTYPE3 and sorted by description.
                            ' Single quotes are doubled so a value such as a'b goes in as 'a''b'.
                            sSQL = "Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND CategoryID='" & Replace(clsExtended.IsDBStrNull(cboMCat.SelectedValue), "'", "''") & "' AND TypeOfFinancingCode<>'FINTYPE3' ORDER BY Description"
                            dsSCat = clsConnection.gf_ExecuteDataset(sSQL)

                            cboSCat.DropDownStyle = ComboBoxStyle.DropDownList

                            ' Column 0 (SubCategoryID) becomes the value and column 1
                            ' (Description) the shown text.
                            cboSCat.DataSource = dsSCat.Tables(0)
                            cboSCat.DisplayMember = dsSCat.Tables(0).Columns(1).ToString
                            cboSCat.ValueMember = dsSCat.Tables(0).Columns(0).ToString
                            cboSCat.SelectedValue = clsExtended.IsDBStrNull(sFilterSubCategoryID)
                            cboHeader.SelectedValue = clsExtended.IsDBStrNull(sFilterHeaderID)
                            ' Called directly to reapply the summary mode for the restored boxes,
                            ' since the assignments above raise CheckedChanged only when a box
                            ' actually changes state.
                            chkHeader_CheckedChanged(Nothing, Nothing)

                            ' Filter combo changes above pass through DataTextChanged, which first
                            ' marks the form Dirty, so it is set Clean again here.
                            mblnDirty = clsData.Modified.Clean
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                ' The keys are cleared before the category checks, so they are reset even when the
                ' form is left unchanged because no category is selected.
                sItemNo = ""
                sTrxID = ""
                sSelPeriod = ""
                sFPeriod = ""
                sHeader = ""
                sPrevYearTrxID = ""
                sPrevYearItemNo = ""
                'If save in new part, cmbMainCat.SelectedValue is Nothing, program won't save
                If cmbMainCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                ' The form is cleared and refilled under InitializeStart. If the entry tab was not
                ' already showing, selecting it raises tabCapitalAllowance_Selected, which loads
                ' with the helper's keys because the form's keys are now empty.
                mblnInitialize = clsData.FormInitialize.InitializeStart
                pclsCapitalAllowanceDetail.gf_ClearForm(Me)
                pclsCapitalAllowanceDetail.gf_IntializeForm(Me, False) 'To initialize all the combobox
                mblnInitialize = clsData.FormInitialize.InitializeEnd
                Me.tabCapitalAllowance.SelectTab("tabpNewCA")  'Select Tab
                tabCADetails.SelectTab("tabpCADetails") 'Select Tab
                'change dirty mode to Clean until changes were made.
                mblnDirty = clsData.Modified.Clean
            Case "DeleteToolStripButton"

                If cmbMainCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If

                With pclsCapitalAllowanceDetail
                    'MENU SECURITY
                    If .gf_ValidateUserSecurities(False) Then

                        ' When getCapitalAllowanceRecNo returns True, the delete is refused with
                        ' the AutoGenPeriod message before anything is removed.
                        If .getCapitalAllowanceRecNo(Me, IIf(sTrxID = "", .FTrxID, sTrxID), sPrevYearTrxID) Then
                            gclsError.gf_ErrorHandler("AutoGenPeriod", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                            Exit Sub
                        End If

                        ' Nothing is deleted while the Summary tab is showing.
                        If Me.tabCapitalAllowance.SelectedIndex = 0 Then Exit Sub

                        'Checkrow for deleting data that cannot be deleted from program
                        Select Case .gf_CheckRow(Me, cmbPeriod.SelectedValue)
                            ' A result of 0 from gf_CheckRow only shows gf_CheckInfo and deletes
                            ' nothing. Any other value asks for confirmation first.
                            Case 0
                                clsData.gf_CheckInfo(clsData.Modified.Dirty)
                            Case Else
                                'Enable Transaction database
                                If clsData.gf_DeleteInfo(clsData.Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                                    ' Deletes the selected period of the record. It then refreshes
                                    ' in the same order RetrieveFormData starts with (sub grid,
                                    ' Detail data, previous year keys, next period) before
                                    ' clearing the entry fields.
                                    .gf_DeleteRecord(IIf(sTrxID = "", .FTrxID, sTrxID), cmbPeriod.SelectedValue, Name)
                                    .NewSelectSubDatagrid_20_12_2006(Me)
                                    .gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", .FTrxID, sTrxID), IIf(sItemNo = "", .FItemNo, sItemNo), "", "Detail", "", sHeader, "")
                                    .gf_RetrieveRecord(Me, "PrevTrxID", sPrevYearTrxID, sPrevYearItemNo, "", "", "", "", "")
                                    .gf_RetrieveRecord(Me, "NextPeriod", "", "", "", "", "", "", "")
                                    tabCADetails.SelectTab("tabpCASummary") 'Select Tab
                                    .gf_ClearForm(Me)
                                    mblnDirty = clsData.Modified.Clean
                                End If
                        End Select
                    End If
                End With

            Case "CloseToolStripButton"
                If clsData.gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    ' A successful save marks the form clean, so the form closes only then, and the
                    ' second pass does not offer to save again.
                    ToolBar_Click(SaveToolStripButton, e) 'Save Datatable
                    If mblnDirty = clsData.Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e) 'Close Form
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Shared change handler for the data entry controls and the three summary filter combos; the
    ''' sender decides which reloads run.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDescription.SelectedIndexChanged, txtAA.TextChanged, txtIA.TextChanged, cmbHeader.SelectedIndexChanged, cmbHeader.TextChanged, cmbDescription.TextChanged, txtResiAdditions.TextChanged, cmbMainCat.SelectedIndexChanged, cmbPeriod.SelectedIndexChanged, cmbSubCat.SelectedIndexChanged, txtQualiHistoricalAdj.TextChanged, cmbYear.SelectedIndexChanged, txtResiHistoricalAdj.TextChanged, cmbClassID.SelectedIndexChanged, cboMCat.SelectedIndexChanged, cboSCat.SelectedIndexChanged, cboHeader.SelectedIndexChanged, txtQualDisposal.TextChanged, txtQualAdditions.TextChanged, txtResiDisposal.TextChanged
        ' Any change clears the shown validation errors and marks the form Dirty. The filter combo
        ' branches at the end undo the Dirty mark.
        My.Forms.mdiMain.ErrorProvider.Clear()
        mblnDirty = clsData.Modified.Dirty

        'Update Description Combobox
        If sender.Equals(cmbMainCat) Then
            ' The sub category list follows the main category even during initialization, because
            ' this runs before the InitializeStart guard.
            pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "SubCategory", "", "", "", "", "", "", "")
        End If

        'Check Historical adjustment period locking
        gclsHistoricalAdjPeriod.gf_CheckHisAdjDataLock(Me, "CADDataLock", cmbPeriod.Text)

        ' Everything below is skipped while controls are filled in code. The error clearing, Dirty
        ' mark, sub category list and lock check above still run.
        If mblnInitialize = clsData.FormInitialize.InitializeStart Then Exit Sub
        ' A new description, header, main or sub category selects a different record. The next
        ' period, the sub grid and the SubDetail data for the current period are reloaded in that
        ' order.
        If sender.Equals(cmbDescription) Or sender.Equals(cmbHeader) Or sender.Equals(cmbMainCat) Or sender.Equals(cmbSubCat) Then
            pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "NextPeriod", "", "", "", "", "", "", "")

            pclsCapitalAllowanceDetail.NewSelectSubDatagrid_20_12_2006(Me)

            pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "SubDetail", cmbPeriod.Text, IIf(sHeader = "", pclsCapitalAllowanceDetail.FsHead, sHeader), RetStatus)

        End If

        ' Qualifying additions are copied to residual additions. Setting the text raises
        ' TextChanged on txtResiAdditions, which re-enters this handler but matches none of the
        ' branches.
        If sender.Equals(txtQualAdditions) Then
            txtResiAdditions.Text = txtQualAdditions.Text
        End If

        ' A new period reruns the historical adjustment check (skipped when gTransactionYearType
        ' is "YEAR") and reloads the sub grid and that period's SubDetail data.
        If sender.Equals(cmbPeriod) Then
            'Check historical adjustment period
            If gTransactionYearType <> "YEAR" Then gclsHistoricalAdjPeriod.gf_CheckHistoricalAdjPeriod(Me, cmbPeriod.Text)
            pclsCapitalAllowanceDetail.NewSelectSubDatagrid_20_12_2006(Me)
            pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "SubDetail", cmbPeriod.Text, IIf(sHeader = "", pclsCapitalAllowanceDetail.FsHead, sHeader), RetStatus)
        End If
        If sender.Equals(cmbClassID) Then
            ' A chosen class loads its values through the ClassId retrieval, passing no record
            ' keys.
            pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", "", "", cmbClassID.SelectedValue, "ClassId", "", "", RetStatus)
        End If

        ' A new main category in the filter rebinds the sub category list. When chkMainCategory is
        ' checked, it shows mode 4 or 3 and keeps cboSCat disabled.
        If sender.Equals(cboMCat) Then
            Dim dsSCat As DataSet
            Dim sSQL As String

            sSQL = "Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND CategoryID='" & Replace(clsExtended.IsDBStrNull(cboMCat.SelectedValue), "'", "''") & "' AND TypeOfFinancingCode<>'FINTYPE3' ORDER BY Description"
            dsSCat = clsConnection.gf_ExecuteDataset(sSQL)

            cboSCat.DropDownStyle = ComboBoxStyle.DropDownList

            cboSCat.DataSource = dsSCat.Tables(0)
            cboSCat.DisplayMember = dsSCat.Tables(0).Columns(1).ToString
            cboSCat.ValueMember = dsSCat.Tables(0).Columns(0).ToString

            If chkMainCategory.Checked = True Then
                cboSCat.Enabled = False
                If chkHeader.Checked = True Then
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 4)
                Else
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 3)
                End If
            Else
                cboSCat.Enabled = True
            End If

            ' Filter changes edit no data, so the Dirty mark set at the top is undone.
            mblnDirty = clsData.Modified.Clean
        End If
        If sender.Equals(cboSCat) Then
            ' A new sub category shows mode 6 or 5, depending on chkHeader.
            If chkHeader.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 6)
            Else
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 5)
            End If
            mblnDirty = clsData.Modified.Clean
        End If
        If sender.Equals(cboHeader) Then
            ' A new header shows the header-clear mode of the current scope: 1 for All, 3 for main
            ' category, 5 for sub category.
            cboHeader.Enabled = True
            If chkAll.Checked Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 1)
            Else
                If chkMainCategory.Checked = True Then
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 3)
                Else
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 5)
                End If
            End If

            mblnDirty = clsData.Modified.Clean
        End If
    End Sub

    Private Sub dgCapitalAllowance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCapitalAllowance.DoubleClick
        ' Also called from Load with Nothing arguments to open a requested sub category; an empty
        ' grid does nothing.
        If dgCapitalAllowance.RowCount <= 0 Then
            Exit Sub
        End If
        ' With a pending request, the first row whose SubCategoryID cell equals gSubCategory is
        ' used; otherwise the current row is used. If no row matches, the keys keep their earlier
        ' values.
        If Not gSubCategory = "" Then
            For i As Integer = 0 To dgCapitalAllowance.RowCount - 1
                If dgCapitalAllowance.Rows(i).Cells("SubCategoryID").Value = gSubCategory Then
                    sTrxID = dgCapitalAllowance.Rows(i).Cells(0).Value
                    sFPeriod = dgCapitalAllowance.Rows(i).Cells(4).Value
                    sItemNo = dgCapitalAllowance.Rows(i).Cells(7).Value
                    sHeader = dgCapitalAllowance.Rows(i).Cells(5).Value
                    Exit For
                End If
            Next
        Else
            sTrxID = dgCapitalAllowance.CurrentRow.Cells(0).Value
            sFPeriod = dgCapitalAllowance.CurrentRow.Cells(4).Value
            sItemNo = dgCapitalAllowance.CurrentRow.Cells(7).Value
            sHeader = dgCapitalAllowance.CurrentRow.Cells(5).Value
        End If
        'Keep Filter Value
        blnFilterShowAll = chkAll.Checked
        blnFilterMainCat = chkMainCategory.Checked
        blnFilterHeader = chkHeader.Checked
        sFilterMainCategoryID = clsExtended.IsDBStrNull(cboMCat.SelectedValue)
        sFilterSubCategoryID = clsExtended.IsDBStrNull(cboSCat.SelectedValue)
        sFilterHeaderID = clsExtended.IsDBStrNull(cboHeader.SelectedValue)
        ' The keys must be set before this switch. Selecting the entry tab raises
        ' tabCapitalAllowance_Selected, whose RetrieveFormData reads sTrxID, sItemNo and sHeader.
        Me.tabCapitalAllowance.SelectTab("tabpNewCA")  'Select Tab
        tabCADetails.SelectTab("tabpCADetails")  'Select Tab
        If Not gSubCategory = "" Then
            'Retrieve Period
            cmbPeriod.SelectedValue = gPeriod
        End If
        ' The request and keys are cleared once the record has loaded. Later IIf calls then fall
        ' back to the helper's FTrxID, FItemNo and FsHead, and the request is not acted on again.
        gSubCategory = ""
        gPeriod = ""
        sTrxID = ""
        sFPeriod = ""
        sItemNo = ""
        sHeader = ""
        DeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub dgCADetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCADetails.DoubleClick
        Try
            If dgCADetails.RowCount <= 0 Then
                Exit Sub
            End If
            ' Loads the SubDetail data of the period in cell 2 of the clicked row, but only when
            ' no year end is in progress. Any exception goes to the global error handler.
            sSelPeriod = dgCADetails.CurrentRow.Cells(2).Value
            'Check year end
            If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                'Retrieve Data
                pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "SubDetail", sSelPeriod, sHeader, "")

                tabCADetails.SelectTab("tabpCADetails")  'Select Tab
                mblnDirty = clsData.Modified.Clean
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub tabCapitalAllowance_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabCapitalAllowance.Selected
        ' The whole handler runs under InitializeStart, so the control changes it makes do not
        ' trigger reloads in DataTextChanged.
        mblnInitialize = clsData.FormInitialize.InitializeStart
        Dim dsSCat As DataSet
        Select Case Me.tabCapitalAllowance.SelectedIndex
            Case 0 'Summary
                ' Back on Summary, the record keys are dropped, the form is cleared and refilled,
                ' and the saved filter is put back as after a save.
                sItemNo = ""
                sTrxID = ""
                sSelPeriod = ""
                sFPeriod = ""
                sHeader = ""
                sPrevYearTrxID = ""
                sPrevYearItemNo = ""
                'Clear Data
                pclsCapitalAllowanceDetail.gf_ClearForm(Me)
                pclsCapitalAllowanceDetail.gf_IntializeForm(Me, False)
                ' chkAll first takes the global default, then the saved value below, which is the
                ' one that stays.
                chkAll.Checked = gAllCapitalAllow

                DeleteDirty = 0
                chkAll.Checked = blnFilterShowAll
                chkMainCategory.Checked = blnFilterMainCat
                chkHeader.Checked = blnFilterHeader
                cboMCat.SelectedValue = clsExtended.IsDBStrNull(sFilterMainCategoryID)

                Dim sSQL As String

                sSQL = "Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND CategoryID='" & Replace(clsExtended.IsDBStrNull(cboMCat.SelectedValue), "'", "''") & "' AND TypeOfFinancingCode<>'FINTYPE3' ORDER BY Description"
                dsSCat = clsConnection.gf_ExecuteDataset(sSQL)

                cboSCat.DropDownStyle = ComboBoxStyle.DropDownList

                cboSCat.DataSource = dsSCat.Tables(0)
                cboSCat.DisplayMember = dsSCat.Tables(0).Columns(1).ToString
                cboSCat.ValueMember = dsSCat.Tables(0).Columns(0).ToString

                cboSCat.SelectedValue = clsExtended.IsDBStrNull(sFilterSubCategoryID)
                cboHeader.SelectedValue = clsExtended.IsDBStrNull(sFilterHeaderID)

                chkHeader_CheckedChanged(Nothing, Nothing)
                mblnDirty = clsData.Modified.Clean
            Case 1 'Capital Allowance Data Entry (Details)
                ' The entry tab opens only when no year end is in progress. The filter is saved
                ' first so the return to Summary can restore it.
                If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                    'Keep Filter Value
                    blnFilterShowAll = chkAll.Checked
                    blnFilterMainCat = chkMainCategory.Checked
                    blnFilterHeader = chkHeader.Checked
                    sFilterMainCategoryID = clsExtended.IsDBStrNull(cboMCat.SelectedValue)
                    sFilterSubCategoryID = clsExtended.IsDBStrNull(cboSCat.SelectedValue)
                    sFilterHeaderID = clsExtended.IsDBStrNull(cboHeader.SelectedValue)


                    'Retrieve Data
                    RetrieveFormData()

                    mblnDirty = clsData.Modified.Clean
                Else
                    ' Refused: the filter is rebuilt and the form goes back to index 0. That
                    ' raises this handler again to run the Summary case.
                    chkAll.Checked = blnFilterShowAll
                    chkMainCategory.Checked = blnFilterMainCat
                    chkHeader.Checked = blnFilterHeader
                    cboMCat.SelectedValue = clsExtended.IsDBStrNull(sFilterMainCategoryID)

                    Dim sSQL As String


                    sSQL = "Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND CategoryID='" & Replace(clsExtended.IsDBStrNull(cboMCat.SelectedValue), "'", "''") & "' AND TypeOfFinancingCode<>'FINTYPE3' ORDER BY Description"
                    dsSCat = clsConnection.gf_ExecuteDataset(sSQL)

                    cboSCat.DropDownStyle = ComboBoxStyle.DropDownList

                    cboSCat.DataSource = dsSCat.Tables(0)
                    cboSCat.DisplayMember = dsSCat.Tables(0).Columns(1).ToString
                    cboSCat.ValueMember = dsSCat.Tables(0).Columns(0).ToString

                    cboSCat.SelectedValue = sFilterSubCategoryID
                    cboHeader.SelectedValue = sFilterHeaderID
                    chkHeader_CheckedChanged(Nothing, Nothing)

                    Me.tabCapitalAllowance.SelectedIndex = 0
                End If
        End Select
        mblnInitialize = clsData.FormInitialize.InitializeEnd
    End Sub

    Private Sub RetrieveFormData()
        ' Loads the entry tab for the current keys, or the helper's when they are empty. The fixed
        ' order is: sub grid, Detail for sSelPeriod, previous year keys, next period, SubDetail
        ' for cmbPeriod, then the DataExits retrieval.
        Me.Cursor = Cursors.WaitCursor
        pclsCapitalAllowanceDetail.NewSelectSubDatagrid_20_12_2006(Me)

        pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "Detail", sSelPeriod, IIf(sHeader = "", pclsCapitalAllowanceDetail.FsHead, sHeader), "")

        pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "PrevTrxID", sPrevYearTrxID, sPrevYearItemNo, "", "", "", "", "")
        pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "NextPeriod", "", "", "", "", "", "", "")

        ' cmbPeriod.Text is read only here, after the earlier retrievals have run.
        pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "FormData", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "SubDetail", cmbPeriod.Text, IIf(sHeader = "", pclsCapitalAllowanceDetail.FsHead, sHeader), RetStatus)

        pclsCapitalAllowanceDetail.gf_RetrieveRecord(Me, "DataExits", IIf(sTrxID = "", pclsCapitalAllowanceDetail.FTrxID, sTrxID), IIf(sItemNo = "", pclsCapitalAllowanceDetail.FItemNo, sItemNo), "", "", "", "", "")

        'Check Historical adjustment period
        If gTransactionYearType <> "YEAR" Then gclsHistoricalAdjPeriod.gf_CheckHistoricalAdjPeriod(Me, cmbPeriod.Text)

        tabCADetails.SelectTab("tabpCADetails")  'Select Tab
        DeleteDirty = 1
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub tabpNewCA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpNewCA.Leave
        ' Skipped when leaving through the Close button, which has its own prompt. Otherwise a Yes
        ' from gf_CloseForm saves, and the flag is set Clean whatever the answer, so the same
        ' edits are not offered again.
        If CloseToolStripButton.Pressed = False Then
            If clsData.gf_CloseForm(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                ToolBar_Click(SaveToolStripButton, e) 'Save Datatable
            End If
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
    ''' <summary>
    ''' Opens Trx_DescriptionUpdate to rename the selected header or description. It passes the
    ''' label, the text, the form name, the combo's Tag and the values of cmbSubCat and the other
    ''' combo.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderEdit.Click, btnDescEdit.Click
        Dim objHeaderDesc As Trx_DescriptionUpdate
        Dim sDesc As String


        'MENU SECURITY
        If pclsCapitalAllowanceDetail.gf_ValidateUserSecurities(True) Then
            sDesc = ""

            If sender.Equals(btnHeaderEdit) Then
                If cmbHeader.Items.Count = 0 Then Exit Sub
                ' SelectedText is only the highlighted part of the combo text; when nothing is
                ' highlighted, the whole text is passed.
                If cmbHeader.SelectedText = "" Then
                    objHeaderDesc = New Trx_DescriptionUpdate(lblHeader.Text, cmbHeader.Text, Me.Name.ToString, cmbHeader.Tag, cmbSubCat.SelectedValue, cmbDescription.SelectedValue)
                Else
                    objHeaderDesc = New Trx_DescriptionUpdate(lblHeader.Text, cmbHeader.SelectedText, Me.Name.ToString, cmbHeader.Tag, cmbSubCat.SelectedValue, cmbDescription.SelectedValue)
                End If

                ' The other combo's text is kept so it can be put back after gf_IntializeForm
                ' refills the combos.
                sDesc = cmbDescription.Text
            End If

            If sender.Equals(btnDescEdit) Then
                If cmbDescription.Items.Count = 0 Then Exit Sub
                If cmbDescription.SelectedText = "" Then
                    objHeaderDesc = New Trx_DescriptionUpdate(lblDescription.Text, cmbDescription.Text, Me.Name.ToString, cmbDescription.Tag, cmbSubCat.SelectedValue, cmbHeader.SelectedValue)
                Else

                    objHeaderDesc = New Trx_DescriptionUpdate(lblDescription.Text, cmbDescription.SelectedText, Me.Name.ToString, cmbDescription.Tag, cmbSubCat.SelectedValue, cmbHeader.SelectedValue)
                End If

                sDesc = cmbHeader.Text
            End If

            objHeaderDesc.ShowDialog()
            pclsCapitalAllowanceDetail.gf_IntializeForm(Me, True) 'Retrieve correct description

            If sender.Equals(btnHeaderEdit) Then
                ' The edited combo shows the dialog's new text, and the other combo gets its kept
                ' text back.
                cmbHeader.Text = objHeaderDesc.NewDesc
                cmbDescription.Text = sDesc
            ElseIf sender.Equals(btnDescEdit) Then
                cmbDescription.Text = objHeaderDesc.NewDesc
                cmbHeader.Text = sDesc
            End If
            objHeaderDesc.Dispose()
        End If
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        ' Summary modes come in pairs by scope: 1 and 2 for All, 3 and 4 for main category, 5 and
        ' 6 for sub category, the even one when chkHeader is checked. Checking All disables the
        ' category controls.
        If chkAll.Checked = True Then
            chkMainCategory.Enabled = False
            cboMCat.Enabled = False
            cboSCat.Enabled = False
            If chkHeader.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 2)
            Else
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 1)
            End If
        Else
            chkMainCategory.Enabled = True
            cboMCat.Enabled = True
            cboSCat.Enabled = True
            If chkHeader.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 6)
            Else
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 5)
            End If

        End If
    End Sub

    Private Sub chkMainCategory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMainCategory.CheckedChanged
        ' Main category scope disables chkAll and cboSCat and shows 4 or 3; clearing it returns to
        ' sub category scope, 6 or 5.
        If chkMainCategory.Checked = True Then
            chkAll.Enabled = False
            cboSCat.Enabled = False
            If chkHeader.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 4)
            Else
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 3)
            End If
        Else
            chkAll.Enabled = True
            cboSCat.Enabled = True
            If chkHeader.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 6)
            Else
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 5)
            End If

        End If
    End Sub

    Private Sub chkHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHeader.CheckedChanged
        ' Picks the even mode of the current scope when checked and the odd one when clear, with
        ' cboHeader disabled while checked. All takes priority over main category, then sub
        ' category. Also called directly after the filter is restored.
        If chkHeader.Checked = True Then
            cboHeader.Enabled = False
            If chkAll.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 2)
            Else
                If chkMainCategory.Checked = True Then
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 4)
                Else
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 6)
                End If
            End If
        Else
            cboHeader.Enabled = True
            If chkAll.Checked = True Then
                pclsCapitalAllowanceDetail.SummarySelectTab(Me, 1)
            Else
                If chkMainCategory.Checked = True Then
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 3)
                Else
                    pclsCapitalAllowanceDetail.SummarySelectTab(Me, 5)
                End If
            End If
        End If
    End Sub

    Private Sub txtMovement_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualDisposal.Validated, txtQualAdditions.Validated, txtResiDisposal.Validated
        ' Validating any of the three movement boxes checks all three, so a negative value such as
        ' -250 becomes 0. Resetting txtQualAdditions also copies 0 into txtResiAdditions through
        ' DataTextChanged.
        If clsExtended.IsDBNumberNull(txtQualAdditions.Text) < 0 Then
            txtQualAdditions.Text = "0"
        End If
        If clsExtended.IsDBNumberNull(txtQualDisposal.Text) < 0 Then
            txtQualDisposal.Text = "0"
        End If
        If clsExtended.IsDBNumberNull(txtResiDisposal.Text) < 0 Then
            txtResiDisposal.Text = "0"
        End If

    End Sub

End Class
