''' <summary>
''' A dialog for choosing how a value is split: either by a percentage, or by a numerator over a
''' denominator, along with two dependent values. The constructor copies the arguments into public
''' fields and text boxes. The radio-button handler switches which boxes can be edited. Compute
''' checks the input, writes it back into the same public fields, sets bComputeClick and closes the
''' form. The caller gets the results from these fields, not from the ByRef arguments, which are
''' only read.
''' </summary>
Public Class M_AR_Percent
    Public nPercent As Double
    Public blnUsePercentage As Boolean
    Public nDenominator As Double
    Public nNumerator As Double
    Public nDepValue1 As Double
    Public nDepValue2 As Double
    ''' <summary>
    ''' Stays False unless Compute passes every check, so the caller can tell a confirmed dialog
    ''' from one that was simply closed.
    ''' </summary>
    Public bComputeClick As Boolean

    Public Sub New(ByRef objUsePercentage As Boolean, _
                ByRef objPercent As Double, _
                ByRef objDenominator As Double, _
                ByRef objNumerator As Double, _
                ByRef objDepValue1 As Double, _
                ByRef objDepValue2 As Double)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        blnUsePercentage = objUsePercentage
        nPercent = objPercent
        nDenominator = objDenominator
        nNumerator = objNumerator
        nDepValue1 = objDepValue1
        nDepValue2 = objDepValue2
        ' Setting Checked can fire the CheckedChanged handler, which zeroes the inactive boxes.
        ' The text assignments below run afterwards, so all five boxes end up showing the passed
        ' values, even the disabled ones.
        If blnUsePercentage = True Then
            rbtnPercentage.Checked = True
            rbtnDenominator.Checked = False
        Else
            rbtnPercentage.Checked = False
            rbtnDenominator.Checked = True
        End If
        txtPercent.Text = nPercent
        txtDenominator.Text = nDenominator
        txtNumerator.Text = nNumerator
        txtDepValue1.Text = nDepValue1
        txtDepValue2.Text = nDepValue2
        bComputeClick = False
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. The active mode's boxes are refilled from the stored fields, not
    ''' from unsaved edits. The inactive mode's boxes are set to 0, so after switching to
    ''' percentage, Compute stores 0 for the numerator and denominator.
    ''' </summary>
    Private Sub rbtnDenominator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnPercentage.CheckedChanged, rbtnDenominator.CheckedChanged
        If rbtnDenominator.Checked = True Then
            txtDenominator.Enabled = True
            txtDenominator.Text = nDenominator
            txtNumerator.Enabled = True
            txtNumerator.Text = nNumerator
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
            ' This check runs only in fraction mode. In percentage mode these boxes hold 0 and
            ' would otherwise fail.
            If clsExtended.IsDBNumberNull(txtDenominator.Text) <= 0 Then
                mdiMain.ErrorProvider.SetError(txtDenominator, clsError.resourcesError.GetString("CompanyDivideZero"))
                Exit Sub
            End If
            If clsExtended.IsDBNumberNull(txtNumerator.Text) <= 0 Then
                mdiMain.ErrorProvider.SetError(txtNumerator, clsError.resourcesError.GetString("CompanyDivideZero"))
                Exit Sub
            End If
        End If
        Dim dblPercentCheck As Double
        ' Applies in both modes. Fraction mode shows 0 here, which falls inside the range 0 to 100
        ' and passes.
        If Not Double.TryParse(txtPercent.Text, dblPercentCheck) OrElse dblPercentCheck < 0 Or dblPercentCheck > 100 Then
            mdiMain.ErrorProvider.SetError(txtPercent, clsError.resourcesError.GetString("PercentErr"))
            Exit Sub
        End If
        ' Both dependent values must be positive in either mode. A failure leaves the form open
        ' with the error on that box.
        If clsExtended.IsDBNumberNull(txtDepValue1.Text) <= 0 Then
            mdiMain.ErrorProvider.SetError(txtDepValue1, clsError.resourcesError.GetString("CompanyDivideZero"))
            Exit Sub
        End If
        If clsExtended.IsDBNumberNull(txtDepValue2.Text) <= 0 Then
            mdiMain.ErrorProvider.SetError(txtDepValue2, clsError.resourcesError.GetString("CompanyDivideZero"))
            Exit Sub
        End If
        nPercent = clsExtended.IsDBNumberNull(txtPercent.Text)
        nDenominator = clsExtended.IsDBNumberNull(txtDenominator.Text)
        nNumerator = clsExtended.IsDBNumberNull(txtNumerator.Text)
        nDepValue1 = txtDepValue1.Text
        nDepValue2 = txtDepValue2.Text
        ' The mode returned to the caller is taken from the radio buttons, not from the percentage
        ' value. The percentage mode gives True, even at 0; the fraction mode gives False.
        If rbtnPercentage.Checked = True Then
            blnUsePercentage = True
        Else
            blnUsePercentage = False
        End If
        ' Reached only after every check above has passed.
        bComputeClick = True
        Me.Close()
    End Sub

End Class
