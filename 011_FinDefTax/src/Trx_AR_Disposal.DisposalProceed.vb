' Opens the disposal proceed dialog with the two validated costs and, when Compute was used there,
' splits the entered proceed between the qualifying and non-qualifying proceed fields in
' proportion to qualifying cost over total cost.
Partial Public Class Trx_AR_Disposal
    Inherits bsForm

    Private Sub btnInsertDisposalProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertDisposalProceed.Click
        Try
            Dim blnRetVal As Boolean

            blnRetVal = clsData.gf_ValidateAllowProcessForm("MultiTranx", clsData.UserGroupId)
            If blnRetVal = True Then
                mdiMain.ErrorProvider.Clear()
                With Me.pclsTrxARDisposal
                    ' Stops before the dialog opens if any cost box fails validation; the errors
                    ' go on the shared provider that was cleared just above.
                    If Not .gf_Validate(mdiMain.ErrorProvider, Me.txtCostQualifying, Me.txtCostNonQualifying, Me.txtCostTotal) Then
                        Exit Sub
                    End If
                End With

                '-fianlly pass the cost qualify and cost non qualify and total cost values
                'into the disposal proceed form
                Dim objFrmDisProceed As Trx_AR_DisposalProceed
                objFrmDisProceed = New Trx_AR_DisposalProceed(IsDBNumberNull(Me.txtCostQualifying.Text), IsDBNumberNull(Me.txtCostNonQualifying.Text))
                objFrmDisProceed.ShowDialog()

                '-do computation: distribute the disposal proceed
                ' according to investment cost qualifying/ total cost
                If objFrmDisProceed.bComputeClick = True Then
                    mblnDirty = clsData.Modified.Dirty
                    Dim nDisposalProceedQualify As Double = 0
                    Dim nDisposalProceedNonQualify As Double = 0
                    Dim nDisposalProceedTotal As Double = 0
                    Dim DBTotalCost As Double = 0
                    ' A negative non-qualifying cost makes the divisor the qualifying cost alone,
                    ' so the ratio is 1 and the whole proceed goes to qualifying.
                    If objFrmDisProceed.nCostNonQualifying < 0 Then
                        DBTotalCost = objFrmDisProceed.nCostQualifying
                    Else
                        DBTotalCost = objFrmDisProceed.nTotalCost
                    End If
                    nDisposalProceedQualify = objFrmDisProceed.nDisposalProceed * (objFrmDisProceed.nCostQualifying / DBTotalCost)
                    ' Rounded to whole units, with halves going to even by default; e.g. proceed
                    ' 1000 with costs 100 and 200 gives 1000*100/300 = 333.33, which becomes 333.
                    nDisposalProceedQualify = Math.Round(nDisposalProceedQualify, 0)
                    nDisposalProceedTotal = nDisposalProceedQualify
                    ' Non-qualifying takes the remainder, 1000 - 333 = 667, so the two fields add
                    ' back up to the entered proceed despite the rounding.
                    nDisposalProceedNonQualify = objFrmDisProceed.nDisposalProceed - nDisposalProceedTotal
                    Me.txtDisposalProceedQualifying.Text = clsExtended.FormatNumber(nDisposalProceedTotal, False)
                    Me.txtDisposalProceedNonQualifying.Text = clsExtended.FormatNumber(nDisposalProceedNonQualify, False)
                End If
                ' Sits outside the If so the dialog is disposed whether or not Compute was
                ' clicked, since a form shown with ShowDialog is not disposed on close.
                objFrmDisProceed.Dispose()
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

End Class
