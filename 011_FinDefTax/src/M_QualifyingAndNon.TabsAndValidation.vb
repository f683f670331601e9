' Edits on a two-tab form are linked here: a Summary tab (tab index 0) filters a grid of records,
' and a data-entry tab (index 1) edits one sub-category and period. DataTextChanged is shared by
' all the input and filter controls: it reloads records or the summary grid through
' pclsQualifyingAndNon and tracks the dirty flag. A grid double-click loads a row, saves the
' filter choices, and switches to data entry. Returning to Summary restores those filters, and the
' Leave handler asks about unsaved edits first. While a tab is being set up, mblnInitialize is
' InitializeStart, which stops DataTextChanged from reloading on those control changes.
Imports FMergeControl.FMerge_DataGridView
Partial Public Class M_QualifyingAndNon
    Inherits System.Windows.Forms.Form

#Region "Declare"

#End Region

#Region "Text Changed Event"
    ''' <summary>
    ''' The sender is identified with Equals, so one handler serves all these controls. The period
    ''' checks below run even during initialization. Everything after them is skipped while
    ''' mblnInitialize is InitializeStart.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles cmbYear.SelectedIndexChanged, cmbPeriod.SelectedIndexChanged, cmbPeriod.TextChanged, txtNonQualiDepHistoricalAdj.TextChanged, txtQualiDepHistoricalAdj.TextChanged, txtNonQualiACAdditions.TextChanged, txtQualiACAdditions.TextChanged, txtNonQualiDepAdditions.TextChanged, txtQualiDepAdditions.TextChanged, txtQualiACDisposal.TextChanged, txtNonQualiACDisposal.TextChanged, txtNonQualiDepDisposal.TextChanged, txtQualiDepDisposal.TextChanged, txtNonQualiACHistoricalAdj.TextChanged, txtQualiACHistoricalAdj.TextChanged, cmbSubCat.SelectedIndexChanged, cmbMainCat.SelectedIndexChanged, cboPeriod.SelectedIndexChanged, cboSCat.SelectedIndexChanged, cboMCat.SelectedIndexChanged

        ' Any edit removes earlier validation marks before new checks can set them again.
        mdiMain.ErrorProvider.Clear()

        Dim dsMainData As DataSet

        ' When gTransactionYearType is not "YEAR", the historical-adjustment period is checked
        ' before the data-lock check. Otherwise only the lock check with key "QANDNONQDataLock"
        ' runs.
        If sender.Equals(cmbPeriod) Then

            'NOT (S210+P048) /FY2020 change period from HISTORICAL ADJUSTMENT
            If gTransactionYearType <> "YEAR" Then

                gclsHistoricalAdjPeriod.gf_CheckHistoricalAdjPeriod(Me, cmbPeriod.Text)

                gclsHistoricalAdjPeriod.gf_CheckHisAdjDataLock(Me, "QANDNONQDataLock", cmbPeriod.Text)

            Else

                gclsHistoricalAdjPeriod.gf_CheckHisAdjDataLock(Me, "QANDNONQDataLock", cmbPeriod.Text)

            End If

        End If

        'E-S112: Change the period for all tabs
        If Not (mblnInitialize = clsData.FormInitialize.InitializeStart) Then

            ' A main-category change only refills the sub-category list; no record is loaded until
            ' a sub-category or period is picked.
            If sender.Equals(cmbMainCat) Then
                pclsQualifyingAndNon.gf_RetrieveRecord(Me, , , 1, "SubCategory")
            End If

            If sender.Equals(cmbPeriod) Or sender.Equals(cmbSubCat) Then
                ' The form data is loaded for the current sub-category and period pair, so
                ' changing either one reloads the entry fields.
                pclsQualifyingAndNon.gf_RetrieveRecord(Me, cmbSubCat.SelectedValue, cmbPeriod.SelectedValue, 1, "FormData")
            End If

            ' Every change outside initialization marks the form as Dirty. The summary-filter
            ' branches below set it back to Clean because they change no record.
            mblnDirty = clsData.Modified.Dirty

            If sender.Equals(cboMCat) Then
                ' Single quotes are doubled before the values go into the SQL text. Appending ""
                ' turns a Nothing SelectedValue into an empty string.
                dsMainData = gf_ExecuteDataset("Select SubCategoryID, Description From " & _
                                               "M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'" & _
                                               " AND CategoryID='" & Replace(cboMCat.SelectedValue & "", "'", "''") & "'" & _
                                               "  ORDER BY Description ")

                cboSCat.DropDownStyle = ComboBoxStyle.DropDownList
                cboSCat.DataSource = dsMainData.Tables(0)
                ' Column 1 (Description) is shown and column 0 (SubCategoryID) is the value,
                ' matching the order in the SELECT.
                cboSCat.DisplayMember = dsMainData.Tables(0).Columns(1).ToString

                cboSCat.ValueMember = dsMainData.Tables(0).Columns(0).ToString

                ' The summary view code follows the filters. For a main-category change it is 4
                ' with all periods and 3 without. For a sub-category change it is 6 or 5. For a
                ' period change it is 1 when all sub-categories are checked, 3 when filtering by
                ' main category, and 5 otherwise.
                If chkMainCategory.Checked = True Then
                    cboSCat.Enabled = False
                    If chkAllPeriod.Checked = True Then
                        pclsQualifyingAndNon.SummarySelectTab(Me, 4)
                    Else
                        pclsQualifyingAndNon.SummarySelectTab(Me, 3)
                    End If
                Else
                    cboSCat.Enabled = True
                End If

                mblnDirty = clsData.Modified.Clean

            End If
            If sender.Equals(cboSCat) Then
                If chkAllPeriod.Checked = True Then
                    pclsQualifyingAndNon.SummarySelectTab(Me, 6)
                Else
                    pclsQualifyingAndNon.SummarySelectTab(Me, 5)
                End If

                mblnDirty = clsData.Modified.Clean
            End If

            If sender.Equals(cboPeriod) Then

                'NOT (S210+P048) /FY2020
                If gTransactionYearType <> "YEAR" Then
                    ' The period filter is enabled only when the year type is not "YEAR".
                    cboPeriod.Enabled = True
                End If
                If chkAllSubCat.Checked = True Then
                    pclsQualifyingAndNon.SummarySelectTab(Me, 1)
                Else
                    ' Example: all sub-categories unchecked and main category checked gives view
                    ' 3.
                    If chkMainCategory.Checked = True Then
                        pclsQualifyingAndNon.SummarySelectTab(Me, 3)
                    Else
                        pclsQualifyingAndNon.SummarySelectTab(Me, 5)
                    End If
                End If

                mblnDirty = clsData.Modified.Clean
            End If
        End If

    End Sub

    ''' <summary>
    ''' The row to load comes from one of two places. If gSubCategory was set elsewhere, the grid is
    ''' searched for that SubCategoryID and gPeriod is the period. Otherwise the current row is
    ''' used: cell 1 is the sub-category, cell 3 the type and cell 7 the period.
    ''' </summary>
    Private Sub dgNonDeductibleExpenses_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNonDeductibleExpenses.DoubleClick
        ' An empty grid gives nothing to load.
        If dgNonDeductibleExpenses.RowCount <= 0 Then Exit Sub

        If gSubCategory <> "" Then
            Dim i As Integer
            For i = 0 To dgNonDeductibleExpenses.RowCount - 1
                ' The first matching row wins. If none matches, sSubCat keeps its earlier value.
                If dgNonDeductibleExpenses.Rows(i).Cells("SubCategoryID").Value = gSubCategory Then
                    sSubCat = dgNonDeductibleExpenses.Rows(i).Cells("SubCategoryID").Value
                    cmbType.SelectedValue = dgNonDeductibleExpenses.Rows(i).Cells(3).Value
                    Exit For
                End If
            Next i
        Else

            sSubCat = dgNonDeductibleExpenses.CurrentRow.Cells(1).Value
            cmbType.SelectedValue = dgNonDeductibleExpenses.CurrentRow.Cells(3).Value
        End If

        If gSubCategory <> "" Then
            pclsQualifyingAndNon.gf_RetrieveRecord(Me, sSubCat, gPeriod, 0, "FormData")
            ' SubClick 0 tells the data-entry tab handler not to load the next period over this
            ' record.
            SubClick = 0
        Else
            sFPeriod = dgNonDeductibleExpenses.CurrentRow.Cells(7).Value
            pclsQualifyingAndNon.gf_RetrieveRecord(Me, sSubCat, sFPeriod, 0, "FormData")
            SubClick = 0
        End If

        If gSubCategory = "" Then
            ' On a cell holding the blank, minus or plus marker, the record is already loaded, but
            ' the filters are not saved and the tab does not switch.
            If dgNonDeductibleExpenses.CurrentCell.Value.Equals(gclsMasterDetails.blank) _
            Or dgNonDeductibleExpenses.CurrentCell.Value.Equals(gclsMasterDetails.minus) Or dgNonDeductibleExpenses.CurrentCell.Value.Equals(gclsMasterDetails.Plus) Then
                Exit Sub
            End If
        Else
            ' The outside request is used up, so the next double-click reads the current row
            ' again.
            cmbPeriod.SelectedValue = gPeriod
            gSubCategory = ""
            gPeriod = ""
        End If

        ' The filters are saved here so that case 0 of the tab handler can restore them on return.
        blnFilterShowAll = chkAllSubCat.Checked
        blnFilterMainCat = chkMainCategory.Checked
        blnFilterPeriod = chkAllPeriod.Checked

        sFilterMainCategoryID = cboMCat.SelectedValue
        sFilterSubCategoryID = cboSCat.SelectedValue
        sFilterPeriodID = cboPeriod.SelectedValue

        ' This raises the Selected event with index 1. Because SubClick is 0, no next period is
        ' loaded, and that handler then sets SubClick back to 1.
        tabQualifyingAndNon.SelectTab("tabpQualifyingAndNon")

        gclsHistoricalAdjPeriod.gf_CheckHistoricalAdjPeriod(Me, cmbPeriod.Text)

        DeleteDirty = 1
        ' Loading the record fired DataTextChanged, which set Dirty; the freshly loaded data
        ' counts as unchanged.
        mblnDirty = clsData.Modified.Clean

    End Sub

#End Region

#Region "Tab Control"
    Private Sub tabQualifyingAndNon_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabQualifyingAndNon.Selected
        If tabQualifyingAndNon.SelectedIndex = 0 And mblnDirty = clsData.Modified.Dirty Then
            SubClick = 0
            tabQualifyingAndNon.SelectTab("tabpQualifyingAndNon")
            mblnDirty = clsData.Modified.Dirty
            Exit Sub
        End If
        ' Programmatic control changes below must not trigger reloads in DataTextChanged.
        mblnInitialize = clsData.FormInitialize.InitializeStart

        Select Case tabQualifyingAndNon.SelectedIndex

            Case 0 'Summary
                pclsQualifyingAndNon.gf_IntializeForm(Me)
                pclsQualifyingAndNon.gf_ClearForm(Me)

                tabQualiDetails.SelectTab("tabAtCost")
                DeleteDirty = 0

                sSubCat = ""
                sFPeriod = ""

                chkAllSubCat.Checked = gAllQualifying
                chkAllSubCat.Checked = blnFilterShowAll
                chkMainCategory.Checked = blnFilterMainCat
                chkAllPeriod.Checked = blnFilterPeriod

                ' A Nothing filter becomes "" so SelectedValue gets a string.
                cboMCat.SelectedValue = If(sFilterMainCategoryID, "")

                ' The sub-category list is rebuilt here because DataTextChanged skips the cboMCat
                ' branch during initialization.
                Dim dsMainData As DataSet = gf_ExecuteDataset( _
                 "Select SubCategoryID, " & _
                 "Description From M_SubCategory Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'" & _
                 " AND CategoryID='" & Replace(cboMCat.SelectedValue & "", "'", "''") & "'" & _
                 "  ORDER BY Description ")

                cboSCat.DropDownStyle = ComboBoxStyle.DropDownList
                cboSCat.DataSource = dsMainData.Tables(0)
                cboSCat.DisplayMember = dsMainData.Tables(0).Columns(1).ToString
                cboSCat.ValueMember = dsMainData.Tables(0).Columns(0).ToString

                cboSCat.SelectedValue = If(sFilterSubCategoryID, "")

                cboPeriod.SelectedValue = sFilterPeriodID
                chkAllPeriod_CheckedChanged(Nothing, Nothing)

                ' Restoring the filters is not an edit.
                mblnDirty = clsData.Modified.Clean

            Case 1 ' Data Entry
                ' When Data Entry is selected other than by a grid double-click, the next period
                ' for the chosen sub-category is loaded. Nothing happens when no sub-category is
                ' selected, but the initialization ends, so a main category chosen next fills the list.
                If SubClick <> 0 Then
                    If cmbSubCat.SelectedValue Is Nothing Then mblnInitialize = clsData.FormInitialize.InitializeEnd : Exit Sub

                    ' The filters are saved before the load, as in the double-click handler.
                    blnFilterShowAll = chkAllSubCat.Checked
                    blnFilterMainCat = chkMainCategory.Checked
                    blnFilterPeriod = chkAllPeriod.Checked

                    sFilterMainCategoryID = cboMCat.SelectedValue
                    sFilterSubCategoryID = cboSCat.SelectedValue
                    sFilterPeriodID = cboPeriod.SelectedValue


                    ' The period is passed empty with "NextPeriod", so the period after the
                    ' sub-category's current one is fetched.
                    pclsQualifyingAndNon.gf_RetrieveRecord(Me, cmbSubCat.SelectedValue, "", SubClick, "FormData", "NextPeriod")
                End If

                ' 1 is the default, so the next plain switch to data entry loads the next period
                ' again.
                SubClick = 1
                mblnDirty = clsData.Modified.Clean

        End Select

        ' Reached by both cases. The early exit at 215 sets the same value before it leaves.
        mblnInitialize = clsData.FormInitialize.InitializeEnd

    End Sub
#End Region

#Region " Calculation "
    ''' <summary>
    ''' The additions are made positive first, then BalCF = HistoricalAdj + BalBF + Additions +
    ''' Transfer − Disposal. Example: 0 + 1000 + (−250 → 250) + 100 − 300 = 1050.
    ''' </summary>
    Private Sub txtQualiACBalCF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualiACAdditions.Validated, txtQualiACDisposal.Validated, txtQualiACHistoricalAdj.Validated
        ' Mono validates every box on close, also those of a tab never shown (still ""): such a box is left alone.
        If sender IsNot Nothing AndAlso Not CType(sender, Control).Visible Then Exit Sub
        If CDbl(txtQualiACAdditions.Text) < 0 Then
            txtQualiACAdditions.Text = CDbl(txtQualiACAdditions.Text) * (-1)
        End If

        txtQualiACBalCF.Text = IIf(txtQualiACHistoricalAdj.Text <> "", CDbl(txtQualiACHistoricalAdj.Text), 0) + _
                               IIf(txtQualiACBalBF.Text <> "", CDbl(txtQualiACBalBF.Text), 0) + _
                               IIf(txtQualiACAdditions.Text <> "", CDbl(txtQualiACAdditions.Text), 0) + _
                               IIf(txtQualiACTransfer.Text <> "", CDbl(txtQualiACTransfer.Text), 0) - _
                               IIf(txtQualiACDisposal.Text <> "", CDbl(txtQualiACDisposal.Text), 0)
    End Sub
    ''' <summary>
    ''' This is the same sign rule and sum for the non-qualifying at-cost boxes.
    ''' </summary>
    Private Sub txtNonQualiACBalCF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNonQualiACAdditions.Validated, txtNonQualiACDisposal.Validated, txtNonQualiACHistoricalAdj.Validated
        If sender IsNot Nothing AndAlso Not CType(sender, Control).Visible Then Exit Sub ' see txtQualiACBalCF_Validated
        If CDbl(txtNonQualiACAdditions.Text) < 0 Then
            txtNonQualiACAdditions.Text = CDbl(txtNonQualiACAdditions.Text) * (-1)
        End If

        txtNonQualiACBalCF.Text = IIf(txtNonQualiACHistoricalAdj.Text <> "", CDbl(txtNonQualiACHistoricalAdj.Text), 0) + _
                               IIf(txtNonQualiACBalBF.Text <> "", CDbl(txtNonQualiACBalBF.Text), 0) + _
                               IIf(txtNonQualiACAdditions.Text <> "", CDbl(txtNonQualiACAdditions.Text), 0) + _
                               IIf(txtNonQualiACTransfer.Text <> "", CDbl(txtNonQualiACTransfer.Text), 0) - _
                               IIf(txtNonQualiACDisposal.Text <> "", CDbl(txtNonQualiACDisposal.Text), 0)
    End Sub
    ''' <summary>
    ''' This is the same sign rule and sum for the qualifying depreciation boxes.
    ''' </summary>
    Private Sub txtQualiDepBalCF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualiDepHistoricalAdj.Validated, txtQualiDepAdditions.Validated, txtQualiDepDisposal.Validated
        If sender IsNot Nothing AndAlso Not CType(sender, Control).Visible Then Exit Sub ' see txtQualiACBalCF_Validated
        If CDbl(txtQualiDepAdditions.Text) < 0 Then
            txtQualiDepAdditions.Text = CDbl(txtQualiDepAdditions.Text) * (-1)
        End If

        txtQualiDepBalCF.Text = IIf(txtQualiDepHistoricalAdj.Text <> "", CDbl(txtQualiDepHistoricalAdj.Text), 0) + _
                                IIf(txtQualiDepBalBF.Text <> "", CDbl(txtQualiDepBalBF.Text), 0) + _
                                IIf(txtQualiDepAdditions.Text <> "", CDbl(txtQualiDepAdditions.Text), 0) + _
                                IIf(txtQualiDepTransfer.Text <> "", CDbl(txtQualiDepTransfer.Text), 0) - _
                                IIf(txtQualiDepDisposal.Text <> "", CDbl(txtQualiDepDisposal.Text), 0)
    End Sub
    ''' <summary>
    ''' This is the same sign rule and sum for the non-qualifying depreciation boxes.
    ''' </summary>
    Private Sub txtNonQualiDepBalCF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNonQualiDepHistoricalAdj.Validated, txtNonQualiDepAdditions.Validated, txtNonQualiDepDisposal.Validated
        If sender IsNot Nothing AndAlso Not CType(sender, Control).Visible Then Exit Sub ' see txtQualiACBalCF_Validated
        If CDbl(txtNonQualiDepAdditions.Text) < 0 Then
            txtNonQualiDepAdditions.Text = CDbl(txtNonQualiDepAdditions.Text) * (-1)
        End If

        txtNonQualiDepBalCF.Text = IIf(txtNonQualiDepHistoricalAdj.Text <> "", CDbl(txtNonQualiDepHistoricalAdj.Text), 0) + _
                                   IIf(txtNonQualiDepBalBF.Text <> "", CDbl(txtNonQualiDepBalBF.Text), 0) + _
                                   IIf(txtNonQualiDepAdditions.Text <> "", CDbl(txtNonQualiDepAdditions.Text), 0) + _
                                   IIf(txtNonQualiDepTransfer.Text <> "", CDbl(txtNonQualiDepTransfer.Text), 0) - _
                                   IIf(txtNonQualiDepDisposal.Text <> "", CDbl(txtNonQualiDepDisposal.Text), 0)

    End Sub
#End Region

#Region "Leave Tab"
    Private Sub tabpQualifyingAndNon_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpQualifyingAndNon.Leave
        ' Closing the form is handled by the close button path, so no prompt is shown here.
        If CloseToolStripButton.Pressed = True Then Exit Sub

        ' Yes saves through the toolbar Save path. Cancel leaves mblnDirty as Dirty, which makes
        ' tabQualifyingAndNon_Selected switch back to data entry. Any other answer discards the
        ' edits by marking the form clean.
        Dim lCloseForm As DialogResult = gf_CloseForm(mblnDirty)
        If lCloseForm = DialogResult.Yes Then
            ToolBar_Click(SaveToolStripButton, e)
        ElseIf lCloseForm = DialogResult.Cancel Then
            Exit Sub
        End If
        ' Asked once: the next Leave (Mono raises a second one for the focus) and Close find nothing changed.
        mblnDirty = clsData.Modified.Clean
    End Sub
#End Region

End Class
