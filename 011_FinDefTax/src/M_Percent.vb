''' <summary>
''' A dialog for editing a percentage, entered either directly or as a numerator over a denominator,
''' together with two dependent values, which it hands back through its public fields. The
''' constructor copies the caller's values into the fields and text boxes. The radio-button handler
''' switches which inputs can be edited. Compute validates the inputs, writes them back into the
''' fields and closes the form. bComputeClick is set True only on that successful path, so a caller
''' reading the fields after the form closes can tell whether they were updated.
''' </summary>
Public Class M_Percent
    Public blnUsePercentage As Boolean
    Public nPercent As Double
    Public nDenominator As Double
    Public nNumerator As Double
    Public nDepValue1 As Double
    Public nDepValue2 As Double
    Public bComputeClick As Boolean
    Public Sub New(ByRef objUsePercentage As Boolean, ByRef objPercent As Double, ByRef objDenominator As Double, ByRef objNumerator As Double, ByRef objDepValue1 As Double, ByRef objDepValue2 As Double)
        Me.InitializeComponent()
        blnUsePercentage = objUsePercentage
        nPercent = objPercent
        nDenominator = objDenominator
        nNumerator = objNumerator
        nDepValue1 = objDepValue1
        nDepValue2 = objDepValue2
        ' Changing Checked can fire the CheckedChanged handler, which zeroes the inactive boxes;
        ' the assignments below then overwrite all five boxes with the passed values.
        If blnUsePercentage = True Then
            rbtnPercentage.Checked = True : rbtnDenominator.Checked = False
        Else
            rbtnPercentage.Checked = False : rbtnDenominator.Checked = True
        End If
        txtPercent.Text = nPercent
        txtDenominator.Text = clsExtended.FormatNumber(nDenominator, False)
        txtNumerator.Text = clsExtended.FormatNumber(nNumerator, False)

        txtDepValue1.Text = nDepValue1
        txtDepValue2.Text = nDepValue2
        bComputeClick = False
    End Sub
    ''' <summary>
    ''' This handler handles both buttons, so one switch fires it twice, but the outcome depends
    ''' only on the final state. Re-enabled boxes reload the stored fields, not earlier edits.
    ''' </summary>
    Private Sub rbtnDenominator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnPercentage.CheckedChanged, rbtnDenominator.CheckedChanged
        If rbtnDenominator.Checked = True Then
            txtDenominator.Enabled = True
            txtDenominator.Text = clsExtended.FormatNumber(nDenominator, False)
            txtNumerator.Enabled = True
            txtNumerator.Text = clsExtended.FormatNumber(nNumerator, False)
            txtPercent.Enabled = False
            txtPercent.Text = 0
        Else
            txtDenominator.Enabled = False
            txtNumerator.Enabled = False
            txtPercent.Enabled = True
            txtPercent.Text = nPercent
            txtDenominator.Text = 0
            txtNumerator.Text = 0
        End If
    End Sub

    Private Sub btnCompute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompute.Click
        If rbtnDenominator.Checked = True Then
            ' Zero or negative values are refused, since they would act as divisors; the form
            ' stays open with the error shown.
            If clsExtended.IsDBNumberNull(txtDenominator.Text) <= 0 Then
                mdiMain.ErrorProvider.SetError(Me.txtDenominator, clsError.resourcesError.GetString("CompanyDivideZero"))
                Exit Sub
            End If
            If clsExtended.IsDBNumberNull(txtNumerator.Text) <= 0 Then
                mdiMain.ErrorProvider.SetError(Me.txtNumerator, clsError.resourcesError.GetString("CompanyDivideZero"))
                Exit Sub
            End If
        End If

        Dim dPercent As Double
        ' In denominator mode the percent box holds 0, so it passes; a value such as 150 fails.
        If Not Double.TryParse(txtPercent.Text, dPercent) OrElse (dPercent < 0) Or (dPercent > 100) Then
            mdiMain.ErrorProvider.SetError(Me.txtPercent, clsError.resourcesError.GetString("PercentErr"))
            Exit Sub
        End If

        If clsExtended.IsDBNumberNull(txtDepValue1.Text) <= 0 Then
            mdiMain.ErrorProvider.SetError(Me.txtDepValue1, clsError.resourcesError.GetString("CompanyDivideZero"))
            Exit Sub
        End If
        If clsExtended.IsDBNumberNull(txtDepValue2.Text) <= 0 Then
            mdiMain.ErrorProvider.SetError(Me.txtDepValue2, clsError.resourcesError.GetString("CompanyDivideZero"))
            Exit Sub
        End If

        nPercent = clsExtended.IsDBNumberNull(txtPercent.Text)
        nDenominator = clsExtended.IsDBNumberNull(txtDenominator.Text)
        nNumerator = clsExtended.IsDBNumberNull(txtNumerator.Text)
        ' CDbl is used here because both values already passed the positive-number checks above.
        nDepValue1 = CDbl(txtDepValue1.Text)
        nDepValue2 = CDbl(txtDepValue2.Text)

        ' The mode comes from the selected radio button, so a percent of 0 still
        ' reports percentage mode.
        If rbtnPercentage.Checked = True Then
            blnUsePercentage = True
        Else
            blnUsePercentage = False
        End If
        bComputeClick = True

        Me.Close()
    End Sub
End Class
