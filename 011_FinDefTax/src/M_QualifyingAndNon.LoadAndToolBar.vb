' Handles the form's Load, Shown and toolbar events. Load sets up the form through
' pclsQualifyingAndNon, can open a record straight away when gSubCategory and gPeriod are set, and
' then stores the filter checkboxes and combo values in the blnFilter and sFilter fields.
' ToolBar_Click picks its action by the button's name. After Save or Delete succeeds, it resets
' the form and returns to the summary tab, and Save also puts the stored filter values back. Close
' may run Save and then run itself again.
#Region "Imports"
Imports FMergeControl.FMerge_TabControl
Imports FMergeControl.FMerge_ComboBox
Imports FMergeControl.FMerge_Spread
Imports FMergeControl.FMerge_Spreadsheet
Imports Microsoft.Office.Interop
Imports FMergeControl.FMerge_Spread.FPSpreadADO.fpSpread
Imports FMergeControl.FMerge_Spread.SharedSheetFunctions
Imports FMergeControl.FMerge_Spread.SharedSheetFunctions.RowInfo
#End Region

Partial Public Class M_QualifyingAndNon
    Inherits System.Windows.Forms.Form

    Private Sub M_QualifyingAndNon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' mblnInitialize holds InitializeStart while gf_SetMaxlength and gf_IntializeForm run, and
        ' becomes InitializeEnd only after both have finished.
        mblnInitialize = clsData.FormInitialize.InitializeStart
        mblnInitialize = clsData.FormInitialize.InitializeStart
        ' The WHERE 1=2 condition returns no rows, only the columns of both tables, so
        ' gf_SetMaxlength gets their layout without reading any data.
        pclsQualifyingAndNon.gf_SetMaxlength(Me, " ", "Select * From M_QualifyingAndNon_Main, M_QualifyingAndNon_Details WHERE 1=2")
        pclsQualifyingAndNon.gf_IntializeForm(Me)
        mblnInitialize = clsData.FormInitialize.InitializeEnd

        mblnDirty = "0"

        ' Both globals must be non-empty: the form moves to tab index 1 and opens that record
        ' through the grid's double-click handler, which is passed Nothing for both arguments.
        If gSubCategory <> "" And gPeriod <> "" Then
            pclsQualifyingAndNon.SummarySelectTab(Me, 1)
            dgNonDeductibleExpenses_DoubleClick(Nothing, Nothing)
        Else
        End If

        ' These values are stored after any direct open, and Save writes them back into the filter
        ' controls once it has saved.
        chkAllSubCat.Checked = gAllQualifying
        blnFilterShowAll = chkAllSubCat.Checked
        blnFilterMainCat = chkMainCategory.Checked
        blnFilterPeriod = chkAllPeriod.Checked

        sFilterMainCategoryID = cboMCat.SelectedValue
        sFilterSubCategoryID = cboSCat.SelectedValue
        sFilterPeriodID = cboPeriod.SelectedValue

    End Sub

    Private Sub M_QualifyingAndNon_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The period checkbox handler is run once the form is visible, and only then are Save and
        ' Delete enabled.
        chkAllPeriod_CheckedChanged(Nothing, Nothing)
        SaveToolStripButton.Enabled = True
        DeleteToolStripButton.Enabled = True
        ' A user without view rights for "SingleSetupTranx" goes through the normal Close path, so
        ' the dirty check in gf_CloseForm still runs.
        If clsData.gf_ValidateAllowViewForm("SingleSetupTranx", clsData.UserGroupId, False) = False Then
            ToolBar_Click(CloseToolStripButton, e)
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, SaveToolStripButton.Click, DeleteToolStripButton.Click, CloseToolStripButton.Click
        ' The action is chosen by the control's name at runtime, so renaming a toolbar button
        ' stops its case from matching.
        Select Case sender.name
            Case "SaveToolStripButton"
                ' The balance box's Validated handler runs before any guard, so its value is
                ' processed even when Save then stops.
                txtQualiACBalCF_Validated(Nothing, Nothing)
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If

                If tabQualifyingAndNon.SelectedIndex = 0 Then
                    Exit Sub
                End If

                ' This check matters because Close calls this handler directly instead of through
                ' a button click.
                If SaveToolStripButton.Enabled = False Then
                    Exit Sub
                End If

                With pclsQualifyingAndNon
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(Me) Then
                            .gf_SaveRecord(Me, cmbSubCat.SelectedValue, cmbPeriod.SelectedValue)
                            .gf_IntializeForm(Me)
                            .gf_ClearForm(Me)
                            mblnDirty = Modified.Clean
                            tabQualiDetails.SelectTab("tabAtCost")
                            tabQualifyingAndNon.SelectTab("tabpSummary")
                            chkAllSubCat.Checked = blnFilterShowAll
                            chkMainCategory.Checked = blnFilterMainCat
                            chkAllPeriod.Checked = blnFilterPeriod
                            cboMCat.SelectedValue = If(sFilterMainCategoryID, "")
                            ' Single quotes are doubled before being put into the SQL, so O'Neil
                            ' becomes O''Neil, and appending "" turns Nothing into an empty
                            ' string.
                            Dim dsReader As DataSet = clsConnection.gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID & "", "'", "''") & "' AND CategoryID='" & Replace(cboMCat.SelectedValue & "", "'", "''") & "'  ORDER BY Description ")
                            cboSCat.DropDownStyle = ComboBoxStyle.DropDownList
                            cboSCat.DataSource = dsReader.Tables(0)
                            cboSCat.DisplayMember = dsReader.Tables(0).Columns(1).ToString
                            cboSCat.ValueMember = dsReader.Tables(0).Columns(0).ToString

                            ' If() puts "" in place of a Nothing snapshot for the sub-category,
                            ' but the period on the next line is assigned as stored.
                            cboSCat.SelectedValue = If(sFilterSubCategoryID, "")
                            cboPeriod.SelectedValue = sFilterPeriodID
                            chkAllPeriod_CheckedChanged(Nothing, Nothing)
                            mblnDirty = Modified.Clean
                        End If
                    End If
                End With

            Case "NewToolStripButton"
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If
                ' New needs a selected sub-category, clears sSubCat and sFPeriod, and opens the
                ' entry tab with the form marked clean.
                sSubCat = ""
                sFPeriod = ""
                pclsQualifyingAndNon.gf_ClearForm(Me)
                tabQualiDetails.SelectTab("tabAtCost")
                tabQualifyingAndNon.SelectTab("tabpQualifyingAndNon")
                mblnDirty = Modified.Clean

            Case "DeleteToolStripButton"
                If cmbSubCat.SelectedValue Is Nothing Then
                    Exit Sub
                End If

                If tabQualifyingAndNon.SelectedIndex = 0 Then
                    Exit Sub
                End If

                With pclsQualifyingAndNon
                    If .gf_ValidateUserSecurities(False) Then
                        ' A row index of 0 only shows gf_CheckInfo and stops; any other value asks
                        ' for confirmation through gf_DeleteInfo.
                        Dim RowIndex As Integer = .gf_CheckRow(Me, cmbSubCat.SelectedValue, cmbPeriod.SelectedValue)
                        If RowIndex = 0 Then
                            gf_CheckInfo(Modified.Dirty)
                            Exit Sub
                        Else
                            If gf_DeleteInfo(Modified.Dirty, False) = DialogResult.Yes Then
                                ' gf_DeleteRecord takes the period first and the sub-category
                                ' second, the opposite order to gf_SaveRecord and gf_CheckRow.
                                .gf_DeleteRecord(cmbPeriod.SelectedValue, cmbSubCat.SelectedValue, Name)
                                .gf_IntializeForm(Me)
                                .gf_ClearForm(Me)
                                mblnDirty = Modified.Clean
                                tabQualiDetails.SelectTab("tabAtCost")
                                tabQualifyingAndNon.SelectTab("tabpSummary")
                            End If
                        End If

                    End If
                End With

            Case "CloseToolStripButton"
                If gf_CloseForm(Me, mblnDirty) = DialogResult.Yes Then
                    ' Close runs Save first and calls itself again only when the save left
                    ' mblnDirty Clean, so the second pass reaches gf_CloseForm with Clean.
                    ToolBar_Click(SaveToolStripButton, e)
                    ' If Save stopped early because of a missing sub-category, the first tab or a
                    ' failed check, mblnDirty is unchanged and the form stays open.
                    If mblnDirty = Modified.Clean Then
                        ToolBar_Click(CloseToolStripButton, e)
                    End If
                Else
                End If
        End Select
    End Sub

End Class
