' Option Strict Off lets Double results be assigned straight to TextBox.Text and read back with
' CDbl or IsDBNumberNull. The percentage button computes depreciation on additions for the
' selected subcategory's qualifying and non-qualifying columns. It reads the subcategory
' threshold, opens the M_Percent dialog, and builds a base from the balance, additions and
' disposal text boxes under the global gDepAsset and gDepDisposal flags. It then caps each result
' so depreciation never goes past the balance less depreciation already taken. Three check box
' handlers share one rule that picks summary tab 1 to 6 from the all-subcategory, main-category
' and all-period flags.
Option Strict Off
Option Explicit On

Partial Public Class M_QualifyingAndNon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only if the user group may process "SingleSetupTranx" and a subcategory is selected. It
    ''' writes its results into txtQualiDepAdditions and txtNonQualiDepAdditions.
    ''' </summary>
    Private Sub btnQualiPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQualiPercent.Click
        'ADDED AS ON 20 JUNE 2007
        If clsData.gf_ValidateAllowProcessForm("SingleSetupTranx", clsData.UserGroupId) = False Then Exit Sub
        If cmbSubCat.SelectedValue Is Nothing Then Exit Sub

        Dim pintMinimumNetBookValueRestrictionType As Integer
        Dim curPerBook As Boolean
        Dim curPercentage, curNumerator, curDenominator As Double
        Dim curMinimumNetBookValueRestrictionValue As Double
        Dim pcurQualiBalCF, pcurNonQualiBalCF, pcurEligibleBase As Double
        Dim pfrmPercent As M_Percent
        Dim pblnEnabled As Boolean
        pcurQualiBalCF = 0
        pcurNonQualiBalCF = 0

        'added as on 19 Sept 2007
        pclsComputationDepreciation.RetrieveSubCategoryThreshold(cmbSubCat.SelectedValue, curPerBook, curMinimumNetBookValueRestrictionValue, curNumerator, curPercentage, curDenominator)

        ' Percent dialog mode is enabled only when the stored numerator is positive.
        If clsExtended.IsDBNumberNull(curNumerator) > 0 Then
            pblnEnabled = True
        Else : pblnEnabled = False
        End If
        ' The threshold values and the global gDepValue1 and gDepValue2 seed the dialog, which
        ' returns the values actually used below.
        pfrmPercent = New M_Percent(pblnEnabled, curNumerator, curPercentage, curDenominator, gDepValue1, gDepValue2)
        pfrmPercent.ShowDialog()

        ' Nothing is computed unless the dialog's compute button was clicked. The dialog is still
        ' disposed at the end either way.
        If pfrmPercent.bComputeClick = True Then

            ' Per-book subcategory: both columns are pooled. The pool minus the minimum net book
            ' value goes to non-qualifying, and qualifying gets exactly that minimum. Example:
            ' quali 1000, nonquali 500, minimum 300, asset true and disposal false gives nonquali
            ' 1200 and quali 300.
            If curPerBook = True Then
                'ADDED AS ON 15 NOV 2007
                If gDepAsset = True And gDepDisposal = False Then
                    ' In the four flag cases, gDepAsset False takes additions out of the base and
                    ' gDepDisposal True adds disposals back in. The same pattern repeats in the
                    ' non-per-book branch.
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) + clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) - curMinimumNetBookValueRestrictionValue
                ElseIf gDepDisposal = True And gDepAsset = True Then
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) + clsExtended.IsDBNumberNull(Me.txtQualiACDisposal.Text) + (clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) + clsExtended.IsDBNumberNull(Me.txtNonQualiACDisposal.Text)) - curMinimumNetBookValueRestrictionValue
                ElseIf gDepDisposal = True And gDepAsset = False Then
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtQualiACAdditions.Text) + clsExtended.IsDBNumberNull(Me.txtQualiACDisposal.Text) + (clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtNonQualiACAdditions.Text) + clsExtended.IsDBNumberNull(Me.txtNonQualiACDisposal.Text)) - curMinimumNetBookValueRestrictionValue
                ElseIf gDepDisposal = False And gDepAsset = False Then
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtQualiACAdditions.Text) + (clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtNonQualiACAdditions.Text)) - curMinimumNetBookValueRestrictionValue
                End If
                ' A minimum larger than the pooled balance would make the non-qualifying base
                ' negative, so it is floored at zero.
                If pcurNonQualiBalCF < 0 Then
                    pcurNonQualiBalCF = 0
                End If

                pcurQualiBalCF = curMinimumNetBookValueRestrictionValue
            Else

                'ADDED AS ON 15 NOV 2007
                If gDepAsset = True And gDepDisposal = False Then
                    ' Not per-book: each column keeps its own base, adjusted by the same flag
                    ' rules.
                    pcurQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text)
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text)
                ElseIf gDepDisposal = True And gDepAsset = True Then
                    pcurQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) + clsExtended.IsDBNumberNull(Me.txtQualiACDisposal.Text)
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) + clsExtended.IsDBNumberNull(Me.txtNonQualiACDisposal.Text)
                ElseIf gDepDisposal = True And gDepAsset = False Then
                    pcurQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtQualiACAdditions.Text) + clsExtended.IsDBNumberNull(Me.txtQualiACDisposal.Text)
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtNonQualiACAdditions.Text) + clsExtended.IsDBNumberNull(Me.txtNonQualiACDisposal.Text)
                ElseIf gDepDisposal = False And gDepAsset = False Then
                    pcurQualiBalCF = clsExtended.IsDBNumberNull(Me.txtQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtQualiACAdditions.Text)
                    pcurNonQualiBalCF = clsExtended.IsDBNumberNull(Me.txtNonQualiACBalCF.Text) - clsExtended.IsDBNumberNull(Me.txtNonQualiACAdditions.Text)
                End If

            End If

            'end add
            pclsComputationDepreciation.retrieveMinimumNetBookValueRestrictionType(cmbSubCat.SelectedValue, pintMinimumNetBookValueRestrictionType, pcurEligibleBase)

            ' Percentage mode: base × percent/100 × DepValue1/DepValue2. Example: base 1000, 20
            ' percent, 6/12 gives 100.
            If pfrmPercent.blnUsePercentage = True Then
                txtQualiDepAdditions.Text = pcurQualiBalCF * (clsExtended.IsDBNumberNull(pfrmPercent.nPercent) / 100) * (clsExtended.IsDBNumberNull(pfrmPercent.nDepValue1) / clsExtended.IsDBNumberNull(pfrmPercent.nDepValue2))
                txtNonQualiDepAdditions.Text = pcurNonQualiBalCF * (clsExtended.IsDBNumberNull(pfrmPercent.nPercent) / 100) * (clsExtended.IsDBNumberNull(pfrmPercent.nDepValue1) / clsExtended.IsDBNumberNull(pfrmPercent.nDepValue2))
            Else
                ' Fraction mode uses denominator divided by numerator in that order. Example: base
                ' 1000, nDenominator 1, nNumerator 5, ratio 1 gives 200.
                txtQualiDepAdditions.Text = pcurQualiBalCF * (clsExtended.IsDBNumberNull(pfrmPercent.nDenominator) / clsExtended.IsDBNumberNull(pfrmPercent.nNumerator)) * (clsExtended.IsDBNumberNull(pfrmPercent.nDepValue1) / clsExtended.IsDBNumberNull(pfrmPercent.nDepValue2))
                txtNonQualiDepAdditions.Text = pcurNonQualiBalCF * (clsExtended.IsDBNumberNull(pfrmPercent.nDenominator) / clsExtended.IsDBNumberNull(pfrmPercent.nNumerator)) * (clsExtended.IsDBNumberNull(pfrmPercent.nDepValue1) / clsExtended.IsDBNumberNull(pfrmPercent.nDepValue2))
            End If

            ' For non-yearly transactions the amount is spread over the periods. Example:
            ' retrieveMaxPeriod 12 turns 1200 into 100.
            If gTransactionYearType <> "YEAR" Then
                'ADDED AS ON 15 NOV 2007
                txtQualiDepAdditions.Text = CDbl(txtQualiDepAdditions.Text) * (1 / CInt(clsExtended.retrieveMaxPeriod("")))
                txtNonQualiDepAdditions.Text = CDbl(txtNonQualiDepAdditions.Text) * (1 / CInt(clsExtended.retrieveMaxPeriod("")))
            End If
            ' pcurQualiBalCF is reused from here on to hold depreciation already taken, not the
            ' base.
            pcurQualiBalCF = 0
            ' Depreciation already taken is historical adjustment plus balance brought forward
            ' plus transfer minus disposal. Blank boxes count as 0.
            pcurQualiBalCF = If(Me.txtQualiDepHistoricalAdj.Text <> "", CDbl(Me.txtQualiDepHistoricalAdj.Text), 0) + If(Me.txtQualiDepBalBF.Text <> "", CDbl(Me.txtQualiDepBalBF.Text), 0) + If(Me.txtQualiDepTransfer.Text <> "", CDbl(Me.txtQualiDepTransfer.Text), 0) - If(Me.txtQualiDepDisposal.Text <> "", CDbl(Me.txtQualiDepDisposal.Text), 0)
            ' Restriction type 1 also keeps the eligible base back on the qualifying side. Type 2
            ' does the same for non-qualifying below, and any other type reserves nothing.
            ' Example: balance 1000, taken 700, eligible base 100 gives a cap of 200, so a
            ' computed 250 becomes 200.
            If pintMinimumNetBookValueRestrictionType = 1 Then
                If clsExtended.IsDBNumberNull(txtQualiDepAdditions.Text) > clsExtended.IsDBNumberNull(txtQualiACBalCF.Text) - pcurQualiBalCF - pcurEligibleBase Then
                    txtQualiDepAdditions.Text = clsExtended.IsDBNumberNull(txtQualiACBalCF.Text) - pcurQualiBalCF - pcurEligibleBase

                    'ADDED AS ON 15 NOV 2007
                    If clsExtended.IsDBNumberNull(txtQualiDepAdditions.Text) < 0 Then
                        ' If the cap itself is negative, the addition is set to 0 instead.
                        txtQualiDepAdditions.Text = 0
                    End If
                End If
            Else

                ' No eligible base is reserved here. The cap is the balance carried forward minus
                ' depreciation already taken.
                If clsExtended.IsDBNumberNull(txtQualiDepAdditions.Text) > clsExtended.IsDBNumberNull(txtQualiACBalCF.Text) - pcurQualiBalCF Then
                    txtQualiDepAdditions.Text = clsExtended.IsDBNumberNull(txtQualiACBalCF.Text) - pcurQualiBalCF

                    'ADDED AS ON 15 NOV 2007
                    If clsExtended.IsDBNumberNull(txtQualiDepAdditions.Text) < 0 Then
                        txtQualiDepAdditions.Text = 0
                    End If
                End If
            End If
            ' Same reuse for the non-qualifying column: it now holds non-qualifying depreciation
            ' already taken.
            pcurNonQualiBalCF = 0
            pcurNonQualiBalCF = If(Me.txtNonQualiDepHistoricalAdj.Text <> "", CDbl(Me.txtNonQualiDepHistoricalAdj.Text), 0) + If(Me.txtNonQualiDepBalBF.Text <> "", CDbl(Me.txtNonQualiDepBalBF.Text), 0) + If(Me.txtNonQualiDepTransfer.Text <> "", CDbl(Me.txtNonQualiDepTransfer.Text), 0) - If(Me.txtNonQualiDepDisposal.Text <> "", CDbl(Me.txtNonQualiDepDisposal.Text), 0)
            ' Type 2 reserves the eligible base on the non-qualifying side only.
            If pintMinimumNetBookValueRestrictionType = 2 Then
                If clsExtended.IsDBNumberNull(txtNonQualiDepAdditions.Text) > clsExtended.IsDBNumberNull(txtNonQualiACBalCF.Text) - pcurNonQualiBalCF - pcurEligibleBase Then
                    txtNonQualiDepAdditions.Text = clsExtended.IsDBNumberNull(txtNonQualiACBalCF.Text) - pcurNonQualiBalCF - pcurEligibleBase
                    'ADDED AS ON 15 NOV 2007
                    If clsExtended.IsDBNumberNull(txtNonQualiDepAdditions.Text) < 0 Then
                        txtNonQualiDepAdditions.Text = 0
                    End If
                End If
            Else
                ' Without a matching restriction type, only the balance less depreciation already
                ' taken limits the amount.
                If clsExtended.IsDBNumberNull(txtNonQualiDepAdditions.Text) > clsExtended.IsDBNumberNull(txtNonQualiACBalCF.Text) - pcurNonQualiBalCF Then
                    txtNonQualiDepAdditions.Text = clsExtended.IsDBNumberNull(txtNonQualiACBalCF.Text) - pcurNonQualiBalCF
                    'ADDED AS ON 15 NOV 2007
                    If clsExtended.IsDBNumberNull(txtNonQualiDepAdditions.Text) < 0 Then
                        txtNonQualiDepAdditions.Text = 0
                    End If
                End If
            End If
            ' Formatting is done only after all the numeric comparisons, which read these text
            ' boxes back as numbers.
            txtQualiDepAdditions.Text = clsExtended.FormatNumber(txtQualiDepAdditions.Text, False)
            txtNonQualiDepAdditions.Text = clsExtended.FormatNumber(txtNonQualiDepAdditions.Text, False)
            ' The BalCF Validated handlers are called directly with Nothing arguments, so they run
            ' on the new additions without any focus change.
            Call txtQualiDepBalCF_Validated(Nothing, Nothing)
            Call txtNonQualiDepBalCF_Validated(Nothing, Nothing)
        End If
        ' The dialog was shown modally, so it is disposed here explicitly on both the computed and
        ' cancelled paths.
        pfrmPercent.Dispose()
    End Sub

    ''' <summary>
    ''' Tab rule shared by the three handlers: all-subcategory picks 1 or 2, main-category picks 3
    ''' or 4, and neither picks 5 or 6. The higher number is used when all periods is checked.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSubCat.CheckedChanged
        ' Checking all subcategories locks out main-category selection and both category combos,
        ' so the two scope checks cannot both be set from the UI.
        If chkAllSubCat.Checked = True Then
            chkMainCategory.Enabled = False
            Me.cboMCat.Enabled = False
            Me.cboSCat.Enabled = False
            If chkAllPeriod.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 2)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 1)
            End If
        Else
            chkMainCategory.Enabled = True
            Me.cboMCat.Enabled = True
            Me.cboSCat.Enabled = True
            If chkAllPeriod.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 6)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 5)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Main-category scope disables the all-subcategory check and the subcategory combo but leaves
    ''' cboMCat usable for choosing the category.
    ''' </summary>
    Private Sub chkMainCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMainCategory.CheckedChanged
        If Me.chkMainCategory.Checked = True Then
            Me.chkAllSubCat.Enabled = False
            Me.cboSCat.Enabled = False
            If chkAllPeriod.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 4)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 3)
            End If
        Else
            Me.chkAllSubCat.Enabled = True
            Me.cboSCat.Enabled = True
            If chkAllPeriod.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 6)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 5)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The period combo is only toggled for non-yearly transaction types. Yearly mode leaves its
    ''' enabled state untouched.
    ''' </summary>
    Private Sub chkAllPeriod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllPeriod.CheckedChanged
        If chkAllPeriod.Checked = True Then
            If gTransactionYearType <> "YEAR" Then
                Me.cboPeriod.Enabled = False
            End If
            ' All-subcategory is tested first, so it wins if both scope checks are somehow set.
            If chkAllSubCat.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 2)
            ElseIf chkMainCategory.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 4)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 6)
            End If
        Else
            If gTransactionYearType <> "YEAR" Then
                Me.cboPeriod.Enabled = True
            End If
            If chkAllSubCat.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 1)
            ElseIf chkMainCategory.Checked = True Then
                pclsQualifyingAndNon.SummarySelectTab(Me, 3)
            Else
                pclsQualifyingAndNon.SummarySelectTab(Me, 5)
            End If
        End If
    End Sub

End Class
