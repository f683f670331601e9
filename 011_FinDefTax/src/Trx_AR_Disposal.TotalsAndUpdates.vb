Imports System.Security.Permissions
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Threading

Partial Public Class Trx_AR_Disposal
    Inherits FinDefTax.bsForm

#Region "subs/functions"

    ''' <summary>
    ''' Fill order matters: each later figure is read back from the text boxes written just above
    ''' it. So the net carrying amounts must be set before the gains or losses, and the capital
    ''' allowance must be set before the clawback step.
    ''' </summary>
    Private Sub ps_ComputeTotal()

        txtDisposalProceedTotal.Text = FormatNumber(IsDBNumberNull(txtDisposalProceedQualifying.Text) + IsDBNumberNull(txtDisposalProceedNonQualifying.Text))
        txtCostTotal.Text = FormatNumber(IsDBNumberNull(txtCostQualifying.Text) + IsDBNumberNull(txtCostNonQualifying.Text))
        txtADTotal.Text = FormatNumber(IsDBNumberNull(txtADQualifying.Text) + IsDBNumberNull(txtADNonQualifying.Text))
        ' Net carrying amount is cost less accumulated depreciation. For example, cost 10,000 less
        ' depreciation 4,000 gives 6,000.
        txtNetCarryAmountQualifying.Text = FormatNumber(IsDBNumberNull(txtCostQualifying.Text) - IsDBNumberNull(txtADQualifying.Text))
        txtNetCarryAmountNonQualifying.Text = FormatNumber(IsDBNumberNull(txtCostNonQualifying.Text) - IsDBNumberNull(txtADNonQualifying.Text))
        txtNetCarryAmountTotal.Text = FormatNumber(IsDBNumberNull(txtNetCarryAmountQualifying.Text) + IsDBNumberNull(txtNetCarryAmountNonQualifying.Text))

        ' Gain or loss is proceeds less net carrying amount. Proceeds of 7,500 against 6,000 give
        ' a gain of 1,500, and a negative result is a loss.
        txtGainLossDispQualifying.Text = FormatNumber(IsDBNumberNull(txtDisposalProceedQualifying.Text) - IsDBNumberNull(txtNetCarryAmountQualifying.Text))
        txtGainLossDispNonQualifying.Text = FormatNumber(IsDBNumberNull(txtDisposalProceedNonQualifying.Text) - IsDBNumberNull(txtNetCarryAmountNonQualifying.Text))

        txtGainLossDispTotal.Text = FormatNumber(IsDBNumberNull(txtGainLossDispQualifying.Text) + IsDBNumberNull(txtGainLossDispNonQualifying.Text))

        If sTypeOFFinance = "FINTYPE2" Then
            ' Allowance claimed is qualifying cost less TWDV less notional allowance, for example
            ' 10,000 - 3,000 - 1,000 = 6,000. It has to be written before ps_ComputeTotalClawBack,
            ' which reads this box.
            txtCapitalAllowanceClaimed.Text = FormatNumber(IsDBNumberNull(txtCostQualifying.Text) - IsDBNumberNull(txtTWDV.Text) - IsDBNumberNull(txtNotionalAllowance.Text))
            ps_ComputeTotalClawBack()
        End If

        If sTypeOFFinance = "FINTYPE3" Then
            txtFLCALessNetCarry.Text = FormatNumber(IsDBNumberNull(txtFLCreditor.Text) - IsDBNumberNull(txtNetCarryAmountQualifying.Text))
        End If

    End Sub

    ''' <summary>
    ''' Works out the balancing figure. It is capped above at the allowance claimed, but there is no
    ''' lower limit, so a negative difference is kept as it stands.
    ''' </summary>
    Private Sub ps_ComputeTotalClawBack()
        Dim ldbTempTotal As Double = 0.0

        ' When clawback is ticked, the whole allowance claimed is taken, whatever the proceeds
        ' are.
        If chkClawback.Checked = True Then
            txtBABC.Text = FormatNumber(IsDBNumberNull(txtCapitalAllowanceClaimed.Text))
        Else
            ' Proceeds less TWDV. For example, 7,500 - 3,000 = 4,500, which stays as it is against
            ' a claimed 6,000.
            ldbTempTotal = IsDBNumberNull(txtDisposalProceedQualifying.Text) - IsDBNumberNull(txtTWDV.Text)
            txtBABC.Text = FormatNumber(ldbTempTotal)

            ' The cap compares the formatted text on both sides, so display rounding applies. With
            ' proceeds of 12,000 the difference is 9,000, which is cut back to 6,000.
            If IsDBNumberNull(txtBABC.Text) > IsDBNumberNull(txtCapitalAllowanceClaimed.Text) Then
                txtBABC.Text = FormatNumber(IsDBNumberNull(txtCapitalAllowanceClaimed.Text))
            End If
        End If


    End Sub

#End Region

#Region "Events"

	''' <summary>
	''' Editing remarks marks the record modified and clears any shown validation errors.
	''' </summary>
	Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
		mblnDirty = clsData.Modified.Dirty
		mdiMain.ErrorProvider.Clear()
	End Sub

	''' <summary>
	''' Fetches qualifying cost for the selected asset item and period, then recomputes all derived
	''' figures. Nothing at all runs unless the batch-process security check passes.
	''' </summary>
	Private Sub btnQualiCostUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQualiCostUpdate.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				' The progress indicator runs on its own thread. The fetch below runs on the UI
				' thread and would otherwise freeze any animation.
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				' As a background thread it will not keep the process alive once the form's
				' application exits.
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)

				Try
					'Change the dirty flag
					mblnDirty = clsData.Modified.Dirty
					mdiMain.ErrorProvider.Clear()

					Dim ldbTempTotal As Double = 0
					' The box receives whatever ldbTempTotal holds after this call, starting from
					' 0.
					.ps_retrieveQualiCostAmt(cboAssetItem.Text("Fin_AR_Item_Code"), cboPeriod.Text, sTypeOFFinance, ldbTempTotal)
					' The flag is raised only for the single write into the box and is lowered
					' before the totals are recomputed. Keep the write between the two changes.
					blnFormLoad = True

					txtCostQualifying.Text = FormatNumber(ldbTempTotal)

					blnFormLoad = False

					ps_ComputeTotal()

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

	''' <summary>
	''' Same flow as the qualifying cost update, but for non-qualifying cost.
	''' </summary>
	Private Sub btnNonQualiCostUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNonQualiCostUpdate.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)

				Try
					'Change the dirty flag
					mblnDirty = clsData.Modified.Dirty
					mdiMain.ErrorProvider.Clear()

					Dim ldbTempTotal As Double = 0
					.ps_retrieveNonQualiCostAmt(cboAssetItem.Text("Fin_AR_Item_Code"), cboPeriod.Text, sTypeOFFinance, ldbTempTotal)
					blnFormLoad = True

					txtCostNonQualifying.Text = FormatNumber(ldbTempTotal)

					blnFormLoad = False

					ps_ComputeTotal()

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

	''' <summary>
	''' Same flow, for qualifying accumulated depreciation.
	''' </summary>
	Private Sub btnQualiADUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQualiADUpdate.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)

				Try
					'Change the dirty flag
					mblnDirty = clsData.Modified.Dirty
					mdiMain.ErrorProvider.Clear()

					Dim ldbTempTotal As Double = 0
					.ps_retrieveQualiADAmt(cboAssetItem.Text("Fin_AR_Item_Code"), cboPeriod.Text, sTypeOFFinance, ldbTempTotal)
					blnFormLoad = True

					txtADQualifying.Text = FormatNumber(ldbTempTotal)

					blnFormLoad = False

					ps_ComputeTotal()

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

	''' <summary>
	''' Same flow, for non-qualifying accumulated depreciation.
	''' </summary>
	Private Sub btnNonQualiADUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNonQualiADUpdate.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)

				Try
					'Change the dirty flag
					mblnDirty = clsData.Modified.Dirty
					mdiMain.ErrorProvider.Clear()

					Dim ldbTempTotal As Double = 0
					.ps_retrieveNonQualiADAmt(cboAssetItem.Text("Fin_AR_Item_Code"), cboPeriod.Text, sTypeOFFinance, ldbTempTotal)
					blnFormLoad = True

					txtADNonQualifying.Text = FormatNumber(ldbTempTotal)

					blnFormLoad = False

					ps_ComputeTotal()

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

	''' <summary>
	''' TWDV is fetched only for FINTYPE2. For any other type this button only shows and then stops
	''' the progress indicator, leaving the figures unchanged.
	''' </summary>
	Private Sub btnQualiTWDVUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQualiTWDVUpdate.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)
				Dim ldbTempTotal As Double
				Dim ldbBalanceAmt As Double

				Try
					If sTypeOFFinance = "FINTYPE2" Then
						'Change the dirty flag
						mblnDirty = clsData.Modified.Dirty
						mdiMain.ErrorProvider.Clear()

						' The lookup keys are the CA item code and the FiscalMonth column of the
						' period. The cost and depreciation fetches use the asset item code and
						' the period text instead.
						.ps_RetrieveValidatedCAAmt( _
											cboCAItem.Text("Fin_AR_CAItem_Code"), _
											cboPeriod.Text("FiscalMonth"), _
											ldbTempTotal, _
											ldbBalanceAmt)

						blnFormLoad = True

						txtTWDV.Text = FormatNumber(ldbTempTotal)

						blnFormLoad = False

						ps_ComputeTotal()

					End If

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

	''' <summary>
	''' Fetches all four cost and depreciation amounts, plus TWDV for FINTYPE2, and then recomputes
	''' once. If any fetch throws, none of the boxes is written.
	''' </summary>
	Private Sub btnRetrieveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetrieveAll.Click
		With pclsTrxARDisposal
			If .gf_ValidateBatchProcessUserSecurities Then

				'Bring the form to the front and refresh it
				Me.BringToFront()
				Me.Refresh()

				'Instantiate and define a new thread
				Dim clsThread As System.Threading.Thread = Nothing
				clsThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

				'Set the cursor to the wait cursor
				Me.Cursor = Cursors.WaitCursor

				'Start the processbar
				clsThread.Priority = ThreadPriority.Highest
				clsThread.IsBackground = True
				clsThread.Start()
				WaitForProcessBar(clsThread)
				Dim dblTempTotal2 As Double
				Dim dblTempTotal As Double
				Dim dblTempTotal1 As Double
				Dim dblTempTotal3 As Double
				Dim strTempTotalSelection As String
				Dim ldbTempTotal As Double
				Dim ldbBalanceAmt As Double

				Try
					'Change the dirty flag
					mblnDirty = clsData.Modified.Dirty
					mdiMain.ErrorProvider.Clear()
					dblTempTotal3 = 0.0
					dblTempTotal = 0.0
					dblTempTotal1 = 0.0
					dblTempTotal2 = 0.0
					' The variable mapping is: dblTempTotal3 is qualifying cost, dblTempTotal is
					' non-qualifying cost, dblTempTotal1 is qualifying depreciation and
					' dblTempTotal2 is non-qualifying depreciation.
					strTempTotalSelection = cboAssetItem.Text("Fin_AR_Item_Code")
					.ps_retrieveQualiCostAmt(strTempTotalSelection, cboPeriod.Text, sTypeOFFinance, dblTempTotal3)
					.ps_retrieveNonQualiCostAmt(strTempTotalSelection, cboPeriod.Text, sTypeOFFinance, dblTempTotal)
					.ps_retrieveQualiADAmt(strTempTotalSelection, cboPeriod.Text, sTypeOFFinance, dblTempTotal1)
					.ps_retrieveNonQualiADAmt(strTempTotalSelection, cboPeriod.Text, sTypeOFFinance, dblTempTotal2)
					blnFormLoad = True

					txtCostQualifying.Text = FormatNumber(dblTempTotal3)
					txtCostNonQualifying.Text = FormatNumber(dblTempTotal)
					txtADQualifying.Text = FormatNumber(dblTempTotal1)
					txtADNonQualifying.Text = FormatNumber(dblTempTotal2)
					blnFormLoad = False

					' TWDV must be written before ps_ComputeTotal, because the FINTYPE2 allowance
					' and clawback read it.
					If sTypeOFFinance = "FINTYPE2" Then
						.ps_RetrieveValidatedCAAmt( _
											cboCAItem.Text("Fin_AR_CAItem_Code"), _
											cboPeriod.Text("FiscalMonth"), _
											ldbTempTotal, _
											ldbBalanceAmt)

						blnFormLoad = True

						txtTWDV.Text = FormatNumber(ldbTempTotal)

						blnFormLoad = False

					End If
					' This is called once, after every box is filled, so no figure is derived from
					' a half-updated set of inputs.
					ps_ComputeTotal()

					Application.DoEvents()
					Me.BringToFront()
					'Activate the screen to place it on front
					Me.Activate()

					'Sleep one second before making visible
					Thread.Sleep(1000)

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()


				Catch ex As Exception
					'Reset the abort and sleep
					If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
					Thread.Sleep(1000)

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()

				Finally
					'Set the curor to default value
					Me.Cursor = Cursors.Default
					Application.DoEvents()

					'Set the loadingcircle active to false
					AnimatedSplashFrom.LoadingCircle1.Active = False

					'Enable and refresh the screen
					Me.Enabled = True
					Me.BringToFront()
					Me.Refresh()
				End Try
			End If
		End With
	End Sub

#End Region


End Class
