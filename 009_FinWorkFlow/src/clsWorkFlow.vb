' Drives a category setup workflow form. It loads the company's fiscal periods for the current
' year and validates the entered main and sub category names and qualifying amounts. It then saves
' a new main category, a sub category under it, four qualifying/non-qualifying summary rows and
' four transfer detail rows through stored procedures. gf_SaveRecord runs the creators in a fixed
' order because each later step needs the ID returned by an earlier one. Every database call goes
' through the late-bound clsConnection object, and each insert is preceded by an audit trail row
' from gf_AuditTrialInsert whose failure skips that insert. The remaining methods show, hide or
' lock historical adjustment fields by period and lock flag, and check a user group's view, save
' or process rights.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports FMergeControl
''' <summary>
''' Every method works on the W_WorkFlow form passed in, reading input from its controls and writing
''' derived values and visibility back to them.
''' </summary>
Public Class clsWorkFlow
    ''' <summary>
    ''' Declared as Object, so gf_ExecuteDataset and gf_ExecuteStoredProcedure are bound at run
    ''' time; the plain Object created here has neither, so the caller has to assign a connection
    ''' object providing both before any method here touches the database.
    ''' </summary>
    Public clsConnection = New Object
    ''' <summary>
    ''' Reports exceptions and resource-keyed messages for the creators, the data lock check and the
    ''' access checks; gf_IntializeForm, gf_Validate, gf_SaveRecord and gf_AuditTrialInsert catch
    ''' exceptions without calling it.
    ''' </summary>
    Private gclsError As New clsError
    Public UserName As String
    Public paramSubCatRet As SqlParameter = New SqlParameter("@SubCatRet", SqlDbType.NVarChar, 20)
    ''' <summary>
    ''' Last QANDNONQDataLock value read by gf_CheckHisAdjDataLock; it is kept between calls, so a
    ''' lookup that finds no company row reuses the previous value.
    ''' </summary>
    Private ReadDataLock As String

    '/////////////////////////////////////////////////////////////////////////////////////
    Public Function gf_IntializeForm(ByRef inForm As W_WorkFlow) As Boolean
        ' Loads the company's fiscal months into cmbPeriod and, in YEAR mode, hides the period
        ' picker but still preselects the last month so later saves have a period value.
        Try
            Dim sSQLCmd As String

            ' Loads the error message resources that gf_Validate and the handlers later read by
            ' key.
            clsError.resourcesError.InitializeResources()
            Dim sPeriodDataset As DataSet

            ' Quotes are doubled so a value such as A'B stays inside its literal as A''B. The CAST
            ' orders months numerically, so text months come back 1, 2, ..., 10, 11, 12 rather
            ' than 1, 10, 11, 12, 2.
            sSQLCmd = "Select FiscalMonth From M_Period Where CompanyID ='" & Replace(inForm.gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(inForm.gCurrentYear, "'", "''") & "'Order by CAST(FiscalMonth AS int)"
            sPeriodDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)

            ' DropDownList lets the user pick only listed months, and setting Text further down
            ' selects the matching item.
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList

            inForm.cmbPeriod.DataSource = sPeriodDataset.Tables(0)
            ' The single FiscalMonth column serves as both shown text and SelectedValue, which
            ' CreateQandNQ, CreateTransfer and the audit rows read as the period.
            inForm.cmbPeriod.DisplayMember = sPeriodDataset.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = sPeriodDataset.Tables(0).Columns(0).ToString

            If inForm.gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                ' With periods 1 to 12 loaded this selects 12, so a YEAR company saves against the
                ' last month of the year.
                inForm.cmbPeriod.Text = retrieveMaxPeriod(inForm, inForm.gCurrentYear)
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True

            End If

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Turns btnDisposal into the balancing allowance entry shown after a save; its Name is the
    ''' same text as the resource image it displays.
    ''' </summary>
    Public Sub Disposal(ByRef inForm As W_WorkFlow)
        inForm.btnDisposal.Name = "Trx_BalancingAllowanceCharges"
        inForm.btnDisposal.Text = "Disposal/Written Off (With Computation of Balancing Allowances/Charges)"
        inForm.btnDisposal.TextAlign = ContentAlignment.BottomCenter
        inForm.btnDisposal.Image = My.Resources.Trx_BalancingAllowanceCharges
        inForm.btnDisposal.ImageAlign = ContentAlignment.TopCenter
        inForm.btnDisposal.Font = New Font("Microsoft Sans Serif", 9)
        inForm.btnDisposal.BackColor = Color.Transparent
        ' Places the button above any sibling controls that overlap it.
        inForm.btnDisposal.BringToFront()
    End Sub

    ''' <summary>
    ''' Returns, as text, the highest fiscal month configured for the company in sYear, or in the
    ''' form's current year when sYear is empty.
    ''' </summary>
    Public Function retrieveMaxPeriod(ByRef inForm As W_WorkFlow, Optional ByVal sYear As String = "") As String
        Dim sPeriodDataset As DataSet
        Dim sSQLCmd As String
        Dim sPeriod As String

        If sYear <> "" Then
            ' Casting to int before MAX compares months as numbers: for stored months 1 to 12 the
            ' result is 12, whereas MAX over the text would give 9.
            sSQLCmd = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM M_Period WHERE CompanyID='" & Replace(inForm.gCompanyID, "'", "''") & "' AND FiscalYear='" & Replace(sYear, "'", "''") & "'"
        Else
            sSQLCmd = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM M_Period WHERE CompanyID='" & Replace(inForm.gCompanyID, "'", "''") & "' AND FiscalYear='" & Replace(inForm.gCurrentYear, "'", "''") & "'"
        End If
        sPeriodDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)

        If sPeriodDataset.Tables(0).Rows.Count > 0 Then
            ' The first column of the first row is the MaxMonth value.
            sPeriod = CStr(sPeriodDataset.Tables(0).Rows(0).Item(0))
        Else
            sPeriod = CStr(0)
        End If

        Return sPeriod

    End Function

    ''' <summary>
    ''' Checks one field group chosen by Type and returns False with an ErrorProvider message when a
    ''' rule fails; any other Type value passes unchecked.
    ''' </summary>
    Public Function gf_Validate(ByRef inForm As W_WorkFlow, ByVal Type As String) As Boolean
        Try
            Dim sCMD As String
            Dim sDataset As DataSet
            ' Clearing first removes marks from an earlier validation so only the current failures
            ' show.
            inForm.ErrorProvider.Clear()
            gf_Validate = True

            '######################################################
            '1. Validate Main Category
            If Type = "MainCat" Then
                If inForm.txtMainCat.Text.Trim = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtMainCat, clsError.resourcesError.GetString("MCBlank"))
                    gf_Validate = False
                    ' Stops at the first failure, so a blank field is reported without running the
                    ' duplicate lookup.
                    Exit Function
                End If

                ' Rejects a main category whose description already exists for this company; any
                ' returned row counts as a duplicate.
                sCMD = "SELECT * FROM M_MainCategory WHERE Description= '" & Replace(inForm.txtMainCat.Text, "'", "''") & "' AND CompanyID = '" & Replace(inForm.gCompanyID, "'", "''") & "'"
                sDataset = clsConnection.gf_ExecuteDataset(sCMD)
                If sDataset.Tables(0).Rows.Count > 0 Then

                    inForm.ErrorProvider.SetError(inForm.txtMainCat, clsError.resourcesError.GetString("DuplicateName"))
                    gf_Validate = False
                End If

            ElseIf Type = "SubCat" Then
                ' Sub categories are checked only for blank text; no duplicate lookup is made for
                ' them.
                If inForm.txtSubCat.Text.Trim = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtSubCat, clsError.resourcesError.GetString("SCBlank"))
                    gf_Validate = False
                    Exit Function
                End If
            ElseIf Type = "QandNQ" Then
                ' A qualifying amount is checked against its total only when it is positive.
                ' Example: qualifying AC additions 500 with total 300 fails with Er3; qualifying 0
                ' or blank skips the check.
                If IsDBNumberNull(inForm.txtQA_AC.Text) > 0 Then
                    If IsDBNumberNull(inForm.txtTotalAdd_AC.Text) < IsDBNumberNull(inForm.txtQA_AC.Text) Then
                        inForm.ErrorProvider.SetError(inForm.txtTotalAdd_AC, clsError.resourcesError.GetString("Er3"))
                        gf_Validate = False
                        Exit Function
                    End If
                End If

                ' Same rule for the DEP columns: total 1000 with qualifying 400 passes, and the
                ' remaining 600 becomes the non-qualifying addition in CreateQandNQ.
                If IsDBNumberNull(inForm.txtQA_DEP.Text) > 0 Then
                    If IsDBNumberNull(inForm.txtTotalAdd_DEP.Text) < IsDBNumberNull(inForm.txtQA_DEP.Text) Then
                        inForm.ErrorProvider.SetError(inForm.txtTotalAdd_DEP, clsError.resourcesError.GetString("Er4"))
                        gf_Validate = False
                        Exit Function
                    End If

                End If
            End If
        Catch ex As Exception

        End Try

    End Function
    '############################################################################################
    Public Function gf_SaveRecord(ByRef inForm As W_WorkFlow) As Boolean

        ' Runs the whole save. The order matters because CreateSubCategory needs the main category
        ' ID and the last two steps need the sub category ID, each handed on through a ByRef
        ' integer.
        Try
            Dim iMainCatReturn, iSubCatReturn As Integer

            ' Four increments of 5 fill this maximum of 20 exactly as the steps finish.
            inForm.ProgressBarSetup.Maximum = 20

            ' Logs the save as a whole before any insert; if this audit call fails nothing is
            ' created.
            If Not gf_AuditTrialInsert(inForm, inForm.Name, "", "", "", "", "", "", inForm.txtMainCat.Text, "", inForm.txtSubCat.Text, inForm.gCurrentYear, inForm.cmbPeriod.SelectedValue, "", "Insert") Then
                Exit Function
            End If
                inForm.ProgressBarSetup.Increment(5)
                inForm.lblStatus.Text = "Creating New Main Category...."
                ' DoEvents lets the label and progress bar repaint between the blocking database
                ' calls.
                Application.DoEvents()
            ' Each creator catches and reports its own errors, so control returns here and the
            ' next step runs with whatever ID was set, which stays 0 if none was.
            Call CreateMainCategory(inForm, iMainCatReturn)

            inForm.ProgressBarSetup.Increment(5)
            inForm.lblStatus.Text = "Creating Sub Category...."
            Application.DoEvents()
            Call CreateSubCategory(inForm, iMainCatReturn, iSubCatReturn)

            inForm.ProgressBarSetup.Increment(5)
            inForm.lblStatus.Text = "Saving Qualifying and Non-Qualifying Expenditures...."
            Application.DoEvents()
            Call CreateQandNQ(inForm, iSubCatReturn)

            ' The transfer step has no increment of its own; the increment after it completes the
            ' bar.
            inForm.lblStatus.Text = "Saving Transfer...."
            Application.DoEvents()
            Call CreateTransfer(inForm, iSubCatReturn)

            inForm.ProgressBarSetup.Increment(5)
            inForm.lblStatus.Text = ""
            ' After a save the progress group is replaced by the disposal group filling the form,
            ' and Disposal sets up its button.
            inForm.grpbProgress.Visible = False
            With inForm.grpbDisposal
                .Visible = True
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
            End With
            Call Disposal(inForm)
        Catch ex As Exception

        End Try

    End Function

