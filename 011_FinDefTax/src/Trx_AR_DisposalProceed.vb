' Modal dialog that shows the caller's qualifying, non-qualifying and summed total costs and asks
' for a disposal proceed. The caller reads the values from its public fields after ShowDialog
' returns.
Option Strict Off
Option Explicit On

Public Class Trx_AR_DisposalProceed

    Public nCostQualifying As Double
    Public nCostNonQualifying As Double
    Public nTotalCost As Double
    Public nDisposalProceed As Double
    ''' <summary>
    ''' Stays False unless Compute accepts a proceed, so closing the dialog any other way tells the
    ''' caller to skip the split.
    ''' </summary>
    Public bComputeClick As Boolean

    Public Sub New(ByRef objCostQualifying As Double, ByRef objCostNonQualifying As Double)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.nCostQualifying = objCostQualifying
        Me.nCostNonQualifying = objCostNonQualifying
        Me.nTotalCost = objCostQualifying + objCostNonQualifying
        Me.txtCostQualifying.Text = clsExtended.FormatNumber(Me.nCostQualifying, False)
        Me.txtCostNonQualifying.Text = clsExtended.FormatNumber(Me.nCostNonQualifying, False)
        Me.txtTotalCost.Text = clsExtended.FormatNumber(Me.nTotalCost, False)
        Me.bComputeClick = False
    End Sub

    Private Sub btnCompute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompute.Click
        ' A proceed that IsDBNumberNull yields as 0 is rejected with an error, and the dialog
        ' stays open.
        If IsDBNumberNull(Me.txtDisposalProceed.Text) = 0 Then
            mdiMain.ErrorProvider.SetError(Me.txtDisposalProceed, clsError.resourcesError.GetString("DisposalProceed"))
        Else
            Me.nDisposalProceed = IsDBNumberNull(Me.txtDisposalProceed.Text)
            Me.bComputeClick = True
            Me.Close()
        End If

    End Sub
End Class