#Region "Create and update Main Category Table, Sub Category Table, Qualifying and Non-Qualifying"
    ''' <summary>
    ''' Inserts the main category through Finproc_M_MainCategoryInsert and returns its new ID in
    ''' sNewMainCatID.
    ''' </summary>
    Private Sub CreateMainCategory(ByRef inform As W_WorkFlow, ByRef sNewMainCatID As Integer) 'Add into Main Category
        Dim paramOutPKey As SqlParameter
        Dim paramCategoryID As SqlParameter
        Dim paramDescription As SqlParameter
        Dim paramSUMRet As SqlParameter
        Dim ProcedureName As String

        Try

            paramSUMRet = New SqlParameter("@CategoryIDRet", SqlDbType.NVarChar, 20)
            ProcedureName = "Finproc_M_MainCategoryInsert"

            paramSUMRet.Direction = ParameterDirection.Output
            paramCategoryID = New SqlParameter("@CategoryID", SqlDbType.NVarChar, 20)
            ' An empty @CategoryID is sent and the new ID is read from the output parameter
            ' instead.
            paramCategoryID.Value = ""
            paramOutPKey = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramOutPKey.Value = inform.gCompanyID

            paramDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paramDescription.Value = inform.txtMainCat.Text

            ' Audited under M_MainCategory with the description as transaction name; a failed
            ' audit call skips the insert and leaves sNewMainCatID unchanged.
            If Not gf_AuditTrialInsert(inform, "M_MainCategory", "", "", "", "", "", "", paramDescription.Value, "", "", "", "", "", "Insert") Then
                Exit Sub
            End If


            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ProcedureName,
                                                    paramOutPKey,
                                                    paramCategoryID,
                                                    paramDescription,
                                                    paramSUMRet)
            ' The NVarChar output is converted to Integer on assignment, so a non-numeric ID
            ' raises here and goes to the handler below.
            sNewMainCatID = paramSUMRet.Value

        Catch ex As Exception

            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one sub category under MainCatReturn through Finproc_M_SubCategoryInsert and returns
    ''' its ID in SubCatRet.
    ''' </summary>
    Private Sub CreateSubCategory(ByRef inForm As W_WorkFlow, ByRef MainCatReturn As Integer, ByRef SubCatRet As Integer)
        Dim paramOutPKey As SqlParameter
        Dim paramCategoryID As SqlParameter
        Dim paramDescription As SqlParameter
        Dim paramSUMRet As SqlParameter
        Dim DepreciationRatePercentage As SqlParameter
        Dim DepreciationRateDenominator As SqlParameter
        Dim DepreciationRateNumerator As SqlParameter
        Dim ProcedureName As String
        Dim TypeOfFinancingCode As SqlParameter
        Dim ThresholdAmount As SqlParameter
        Dim UseThreshold As SqlParameter
        Dim RestrictCarryForward As SqlParameter
        Dim NetBookValueRestriction As SqlParameter
        Dim NetBookValueRestrictionType As SqlParameter
        Dim NetBookValueRestrictionAmt As SqlParameter

        Try

            paramSUMRet = New SqlParameter("@SubCategoryIDRet", SqlDbType.NVarChar, 20)

            ProcedureName = "Finproc_M_SubCategoryInsert"

            paramSUMRet.Direction = ParameterDirection.Output
            paramCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            paramCategoryID.Value = ""
            paramOutPKey = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramOutPKey.Value = inForm.gCompanyID

            paramDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paramDescription.Value = inForm.txtSubCat.Text

            Dim paramMainCatID As SqlParameter   'paramMainCatID
            paramMainCatID = New SqlParameter("@CategoryID", SqlDbType.NVarChar, 20)
            paramMainCatID.Value = MainCatReturn

            TypeOfFinancingCode = New SqlParameter("@TypeOfFinancingCode", SqlDbType.NVarChar, 20)
            ' The financing code follows the rdbtnFin radio button: checked gives FINTYPE3,
            ' otherwise FINTYPE2; CreateQandNQ applies the same choice.
            If inForm.rdbtnFin.Checked = True Then
                TypeOfFinancingCode.Value = "FINTYPE3"
            Else
                TypeOfFinancingCode.Value = "FINTYPE2"
            End If

            ' Depreciation rates, threshold and net book value restriction are fixed at zero,
            ' False or empty text here rather than read from the form.
            DepreciationRatePercentage = New SqlParameter("@DepreciationRatePercentage", SqlDbType.Float)
            DepreciationRatePercentage.Value = 0

            DepreciationRateDenominator = New SqlParameter("@DepreciationRateDenominator", SqlDbType.Float)
            DepreciationRateDenominator.Value = 0

            DepreciationRateNumerator = New SqlParameter("@DepreciationRateNumerator", SqlDbType.Float)
            DepreciationRateNumerator.Value = 0

            ThresholdAmount = New SqlParameter("@ThresholdAmount", SqlDbType.Float)
            ThresholdAmount.Value = 0

            UseThreshold = New SqlParameter("@UseThreshold", SqlDbType.Bit)
            UseThreshold.Value = False

            RestrictCarryForward = New SqlParameter("@RestrictCarryForward", SqlDbType.Bit)
            RestrictCarryForward.Value = False

            NetBookValueRestriction = New SqlParameter("@NetBookValueRestriction", SqlDbType.Bit)
            NetBookValueRestriction.Value = False

            NetBookValueRestrictionType = New SqlParameter("@NetBookValueRestrictionType", SqlDbType.NVarChar, 50)
            NetBookValueRestrictionType.Value = ""

            NetBookValueRestrictionAmt = New SqlParameter("@NetBookValueRestrictionAmt", SqlDbType.Decimal)
            NetBookValueRestrictionAmt.Value = 0

            ' A failed audit call skips the insert and leaves SubCatRet unchanged, and the later
            ' steps use that value as it stands.
            If Not gf_AuditTrialInsert(inForm, "M_SubCategory", "", "", "", "", "", "", paramDescription.Value, "", "", "", "", "", "Insert") Then
                Exit Sub
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ProcedureName,
                                                    paramCategoryID,
                                                    paramOutPKey,
                                                    TypeOfFinancingCode,
                                                    paramDescription,
                                                    paramMainCatID,
                                                    DepreciationRatePercentage,
                                                    DepreciationRateDenominator,
                                                    DepreciationRateNumerator,
                                                    ThresholdAmount,
                                                    UseThreshold,
                                                    RestrictCarryForward,
                                                    NetBookValueRestriction,
                                                    NetBookValueRestrictionType,
                                                    NetBookValueRestrictionAmt,
                                                    paramSUMRet)
            ' Converted from the NVarChar output parameter on assignment, as in
            ' CreateMainCategory.
            SubCatRet = paramSUMRet.Value

        Catch ex As Exception

            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Splits each entered total into qualifying and non-qualifying parts for the DEP and AC
    ''' columns, then writes four summary rows for the new sub category and period.
    ''' </summary>
    Private Sub CreateQandNQ(ByRef inForm As W_WorkFlow, ByRef SubCatReturn As Integer)
        Dim paramOutPKey As SqlParameter
        Dim paramFiscalYear As SqlParameter
        Dim paramFiscalPeriod As SqlParameter
        Dim paramSubCatID As SqlParameter
        Dim paramDataType As SqlParameter
        Dim paramCodeType As SqlParameter
        Dim paramHistoricalAdjustment As SqlParameter
        Dim paramAddition As SqlParameter
        Dim paramDisposal As SqlParameter
        Dim paramFinanceType As SqlParameter
        Dim ProcedureName As String
        Dim count As Integer

        Try

            ProcedureName = "Finproc_M_QualifyingAndNon_MainInsert"
            paramOutPKey = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramOutPKey.Value = inForm.gCompanyID

            paramFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paramFiscalYear.Value = inForm.gCurrentYear

            paramFiscalPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ' SelectedValue is the FiscalMonth text bound in gf_IntializeForm.
            paramFiscalPeriod.Value = inForm.cmbPeriod.SelectedValue

            paramSubCatID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            paramSubCatID.Value = SubCatReturn

            paramDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            paramCodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            paramHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float, 20)
            paramAddition = New SqlParameter("@Addition", SqlDbType.Float, 20)
            paramDisposal = New SqlParameter("@Disposal", SqlDbType.Float, 20)

            paramFinanceType = New SqlParameter("@FinanceType", SqlDbType.NVarChar, 20)
            If inForm.rdbtnFin.Checked = True Then
                paramFinanceType.Value = "FINTYPE3"
            Else
                paramFinanceType.Value = "FINTYPE2"
            End If

            '################################################################################
            'Amending the Dep and AC value 
            inForm.txtQualiDepHistoricalAdj.Text = IsDBNumberNull(inForm.txtQHA_DEP.Text)
            ' Non-qualifying is the total minus the qualifying part. Example: total historical
            ' adjustment 1000 and qualifying 250 give 750; both blank give 0 - 0 = 0.
            inForm.txtNonQualiDepHistoricalAdj.Text = IsDBNumberNull(inForm.txtTotalHA_DEP.Text) - IsDBNumberNull(inForm.txtQHA_DEP.Text)
            inForm.txtQualiDepAdditions.Text = IsDBNumberNull(inForm.txtQA_DEP.Text)
            inForm.txtNonQualiDepAdditions.Text = IsDBNumberNull(inForm.txtTotalAdd_DEP.Text) - IsDBNumberNull(inForm.txtQA_DEP.Text)

            ' The same split for the AC columns; results are written into the form's text boxes
            ' and read back by the loop below.
            inForm.txtQualiACHistoricalAdj.Text = IsDBNumberNull(inForm.txtQHA_AC.Text)
            inForm.txtNonQualiACHistoricalAdj.Text = IsDBNumberNull(inForm.txtTotalHA_AC.Text) - IsDBNumberNull(inForm.txtQHA_AC.Text)
            inForm.txtQualiACAdditions.Text = IsDBNumberNull(inForm.txtQA_AC.Text)
            inForm.txtNonQualiACAdditions.Text = IsDBNumberNull(inForm.txtTotalAdd_AC.Text) - IsDBNumberNull(inForm.txtQA_AC.Text)

            ' One audit row covers all four summary inserts; a failed audit skips them all.
            If Not gf_AuditTrialInsert(inForm, "M_QualifyingAndNon", "", "", "", "", "", "", inForm.txtSubCat.Text, "", "", paramFiscalYear.Value, paramFiscalPeriod.Value, "", "Insert") Then
                Exit Sub
            End If

            ' The same parameter objects are reused on each pass, so every Case sets every varying
            ' value. DEP values go with code AP and AC values with code CSR, qualifying first,
            ' then non-qualifying, and disposal is 0 in all four.
            For count = 1 To 4
                Select Case count
                    Case 1
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "AP"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtQualiDepHistoricalAdj.Text)
                        paramAddition.Value = IsDBNumberNull(inForm.txtQualiDepAdditions.Text)
                        paramDisposal.Value = 0
                    Case 2
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "AP"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtNonQualiDepHistoricalAdj.Text)
                        paramAddition.Value = IsDBNumberNull(inForm.txtNonQualiDepAdditions.Text)
                        paramDisposal.Value = 0
                    Case 3
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "CSR"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtQualiACHistoricalAdj.Text)
                        paramAddition.Value = IsDBNumberNull(inForm.txtQualiACAdditions.Text)
                        paramDisposal.Value = 0
                    Case 4
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "CSR"
                        paramHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtNonQualiACHistoricalAdj.Text)
                        paramAddition.Value = IsDBNumberNull(inForm.txtNonQualiACAdditions.Text)
                        paramDisposal.Value = 0
                End Select

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure,
                                                        ProcedureName,
                                                        paramOutPKey,
                                                        paramFiscalYear,
                                                        paramFiscalPeriod,
                                                        paramSubCatID,
                                                        paramDataType,
                                                        paramCodeType,
                                                        paramHistoricalAdjustment,
                                                        paramAddition,
                                                        paramDisposal,
                                                        paramFinanceType,
                                                        Nothing)
            Next

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes four transfer detail rows for the new sub category, tied together by the transfer ID
    ''' returned from the first insert; only one row carries the entered transfer total.
    ''' </summary>
    Private Sub CreateTransfer(ByRef inForm As W_WorkFlow, ByRef SubCatReturn As Integer)
        Dim paramOutPKey As SqlParameter
        Dim paramTransferID As SqlParameter
        Dim paramFiscalYear As SqlParameter
        Dim paramFiscalPeriod As SqlParameter
        Dim paramDescription As SqlParameter
        Dim paramSubCatID As SqlParameter
        Dim paramSubCatID2 As SqlParameter
        Dim paramCodeType As SqlParameter
        Dim paramDataType As SqlParameter
        Dim paramDataType2 As SqlParameter
        Dim paramAmount As SqlParameter
        Dim paramTransSUMRet As SqlParameter
        Dim ProcedureName As String
        Dim count As Integer

        Try

            ProcedureName = "Finproc_M_QualifyingAndNon_DetailsInsert"
            paramOutPKey = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramOutPKey.Value = inForm.gCompanyID
            paramTransferID = New SqlParameter("@TransferID", SqlDbType.NVarChar, 20)
            paramTransferID.Value = ""
            paramFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ' FiscalMonth is sized at two characters here against 20 in CreateQandNQ; a month such
            ' as 12 fits.
            paramFiscalPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            paramDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paramCodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            paramDataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            paramAmount = New SqlParameter("@Amount", SqlDbType.Float)
            paramSubCatID = New SqlParameter("@FromSubCategoryID", SqlDbType.NVarChar, 20)
            paramSubCatID2 = New SqlParameter("@ToSubCategoryID", SqlDbType.NVarChar, 20)
            paramDataType2 = New SqlParameter("@FromType", SqlDbType.NVarChar, 20)
            Dim paramCodeType2 As SqlParameter = New SqlParameter("@ToType", SqlDbType.NVarChar, 20)

            paramTransSUMRet = New SqlParameter("@TransferIDRet", SqlDbType.NVarChar, 20)
            paramTransSUMRet.Direction = ParameterDirection.Output

            paramDescription.Value = ""
            paramFiscalYear.Value = inForm.gCurrentYear
            paramFiscalPeriod.Value = inForm.cmbPeriod.SelectedValue
            ' Both ends of every row point at the same new sub category.
            paramSubCatID.Value = SubCatReturn
            paramSubCatID2.Value = SubCatReturn
            ' The total is copied into txtAmountAtCost2 after conversion, so blank or invalid text
            ' becomes 0 before the loop reads it.
            inForm.txtAmountAtCost2.Text = IsDBNumberNull(inForm.txtTotalTransfer.Text)

            '################################################################################
            If Not gf_AuditTrialInsert(inForm, "M_Transfer", "", "", "", "", "", "", inForm.txtSubCat.Text, "", inForm.txtSubCat.Text, paramFiscalYear.Value, paramFiscalPeriod.Value, "", "Insert") Then
                Exit Sub
            End If


            '################################################################################

            For count = 1 To 4
                ' Before the first call the output value is still empty, so the first row is sent
                ' with the blank TransferID; each later pass resends the ID returned by the
                ' previous call, tying all four rows to one transfer.
                If paramTransSUMRet.Value <> "" Then
                    paramTransferID.Value = paramTransSUMRet.Value
                End If

                ' Only pass 2 (DataType NONQUALIFYING, CodeType CSR, ToType QUALIFYING) carries an
                ' amount. Example: a total transfer of 800 is sent as 800 on row 2 and 0 on rows
                ' 1, 3 and 4.
                Select Case count
                    Case 1
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "CSR"
                        paramDataType2.Value = "NONQUALIFYING"
                        paramCodeType2.Value = "NONQUALIFYING"
                        paramAmount.Value = 0
                    Case 2
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "CSR"
                        paramDataType2.Value = "NONQUALIFYING"
                        paramCodeType2.Value = "QUALIFYING"
                        paramAmount.Value = IsDBNumberNull(inForm.txtAmountAtCost2.Text)
                    Case 3
                        paramDataType.Value = "QUALIFYING"
                        paramCodeType.Value = "AP"
                        paramDataType2.Value = "NONQUALIFYING"
                        paramCodeType2.Value = "NONQUALIFYING"
                        paramAmount.Value = 0
                    Case 4
                        paramDataType.Value = "NONQUALIFYING"
                        paramCodeType.Value = "AP"
                        paramDataType2.Value = "NONQUALIFYING"
                        paramCodeType2.Value = "NONQUALIFYING"
                        paramAmount.Value = 0
                End Select

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure,
                                                        ProcedureName,
                                                        paramOutPKey,
                                                        paramDescription,
                                                        paramFiscalYear,
                                                        paramFiscalPeriod,
                                                        paramDataType,
                                                        paramCodeType,
                                                        paramSubCatID,
                                                        paramSubCatID2,
                                                        paramAmount,
                                                        paramDataType2,
                                                        paramCodeType2,
                                                        paramTransferID,
                                                        paramTransSUMRet)

            Next

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

    '################################################################################################
    Public Shared Function IsDBNumberNull(ByVal sValue As Object) As Double
        ' Converts a text box value or field to Double, giving 0 for DBNull and for anything that
        ' cannot be converted: "12.5" gives 12.5, while "" or "abc" give 0. Callers rely on this
        ' for both validation comparisons and the amounts sent to the database.
        Try
            Select Case sValue
                Case IsDBNull(sValue)
                    Return 0
                Case Else
                    Return CDbl(sValue)
            End Select
        Catch ex As Exception
            Return 0
        End Try
    End Function
    '################################################################################################
    Public Sub gf_CheckHistoricalAdjPeriod(inForm As W_WorkFlow)
        ' Historical adjustment inputs are shown only for period 1 and hidden for any other
        ' period; YEAR companies are left as they are.
        If inForm.gTransactionYearType = "YEAR" Then

        ElseIf inForm.cmbPeriod.Text <> "1" And Not inForm.cmbPeriod.Text = "System.Data.DataRowView" Then
            inForm.lblHA_AC.Visible = False
            inForm.txtQHA_AC.Visible = False
            inForm.txtTotalHA_AC.Visible = False
            inForm.lblHA_DEP.Visible = False
            inForm.txtQHA_DEP.Visible = False
            inForm.txtTotalHA_DEP.Visible = False
        ElseIf Not inForm.cmbPeriod.Text = "System.Data.DataRowView" Then
            inForm.lblHA_AC.Visible = True
            inForm.txtQHA_AC.Visible = True
            inForm.txtTotalHA_AC.Visible = True
            inForm.lblHA_DEP.Visible = True
            inForm.txtQHA_DEP.Visible = True
            inForm.txtTotalHA_DEP.Visible = True
        End If

    End Sub
    '################################################################################################
    Public Sub gf_CheckHisAdjDataLock(inForm As W_WorkFlow)
        ' A text of 1 is already not the placeholder, so this runs for any loaded period and in
        ' YEAR mode, skipping only while the combo shows System.Data.DataRowView.
        If (inForm.cmbPeriod.Text = "1" Or Not inForm.cmbPeriod.Text = "System.Data.DataRowView") Or inForm.gTransactionYearType = "YEAR" Then
            Try
                Dim sDataset As DataSet
                Dim sSQLCmd As String
                Dim DataLockRow As DataRow

                ' The lock flag is one company-wide setting read from M_CompanyProfile.
                sSQLCmd = "SELECT QANDNONQDataLock FROM M_CompanyProfile WHERE CompanyID= '" & Replace(inForm.gCompanyID, "'", "''") & "' "

                sDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)
                If sDataset.Tables(0).Rows.Count > 0 Then
                    DataLockRow = sDataset.Tables(0).Rows(0)
                    ReadDataLock = DataLockRow.Item(0)
                    DataLockRow = Nothing
                End If

                ' A set lock disables the four historical adjustment inputs; an unset lock leaves
                ' them as they are, so inputs disabled by an earlier call stay disabled.
                If CBool(ReadDataLock) Then
                    inForm.txtQHA_AC.Enabled = False
                    inForm.txtTotalHA_AC.Enabled = False
                    inForm.txtQHA_DEP.Enabled = False
                    inForm.txtTotalHA_DEP.Enabled = False
                Else
                    Exit Sub
                End If

            Catch ex As Exception
                gclsError.gf_ErrorHandler(ex, True)
            End Try
        End If
    End Sub

    '################################################################################################
    Public Function gf_ValidateAllowViewForm(ByRef sCode As String,
                                             ByRef sGroupId As String) As Boolean
        '******************************************************************************************
        'Procedure:     gf_ValidateAllowViewForm()
        'Purpose:       Validate User Access Right - Allow View
        'Parameter :    Object Code & User group Id
        '******************************************************************************************

        Dim sDataset As DataSet
        Dim sSQLCmd As String

        Try
            ' Starts as allowed; only an empty result table or an error turns it to False.
            gf_ValidateAllowViewForm = True
            sDataset = New DataSet
            ' Any of save, process, delete or view rights counts as view access. NOLOCK reads
            ' without waiting on locks held by other sessions.
            sSQLCmd = "SELECT * FROM M_New_GroupAccess WITH (NOLOCK) WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' AND " & "      (GA_Save = 1 OR GA_Process = 1 OR GA_Delete = 1 OR GA_View = 1)"
            sDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With sDataset
                ' If the query returns no table at all the result stays True.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count = 0 Then
                            ' No matching row means the group lacks the right; the user sees the
                            ' UserReportPrivilege message before False is returned.
                            gclsError.gf_ErrorHandler("UserReportPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gf_ValidateAllowViewForm = False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            'Trap Error
            gclsError.gf_ErrorHandler(ex, True)
            gf_ValidateAllowViewForm = False
        End Try
    End Function

    '################################################################################################
    Public Function gf_ValidateAllowSaveForm(ByRef sCode As String,
                                             ByRef sGroupId As String) As Boolean
        '******************************************************************************************
        'Procedure:     gf_ValidateAllowSaveForm()
        'Purpose:       Validate User Access Right - Allow Save
        'Parameter :    Object Code & User group Id
        '******************************************************************************************

        Dim sDataset As DataSet
        Dim sSQLCmd As String

        Try
            gf_ValidateAllowSaveForm = True
            sDataset = New DataSet
            ' Only GA_Save grants this check; a group with view rights alone gets the
            ' UserSavePrivilege message and False.
            sSQLCmd = "SELECT * FROM M_New_GroupAccess WITH (NOLOCK) WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' AND GA_Save = 1"
            sDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With sDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count = 0 Then
                            gclsError.gf_ErrorHandler("UserSavePrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gf_ValidateAllowSaveForm = False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            'Trap Error
            gclsError.gf_ErrorHandler(ex, True)
            gf_ValidateAllowSaveForm = False
        End Try
    End Function


    '################################################################################################
    Public Function gf_ValidateAllowProcessForm(ByRef sCode As String,
                                               ByRef sGroupId As String) As Boolean
        '******************************************************************************************
        'Procedure:     gf_ValidateAllowProcessForm()
        'Purpose:       Validate User Access Right - Allow Process
        'Parameter:     Object Code & User group Id
        '******************************************************************************************

        Dim sDataset As DataSet
        Dim sSQLCmd As String

        Try
            gf_ValidateAllowProcessForm = True
            sDataset = New DataSet
            ' Only GA_Process grants this check; save or view rights do not count.
            sSQLCmd = "SELECT * FROM M_New_GroupAccess WITH (NOLOCK) WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' AND GA_Process = 1"
            sDataset = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With sDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count = 0 Then
                            gclsError.gf_ErrorHandler("UserProcessPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gf_ValidateAllowProcessForm = False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            'Trap Error
            gclsError.gf_ErrorHandler(ex, True)
            gf_ValidateAllowProcessForm = False
        End Try
    End Function

    '################################################################################################
    Public Function gf_AuditTrialInsert(ByRef inForm As W_WorkFlow,
                                        ByRef sFormName As String,
                                        ByRef sFormCriteria1 As String,
                                        ByRef sFormCriteria2 As String,
                                        ByRef sFormCriteria3 As String,
                                        ByRef sFormCriteria4 As String,
                                        ByRef sFormCriteria5 As String,
                                        ByRef sTrxCode As String,
                                        ByRef sTrxName As String,
                                        ByRef sTrxCode2 As String,
                                        ByRef sTrxName2 As String,
                                        ByRef sFinancialYear As String,
                                        ByRef sFinancialPeriod As String,
                                        ByRef sRemarks As String,
                                        ByRef sFormAction As String) As Boolean
        '***************************************************************************************
        'Function:      gf_AuditTrialInsert
        'Purposes:      Pass recorded data  into Sys_Audit_Trial Table.
        'Input:         .Common parameter
        '               .Audit trial relevant fields
        'Output:        none
        '################################################################################################
        Try
            ' Returns True unless the stored procedure call throws; the failure is not shown to
            ' the user, and each calling step treats False as a reason to skip its insert.
            gf_AuditTrialInsert = True
            Dim ProcedureName As String
            Dim paramCompanyId As SqlParameter
            Dim paramUserName As SqlParameter
            Dim paramFormName As SqlParameter
            Dim paramFormCriteria1 As SqlParameter
            Dim paramFormCriteria2 As SqlParameter
            Dim paramFormCriteria3 As SqlParameter
            Dim paramFormCriteria4 As SqlParameter
            Dim paramFormCriteria5 As SqlParameter
            Dim paramTrxCode As SqlParameter
            Dim paramTrxName As SqlParameter
            Dim paramTrxCodeName As SqlParameter
            Dim paramTrxName2 As SqlParameter
            Dim paramFinanceYear As SqlParameter
            Dim paramFinancePeriod As SqlParameter
            Dim paramRemark As SqlParameter
            Dim paramFormAction As SqlParameter
            'Audit Trial
            ProcedureName = "Finproc_Sys_Audit_TrialInsert"

            ' @CompanyID is typed Int here while the creators send it as NVarChar, so a
            ' non-numeric gCompanyID makes the call fail and the function return False.
            paramCompanyId = New SqlParameter("@CompanyID", SqlDbType.Int)
            paramUserName = New SqlParameter("@UserName", SqlDbType.NVarChar, 255)
            paramFormName = New SqlParameter("@FormName", SqlDbType.NVarChar, 255)
            paramFormCriteria1 = New SqlParameter("@FormCriteria1", SqlDbType.NVarChar, 255)
            paramFormCriteria2 = New SqlParameter("@FormCriteria2", SqlDbType.NVarChar, 255)
            paramFormCriteria3 = New SqlParameter("@FormCriteria3", SqlDbType.NVarChar, 255)
            paramFormCriteria4 = New SqlParameter("@FormCriteria4", SqlDbType.NVarChar, 255)
            paramFormCriteria5 = New SqlParameter("@FormCriteria5", SqlDbType.NVarChar, 255)
            paramTrxCode = New SqlParameter("@TrxCode", SqlDbType.NVarChar, 150)
            paramTrxName = New SqlParameter("@TrxName", SqlDbType.NVarChar, 150)
            paramTrxCodeName = New SqlParameter("@TrxCode2", SqlDbType.NVarChar, 150)
            paramTrxName2 = New SqlParameter("@TrxName2", SqlDbType.NVarChar, 150)
            paramFinanceYear = New SqlParameter("@FinancialYear", SqlDbType.NVarChar, 50)
            paramFinancePeriod = New SqlParameter("@FinancialPeriod", SqlDbType.NVarChar, 50)
            paramRemark = New SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            paramFormAction = New SqlParameter("@FormAction", SqlDbType.NVarChar, 50)

            paramCompanyId.Value = inForm.gCompanyID
            ' The user name comes from the class field, not from the form.
            paramUserName.Value = UserName
            paramFormName.Value = sFormName
            paramFormCriteria1.Value = sFormCriteria1
            paramFormCriteria2.Value = sFormCriteria2
            paramFormCriteria3.Value = sFormCriteria3
            paramFormCriteria4.Value = sFormCriteria4
            paramFormCriteria5.Value = sFormCriteria5
            paramTrxCode.Value = sTrxCode
            paramTrxName.Value = sTrxName
            paramTrxCodeName.Value = sTrxCode2
            paramTrxName2.Value = sTrxName2
            paramFinanceYear.Value = sFinancialYear
            paramFinancePeriod.Value = sFinancialPeriod
            paramRemark.Value = sRemarks
            paramFormAction.Value = sFormAction

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, ProcedureName,
                                                    paramCompanyId,
                                                    paramUserName,
                                                    paramFormName,
                                                    paramFormCriteria1,
                                                    paramFormCriteria2,
                                                    paramFormCriteria3,
                                                    paramFormCriteria4,
                                                    paramFormCriteria5,
                                                    paramTrxCode,
                                                    paramTrxName,
                                                    paramTrxCodeName,
                                                    paramTrxName2,
                                                    paramFinanceYear,
                                                    paramFinancePeriod,
                                                    paramRemark,
                                                    paramFormAction)

        Catch ex As Exception
            'Trap Error
            gf_AuditTrialInsert = False
        End Try

    End Function


End Class
