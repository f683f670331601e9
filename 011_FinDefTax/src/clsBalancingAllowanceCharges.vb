' Drives the balancing allowance and charge screen and its report. It fills the screen's combos
' and grid, and loads a transaction's QUALIFYING and NONQUALIFYING detail rows into the form. From
' those rows it works out net carrying amount, gain or loss, capital allowance and the balancing
' figure, then validates, saves or deletes the header and detail rows through stored procedures.
' Save and delete both write an audit trail entry first and stop if it fails, and both end by
' running the movement procedure for the sub-category and period. CheckTransIDSelectPeriod leaves
' a transaction ID and its description in public fields that gf_RetrieveRecordPeriod reads
' straight after calling it.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Public Class clsBalancingAllowanceCharges
    Inherits clsData

#Region "Variables Declaration"
    ''' <summary>
    ''' Transaction ID found by CheckTransIDSelectPeriod for the chosen sub-category and period. It
    ''' holds "0" when no match exists, because the integer 0 is converted to text on assignment.
    ''' </summary>
    Public sTrxID As String
    ''' <summary>
    ''' Description of the header row whose TrxID is in sTrxID, or an empty string when none is
    ''' found. gf_RetrieveRecordPeriod uses it as the description filter when the caller passes no
    ''' description.
    ''' </summary>
    Public Desription As String
    ''' <summary>
    ''' When this equals 1, CheckTransIDSelectPeriod ignores the description and matches a
    ''' transaction by sub-category and period alone. Any other value adds the description to the
    ''' match.
    ''' </summary>
    Public CountVisible As Integer 'fixed bug bAL-033 Items description duplicated when add row in grid,check status - fixed
#End Region
#Region "MainCommand"
    ''' <summary>
    ''' The parameterless overrides required by clsData have empty bodies, so the Boolean ones
    ''' return False and gf_RetrieveRecord returns Nothing. The overloads that take the form do the
    ''' real work.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing 'Please ignore this function
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

#End Region
#Region "Form Function--------------------------------------------------------------------------------------"

    'Purpose          : to load front combo
    'Parameter        : Reference Form
    'Output           : Populate category and period dropdown lists
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        ' Sets up the report form: main-category, sub-category and period combos for the current
        ' company and year. inForm is typed Object, so the control names are resolved at run time,
        ' and a form missing any of them fails into the catch.
        Dim DS As DataSet
        Dim sSQLCmd As String

        Try
            'disable close button
            clsCloseButtonRemove.Disable(inForm)

            ' Main categories are ordered by ID here, while the transaction screen orders them by
            ' description.
            DS = clsConnection.gf_ExecuteDataset("Select CategoryID, Description From M_MainCategory Where CompanyID ='" & gCompanyID & "' ORDER BY CategoryID")

            With inForm.cmbFromMainCat
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(1).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With

            With inForm.cmbToMainCat
                ' Both main-category combos bind the same DataTable. Without their own
                ' BindingContext they would share one CurrencyManager, and picking a "to" category
                ' would move the "from" selection with it.
                .BindingContext = New BindingContext
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(1).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With
            DS.Dispose()

            ' Sub-categories are listed by description. The ID is the value passed on to the
            ' report procedure and to the range filter.
            DS = clsConnection.gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory Where CompanyID ='" & gCompanyID & "' ORDER BY Description")
            With inForm.cmbFromSubCat
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(1).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With
            With inForm.cmbToSubCat
                ' Same separation as the main-category pair, so the from and to sub-category
                ' selections move independently.
                .BindingContext = New BindingContext
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(1).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
                .DropDownStyle = ComboBoxStyle.DropDownList
            End With

            DS.Dispose()

            ' Periods are ordered by their integer value, so 10, 11 and 12 follow 9 instead of 1.
            ' The period text serves as both display and value.
            DS = clsConnection.gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
            With inForm.cmbFromPeriod
                .DropDownStyle = ComboBoxStyle.DropDownList
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(0).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With

            ' In YEAR mode the period combo and its label are hidden, and the combo's text is set
            ' to the maximum period. The report then runs for the last period without the user
            ' choosing one.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbFromPeriod.Visible = False
                inForm.cmbFromPeriod.Text = clsExtended.retrieveMaxPeriod("")
                inForm.Label1.Visible = False
            Else
                inForm.cmbFromPeriod.Visible = True
                inForm.Label1.Visible = True
            End If

        Catch ex As Exception
            ' The handler reports the error and the function returns False, its default, since no
            ' result is ever assigned.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads the transaction grid and, unless bUpdateDesc is True, the year, period, main-category,
    ''' sub-category and financial-year combos. With bUpdateDesc True only the grid is reloaded, so
    ''' the user's current combo selections stay as they are.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Trx_BalancingAllowanceCharges, Optional ByRef bUpdateDesc As Boolean = False) As Boolean
        Dim DS As DataSet
        Dim sSQLCmd As String
        ' The grid query joins detail rows to their header, sub-category and main category for the
        ' current year, leaving out period 99. DataType is not in the GROUP BY, so the QUALIFYING
        ' and NONQUALIFYING rows of one transaction and period collapse into a single grid row.
        ' Rows whose acquisition date matches the CASE test show an empty date.
        Try
            'fixed bug bAL-034 - Missing balancing allowance between financial years in grid, 4 may 2011
            sSQLCmd = "SELECT A.TrxID, A.CompanyID, A.SubCategoryID, A.FiscalYear, " & _
                        "A.FiscalMonth, D.Description AS MainCategory,  " & _
                        "  B.Description As SubCategory, C.Description, " & _
                        "CASE WHEN DateOfAcquisition=01/01/1900 THEN NULL ELSE    " & _
                        "    CAST(DateOfAcquisition as Datetime) END AS DateOfAcquisition " & _
                        "FROM Trx_BalanceAllowanceCharges_Details A WITH (NOLOCK) " & _
                        "INNER JOIN M_SubCategory B WITH (NOLOCK) ON " & _
                        "     A.SubCategoryID = B.SubCategoryID " & _
                        "     INNER JOIN Trx_BalanceAllowanceCharges_Main C WITH (NOLOCK) ON " & _
                        "C.TrxID = A.TrxID " & _
                        "     INNER JOIN M_MainCategory D WITH (NOLOCK) ON " & _
                        "B.CategoryID = D.CategoryID " & _
                        "WHERE A.CompanyID = '" & gCompanyID & "' AND " & _
                        "C.CompanyID ='" & gCompanyID & "' AND    " & _
                        "   B.CompanyID='" & gCompanyID & "' AND " & _
                        "CAST(A.FiscalMonth as int)<> '99'  AND   " & _
                        "    A.FiscalYear = '" & gCurrentYear & "' " & _
                        "AND D.CompanyID = '" & gCompanyID & "' " & _
                        "GROUP BY A.TrxID, A.CompanyID, A.SubCategoryID, A.FiscalYear, " & _
                        "A.FiscalMonth, B.Description,C.Description,     " & _
                        "         DateOfAcquisition, D.Description " & _
                        "ORDER BY CAST(A.FiscalMonth as int)"
            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            ' The grid is rebound on each call, so any row selection is lost.
            With inForm.dgBalancingAllowanceCharges
                .DataSource = DS.Tables(0)
                .Refresh()
                ' TrxID, CompanyID and SubCategoryID stay in the bound table although hidden, so
                ' row-selection code can still read them from the grid.
                .Columns("TrxID").Visible = False
                .Columns("CompanyID").Visible = False
                .Columns("SubCategoryID").Visible = False
                .Columns("FiscalYear").HeaderText = "Year"
                .Columns("FiscalYear").Width = 75
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 60
                .Columns("MainCategory").HeaderText = "Main Category"
                .Columns("SubCategory").HeaderText = "Sub Category"
                .Columns("Description").HeaderText = "Description"
                .Columns("DateOfAcquisition").HeaderText = "Date Of Acquisition"
            End With


            ' The lookup combos are rebuilt only on a full initialise. Rebinding them during a
            ' description refresh would reset what the user has picked.
            If Not bUpdateDesc Then
                DS.Dispose()

                DS = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year WITH (NOLOCK) Where CompanyID ='" & gCompanyID & "'")
                With inForm.cmbFinancialYear
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = DS.Tables(0)
                    .DisplayMember = DS.Tables(0).Columns(0).ToString
                    .ValueMember = DS.Tables(0).Columns(0).ToString
                    ' Preselects the global current year so the combo matches the year every query
                    ' in this class filters on.
                    .SelectedValue = gCurrentYear
                End With

                sSQLCmd = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' ORDER BY CAST(FiscalMonth AS Integer)"

                DS.Dispose()

                DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
                With inForm.cmbPeriod
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = DS.Tables(0)
                    .DisplayMember = DS.Tables(0).Columns(0).ToString
                    .ValueMember = DS.Tables(0).Columns(0).ToString
                End With

                ' In YEAR mode the period is fixed to the maximum period and hidden. The save,
                ' retrieve and validation paths all read cmbPeriod, so it must still hold a value
                ' when invisible.
                If gTransactionYearType = "YEAR" Then
                    inForm.cmbPeriod.Visible = False
                    inForm.lblPeriod.Visible = False
                    inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
                Else
                    inForm.cmbPeriod.Visible = True
                    inForm.lblPeriod.Visible = True
                End If

                sSQLCmd = "SELECT CategoryID, Description FROM M_MainCategory WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' ORDER BY Description"

                DS.Dispose()
                DS = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With inForm.cboMCat
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = DS.Tables(0)
                    .DisplayMember = DS.Tables(0).Columns(1).ToString
                    .ValueMember = DS.Tables(0).Columns(0).ToString

                End With
                ' The main-category combo is bound here to every main category of the company, and
                ' the sub-category combo below to every sub-category, without filtering one by the
                ' other.
                inForm.cboMCat.Enabled = True

                sSQLCmd = "SELECT SubCategoryID, Description FROM M_SubCategory WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' ORDER BY Description"

                DS.Dispose()
                DS = clsConnection.gf_ExecuteDataset(sSQLCmd)

                With inForm.cmbCatOfAsset
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .DataSource = DS.Tables(0)
                    .DisplayMember = DS.Tables(0).Columns(1).ToString
                    .ValueMember = DS.Tables(0).Columns(0).ToString
                End With
            End If

            'clear error
            mdiMain.ErrorProvider.Clear()

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads one saved transaction, identified by sub-category, TrxID, period and description, into
    ''' the form. The header fields come from the first row; the loop then fills the qualifying or
    ''' non-qualifying panel from each detail row and works out the derived amounts.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Trx_BalancingAllowanceCharges, ByRef sSubCat As String, ByVal TransID As Integer, ByVal sFPeriod As String, ByVal sFDescription As String) As Boolean
        Dim sSQLCmd As String
        Dim DS As DataSet
        Dim Desc As String 'SRS A21 Clawback Description Change - 1st april 2011
        Dim i As Integer
        Try
            'SRS FinDef A21 - Clawback Description Change - 1st April 2011
            Desc = sFDescription
            ' Single quotes in the description are doubled by hand, because this value is placed
            ' inside a quoted SQL literal instead of going through SqlLiteral.
            Desc = Desc.Replace("'", "''")

            ' Header and details are joined on TrxID and filtered by company, current year,
            ' sub-category, TrxID, numeric period and exact description. A matching transaction
            ' returns one row per DataType present.
            sSQLCmd = "SELECT B.CompanyID, B.SubCategoryID, B.FiscalYear, B.FiscalMonth, B.DataType, DisposalProceed," & _
                      "   B.Cost, AccumulatedDepreciation, B.TWDV, B.NotionAllowance, A.Clawback, A.Description," & _
                      "   CASE WHEN A.DateOfAcquisition = 01 / 01 / 1900 THEN NULL" & _
                      "   ELSE CAST(A.DateOfAcquisition AS Datetime) END AS DateOfAcquisition, D.CategoryID " & _
                      "FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON " & _
                      "     A.TrxID = B.TrxID " & _
                      "    INNER JOIN M_SubCategory C WITH (NOLOCK) ON A.SubCategoryID = C.SubCategoryID" & _
                      "     INNER JOIN M_MainCategory D WITH (NOLOCK) ON C.CategoryID = D.CategoryID " & _
                      "WHERE A.CompanyID ='" & gCompanyID & "' AND" & _
                      " B.CompanyID='" & gCompanyID & "' AND " & _
                      "     C.CompanyID ='" & gCompanyID & "' AND D.CompanyID='" & gCompanyID & "' AND  " & _
                      "     B.FiscalYear ='" & gCurrentYear & "' AND A.SubCategoryID ='" & SqlLiteral(sSubCat) & "' AND" & _
                      "       B.TrxID='" & TransID & "' AND CAST(B.FiscalMonth as int)='" & SqlLiteral(sFPeriod) & "' AND" & _
                      "    A.Description='" & Desc & "'"

            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With DS.Tables(0)
                ' When nothing matches, every form field keeps its previous value.
                ' gf_RetrieveRecordPeriod zeros the fields in that case instead.
                If .Rows.Count > 0 Then
                    inForm.cboMCat.SelectedValue = .Rows(0)("CategoryID")
                    inForm.cmbCatOfAsset.SelectedValue = .Rows(0)("SubCategoryID")
                    inForm.cmbPeriod.SelectedValue = .Rows(0)("FiscalMonth")
                    inForm.cmbFinancialYear.SelectedValue = .Rows(0)("FiscalYear")
                    ' A NULL acquisition date, including one produced by the CASE in the query,
                    ' shows as the current date and time in the picker.
                    inForm.dtDateOfAcquisition.Value = IIf(Not IsDBNull(.Rows(0)("DateOfAcquisition")), .Rows(0)("DateOfAcquisition"), DateTime.Now)

                    'fixed bug bAL-032 - Value of balancing allow/charge not cleared and automatically duplicate in form, 4 may 2011
                    inForm.cmbItemDesc.Text = .Rows(0)("Description")
                    inForm.chkClawback.Checked = .Rows(0)("Clawback")

                    ' Each derived figure is computed from the text just written, which
                    ' FormatNumber rounded to whole numbers. CDbl parses that formatted text back,
                    ' so later steps use the rounded amounts.
                    For i = 0 To .Rows.Count - 1

                        If .Rows(i)("DataType") = "QUALIFYING" Then

                            inForm.txtQualiDisposal.Text = FormatNumber(.Rows(i)("DisposalProceed"), 0)
                            inForm.txtQualiCost.Text = FormatNumber(.Rows(i)("Cost"), 0)
                            inForm.txtQualiAccDepreciation.Text = FormatNumber(.Rows(i)("AccumulatedDepreciation"), 0)
                            ' Net carrying amount is cost less accumulated depreciation, and gain
                            ' or loss is disposal proceeds less that amount. For example, cost
                            ' 10,000 and depreciation 4,000 give 6,000; proceeds of 7,000 then
                            ' give a gain of 1,000.
                            inForm.txtQualiNetCarryingAmount.Text = FormatNumber(CDbl(inForm.txtQualiCost.Text) - CDbl(inForm.txtQualiAccDepreciation.Text), 0)
                            inForm.txtQualiGainLoss.Text = FormatNumber(CDbl(inForm.txtQualiDisposal.Text) - CDbl(inForm.txtQualiNetCarryingAmount.Text), 0)
                            inForm.txtQualiTWDV.Text = FormatNumber(.Rows(i)("TWDV"), 0)
                            inForm.txtQualiNotional.Text = FormatNumber(.Rows(i)("NotionAllowance"), 0)
                            ' Capital allowance is cost less TWDV less notional allowance. With
                            ' cost 10,000, TWDV 3,000 and notional 0 it comes to 7,000.
                            inForm.txtQualiCapitalAllowance.Text = FormatNumber(CDbl(inForm.txtQualiCost.Text) - CDbl(inForm.txtQualiTWDV.Text) - CDbl(inForm.txtQualiNotional.Text), 0)

                            ' With clawback ticked the balancing figure equals the capital
                            ' allowance. Otherwise it is proceeds less TWDV, capped at the capital
                            ' allowance. With allowance 7,000 and TWDV 3,000, proceeds of 7,000
                            ' give 4,000, while proceeds of 12,000 give 9,000, which is capped to
                            ' 7,000.
                            If inForm.chkClawback.Checked = True Then
                                inForm.txtBABC.Text = FormatNumber(inForm.txtQualiCapitalAllowance.Text, 0)
                            Else
                                inForm.txtBABC.Text = FormatNumber(CDbl(inForm.txtQualiDisposal.Text) - CDbl(inForm.txtQualiTWDV.Text), 0)
                                If CDbl(inForm.txtBABC.Text) > CDbl(inForm.txtQualiCapitalAllowance.Text) Then
                                    inForm.txtBABC.Text = inForm.txtQualiCapitalAllowance.Text
                                End If
                            End If
                        Else
                            inForm.txtNonQualiDisposal.Text = FormatNumber(.Rows(i)("DisposalProceed"), 0)
                            inForm.txtNonQualiCost.Text = FormatNumber(.Rows(i)("Cost"), 0)
                            inForm.txtNonQualiAccDepreciation.Text = FormatNumber(.Rows(i)("AccumulatedDepreciation"), 0)
                            inForm.txtNonQualiNetCarrying.Text = FormatNumber(CDbl(inForm.txtNonQualiCost.Text) - CDbl(inForm.txtNonQualiAccDepreciation.Text), 0)
                            inForm.txtNonQualiGainLoss.Text = FormatNumber(CDbl(inForm.txtNonQualiDisposal.Text) - CDbl(inForm.txtNonQualiNetCarrying.Text), 0)
                            ' On this path the non-qualifying TWDV passes through IsDBNumberNull
                            ' before formatting; the qualifying TWDV above is formatted directly.
                            inForm.txtNonQualiTWDV.Text = FormatNumber(clsExtended.IsDBNumberNull(.Rows(i)("TWDV")), 0)
                            inForm.txtNonQualiNotional.Text = FormatNumber(.Rows(i)("NotionAllowance"), 0)
                            inForm.txtNonQualiCapitalAllowance.Text = FormatNumber(CDbl(inForm.txtNonQualiCost.Text) - CDbl(inForm.txtNonQualiTWDV.Text) - CDbl(inForm.txtNonQualiNotional.Text), 0)
                            If inForm.chkClawback.Checked = True Then
                                inForm.txtNonQualiBABC.Text = FormatNumber(inForm.txtNonQualiCapitalAllowance.Text, 0)
                            Else
                                ' The non-qualifying balancing figure is proceeds less TWDV with
                                ' no cap, unlike the qualifying side.
                                inForm.txtNonQualiBABC.Text = FormatNumber(CDbl(inForm.txtNonQualiDisposal.Text) - CDbl(inForm.txtNonQualiTWDV.Text), 0)
                            End If
                        End If
                        ' The finance-lease figure is qualifying TWDV less qualifying net carrying
                        ' amount, for example 3,000 − 6,000 = −3,000. It is recomputed after every
                        ' row, so its final value reflects the qualifying fields as they stand
                        ' once the loop ends.
                        inForm.txtFinLeaseCA.Text = FormatNumber(CDbl(inForm.txtQualiTWDV.Text) - CDbl(inForm.txtQualiNetCarryingAmount.Text), 0)
                    Next
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Loads the transaction for a sub-category and period, moving to the next free period first
    ''' when sRetType is "NextPeriod". It fills the form as gf_RetrieveRecord does, and clears every
    ''' amount field when nothing matches. The description filter depends on fields that
    ''' CheckTransIDSelectPeriod sets.
    ''' </summary>
    Public Function gf_RetrieveRecordPeriod(ByRef inForm As Trx_BalancingAllowanceCharges, ByRef sSubCat As String, ByVal sFPeriod As String, Optional ByVal sRetType As String = "", Optional ByVal Description As String = "") As Boolean
        Dim sSQLCmd As String
        Dim DS As DataSet
        Dim Desc As String 'SRS A21 Clawback Description Change - 1st april 2011
        Dim Desc2 As String 'SRS A21 Clawback Description Change - 1st april 2011
        Try
            Dim iLoopIndex As Integer
            ' retrieveNextPeriod changes the period combo's selection, so the period is read back
            ' from the combo and the caller's value is replaced.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFPeriod = inForm.cmbPeriod.SelectedValue
            End If

            ' This call must come before Desc2 is built: it sets sTrxID and Desription, and
            ' Desription supplies the fallback description filter below.
            CheckTransIDSelectPeriod(inForm, sSubCat, sFPeriod, Description)
            'fixed bug bAL-031 - Change in the clawback description is not reflected in the Balancing Allowance page even after saving, 4 may 2011
            Desc = Description
            Desc = Desc.Replace("'", "''")


            ' Desc2 is the description of the transaction just found, with quotes doubled. It is
            ' an empty string when no transaction matched.
            Desc2 = Desription
            Desc2 = Desc2.Replace("'", "''")

            sSQLCmd = "SELECT B.CompanyID, B.SubCategoryID, B.FiscalYear, B.FiscalMonth, B.DataType, DisposalProceed, Cost," & _
                        "        AccumulatedDepreciation, TWDV, NotionAllowance, Clawback, A.Description," & _
                        "        CASE WHEN DateOfAcquisition=01/01/1900 THEN NULL ELSE " & _
                        "            Cast(DateOfAcquisition as Datetime) END AS DateOfAcquisition," & _
                        "        D.CategoryID" & _
                        " FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON " & _
                        "     A.TrxID = B.TrxID" & _
                        "     INNER JOIN M_SubCategory C WITH (NOLOCK) ON A.SubCategoryID = C.SubCategoryID" & _
                        "     INNER JOIN M_MainCategory D WITH (NOLOCK) ON C.CategoryID = D.CategoryID" & _
                        " WHERE A.CompanyID ='" & gCompanyID & "' AND" & _
                        " B.CompanyID='" & gCompanyID & "' AND" & _
                        "       C.CompanyID = '" & gCompanyID & "' AND D.CompanyID = '" & gCompanyID & "' AND" & _
                        "       B.FiscalYear ='" & gCurrentYear & "'" & _
                        " AND A.SubCategoryID ='" & SqlLiteral(sSubCat) & "'" & _
                        ("AND       CAST(B.FiscalMonth as int)='" & SqlLiteral(sFPeriod) & "'" & " AND ")
            ' With no description passed, the header must carry the looked-up description.
            ' Otherwise a CASE picks the passed description when this company and sub-category
            ' have detail rows in an earlier fiscal year than the row's, and the looked-up one
            ' when they do not.
            If Description = "" Then
                sSQLCmd = sSQLCmd & "A.Description = '" & Desc2 & "'"
            Else
                'modify for asset-052 , 21 dec 2012
                sSQLCmd = sSQLCmd & "A.Description = CASE WHEN (SELECT COUNT(*) FROM Trx_BalanceAllowanceCharges_Details Z WITH (NOLOCK) " & _
                                    "                           WHERE Z.CompanyID = B.CompanyID AND Z.SubCategoryID = A.SubCategoryID AND  " & _
                                    "                                 Z.FiscalYear < B.FiscalYear) > 0 THEN '" & Desc & _
                                    "' ELSE '" & Desc2 & "' END"
            End If

            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With DS.Tables(0)
                ' Unlike gf_RetrieveRecord, this path does not set the main-category combo or the
                ' period combo from the row.
                If .Rows.Count > 0 Then
                    inForm.cmbCatOfAsset.SelectedValue = .Rows(0)("SubCategoryID")
                    inForm.cmbFinancialYear.SelectedValue = .Rows(0)("FiscalYear")
                    inForm.dtDateOfAcquisition.Value = IIf(Not IsDBNull(.Rows(0)("DateOfAcquisition")), .Rows(0)("DateOfAcquisition"), DateTime.Now)
                    inForm.cmbItemDesc.Text = .Rows(0)("Description")
                    inForm.chkClawback.Checked = .Rows(0)("Clawback")

                    ' Same derivations as gf_RetrieveRecord: net carrying amount, gain or loss,
                    ' capital allowance, then the balancing figure. The qualifying side is capped
                    ' at the capital allowance unless clawback is ticked.
                    For iLoopIndex = 0 To .Rows.Count - 1

                        If .Rows(iLoopIndex)("DataType") = "QUALIFYING" Then

                            inForm.txtQualiDisposal.Text = FormatNumber(.Rows(iLoopIndex)("DisposalProceed"), 0)
                            inForm.txtQualiCost.Text = FormatNumber(.Rows(iLoopIndex)("Cost"), 0)
                            inForm.txtQualiAccDepreciation.Text = FormatNumber(.Rows(iLoopIndex)("AccumulatedDepreciation"), 0)
                            inForm.txtQualiNetCarryingAmount.Text = FormatNumber(CDbl(inForm.txtQualiCost.Text) - CDbl(inForm.txtQualiAccDepreciation.Text), 0)
                            inForm.txtQualiGainLoss.Text = FormatNumber(CDbl(inForm.txtQualiDisposal.Text) - CDbl(inForm.txtQualiNetCarryingAmount.Text), 0)
                            ' Here the qualifying TWDV goes through IsDBNumberNull and the
                            ' non-qualifying TWDV is formatted directly, the reverse of
                            ' gf_RetrieveRecord.
                            inForm.txtQualiTWDV.Text = FormatNumber(clsExtended.IsDBNumberNull(.Rows(iLoopIndex)("TWDV")), 0)
                            inForm.txtQualiNotional.Text = FormatNumber(.Rows(iLoopIndex)("NotionAllowance"), 0)
                            inForm.txtQualiCapitalAllowance.Text = FormatNumber(CDbl(inForm.txtQualiCost.Text) - CDbl(inForm.txtQualiTWDV.Text) - CDbl(inForm.txtQualiNotional.Text), 0)

                            If inForm.chkClawback.Checked = True Then
                                inForm.txtBABC.Text = FormatNumber(inForm.txtQualiCapitalAllowance.Text, 0)
                            Else
                                ' Without clawback the balancing figure is proceeds less TWDV, cut
                                ' back to the capital allowance when larger. Proceeds 12,000, TWDV
                                ' 3,000 and allowance 7,000 give 7,000.
                                inForm.txtBABC.Text = FormatNumber(CDbl(inForm.txtQualiDisposal.Text) - CDbl(inForm.txtQualiTWDV.Text), 0)
                                If CDbl(inForm.txtBABC.Text) > CDbl(inForm.txtQualiCapitalAllowance.Text) Then
                                    inForm.txtBABC.Text = inForm.txtQualiCapitalAllowance.Text
                                End If
                            End If

                        Else
                            inForm.txtNonQualiDisposal.Text = FormatNumber(.Rows(iLoopIndex)("DisposalProceed"), 0)
                            inForm.txtNonQualiCost.Text = FormatNumber(.Rows(iLoopIndex)("Cost"), 0)
                            inForm.txtNonQualiAccDepreciation.Text = FormatNumber(.Rows(iLoopIndex)("AccumulatedDepreciation"), 0)
                            inForm.txtNonQualiNetCarrying.Text = FormatNumber(CDbl(inForm.txtNonQualiCost.Text) - CDbl(inForm.txtNonQualiAccDepreciation.Text), 0)
                            inForm.txtNonQualiGainLoss.Text = FormatNumber(CDbl(inForm.txtNonQualiDisposal.Text) - CDbl(inForm.txtNonQualiNetCarrying.Text), 0)
                            inForm.txtNonQualiTWDV.Text = FormatNumber(.Rows(iLoopIndex)("TWDV"), 0)
                            inForm.txtNonQualiNotional.Text = FormatNumber(.Rows(iLoopIndex)("NotionAllowance"), 0)
                            inForm.txtNonQualiCapitalAllowance.Text = FormatNumber(CDbl(inForm.txtNonQualiCost.Text) - CDbl(inForm.txtNonQualiTWDV.Text) - CDbl(inForm.txtNonQualiNotional.Text), 0)

                            If inForm.chkClawback.Checked = True Then

                                inForm.txtNonQualiBABC.Text = FormatNumber(inForm.txtNonQualiCapitalAllowance.Text, 0)
                            Else
                                inForm.txtNonQualiBABC.Text = FormatNumber(CDbl(inForm.txtNonQualiDisposal.Text) - CDbl(inForm.txtNonQualiTWDV.Text), 0)
                            End If

                        End If
                        inForm.txtFinLeaseCA.Text = FormatNumber(CDbl(inForm.txtQualiTWDV.Text) - CDbl(inForm.txtQualiNetCarryingAmount.Text), 0)
                    Next
                Else
                    'modify for asset-064 cleared the fields after user key in different period , 10 jan 2013,
                    inForm.txtQualiDisposal.Text = 0
                    ' No saved transaction for this period, so every amount is reset to 0 and
                    ' clawback unticked. Figures from a previously shown period do not carry over
                    ' to one that has no data.
                    inForm.txtQualiCost.Text = 0
                    inForm.txtQualiAccDepreciation.Text = 0
                    inForm.txtQualiNetCarryingAmount.Text = 0
                    inForm.txtQualiGainLoss.Text = 0
                    inForm.txtQualiTWDV.Text = 0
                    inForm.txtQualiNotional.Text = 0
                    inForm.txtQualiCapitalAllowance.Text = 0
                    inForm.chkClawback.Checked = False
                    inForm.txtBABC.Text = 0

                    inForm.txtNonQualiDisposal.Text = 0
                    inForm.txtNonQualiCost.Text = 0
                    inForm.txtNonQualiAccDepreciation.Text = 0
                    inForm.txtNonQualiNetCarrying.Text = 0
                    inForm.txtNonQualiGainLoss.Text = 0
                    inForm.txtNonQualiTWDV.Text = 0
                    inForm.txtNonQualiNotional.Text = 0
                    inForm.txtNonQualiCapitalAllowance.Text = 0
                    inForm.txtNonQualiBABC.Text = 0

                    ' The acquisition date resets to now, matching the NULL-date default used when
                    ' a row is found.
                    inForm.dtDateOfAcquisition.Value = Date.Now
                    inForm.txtFinLeaseCA.Text = 0
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Finds the first TrxID for the sub-category, the period shown in the form's period combo and
    ''' the current year, and stores it in sTrxID. It then loads that header's description into
    ''' Desription. The sFPeriod argument is not used; the period comes from cmbPeriod.Text.
    ''' </summary>
    Sub CheckTransIDSelectPeriod(ByRef inForm As Trx_BalancingAllowanceCharges, ByVal sSubCat As String, ByVal sFPeriod As String, Optional ByVal Description As String = "")
        Dim sSQLCmd As String
        Dim DS As DataSet
        Dim Desc As String 'SRS A21 Clawback Description Change - 1st April 2011
        ' With CountVisible equal to 1 the description plays no part, and the company is filtered
        ' on the header only. The other branch also requires the header description to match and
        ' filters both tables by company.
        Try
            'fixed bug bAL-033 Items description duplicated when add row in grid,check status
            If CountVisible = 1 Then
                'SRS A21 Clawback Description Change - 1st April 2011
                sSQLCmd = "SELECT A.TrxID FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON" & _
                            "     A.TrxID = B.TrxID WHERE A.CompanyID='" & gCompanyID & "' AND A.SubcategoryID='" & SqlLiteral(sSubCat) & "' AND" & _
                            "     B.SubcategoryID='" & SqlLiteral(sSubCat) & "' AND CAST(B.FiscalMonth as int)='" & SqlLiteral(inForm.cmbPeriod.Text) & "' AND" & _
                            "     B.FiscalYear='" & gCurrentYear & "' GROUP BY A.TrxID"
            Else
                ' Quotes in the description are doubled by hand before it goes into the literal.
                Desc = Description
                Desc = Desc.Replace("'", "''")
                sSQLCmd = "SELECT A.TrxID FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON" & _
                            "     A.TrxID = B.TrxID WHERE A.CompanyID='" & gCompanyID & "' AND B.CompanyID= '" & gCompanyID & "' AND" & _
                            "       A.SubcategoryID='" & SqlLiteral(sSubCat) & "' AND B.SubcategoryID='" & SqlLiteral(sSubCat) & "' AND" & _
                            "       A.Description= '" & Desc & "' AND CAST(B.FiscalMonth as int)='" & SqlLiteral(inForm.cmbPeriod.Text) & "' AND" & _
                            "       B.FiscalYear='" & gCurrentYear & "' GROUP BY A.TrxID"
            End If

            ' GROUP BY returns one row per matching TrxID. The first one returned is kept.
            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then
                    sTrxID = .Rows(0)("TrxID")
                Else
                    ' No match stores "0", which is also the TransID value gf_SaveRecord treats as
                    ' a new record.
                    sTrxID = 0
                End If
            End With
            'Get Description
            sSQLCmd = "SELECT Description FROM Trx_BalanceAllowanceCharges_Main WITH (NOLOCK) WHERE TrxID = '" & SqlLiteral(sTrxID) & "'"
            ' With sTrxID at "0" the description lookup matches no header in the usual case,
            ' leaving Desription empty.
            DS.Dispose()
            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then
                    Desription = .Rows(0)("Description")
                Else
                    Desription = ""
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the form's amounts and marks each failing control with the shared ErrorProvider.
    ''' Every rule is checked even after one fails, so all bad fields are flagged in one pass. The
    ''' threshold check runs last.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Trx_BalancingAllowanceCharges) As Boolean
        Try
            'clear error
            mdiMain.ErrorProvider.Clear()

            'set return value
            gf_Validate = True
            ' A description is required only when the text box is empty and the description combo
            ' is hidden. While gf_LoadFinanceLeaseDesc has the combo showing, this rule does not
            ' fire.
            If inForm.txtItemDesc.Text = "" Then
                If inForm.cmbItemDesc.Visible = False Then
                    mdiMain.ErrorProvider.SetError(inForm.txtItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                    gf_Validate = False
                End If

            End If

            ' Accumulated depreciation may not exceed cost on either side. For example,
            ' depreciation 5,000 against cost 4,000 is rejected.
            If clsExtended.IsDBNumberNull(inForm.txtQualiAccDepreciation.Text) > clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiAccDepreciation, clsError.resourcesError.GetString("InvalidValue"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtNonQualiAccDepreciation.Text) > clsExtended.IsDBNumberNull(inForm.txtNonQualiCost.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonQualiAccDepreciation, clsError.resourcesError.GetString("InvalidValue"))
                gf_Validate = False
            End If

            ' Proceeds, cost, accumulated depreciation, TWDV and notional allowance may not be
            ' negative on the qualifying side. The non-qualifying checks below cover proceeds,
            ' cost and depreciation.
            If clsExtended.IsDBNumberNull(inForm.txtQualiDisposal.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiDisposal, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiCost, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtQualiAccDepreciation.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiAccDepreciation, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            If clsExtended.IsDBNumberNull(inForm.txtQualiTWDV.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiTWDV, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtQualiNotional.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiNotional, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            If clsExtended.IsDBNumberNull(inForm.txtNonQualiDisposal.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonQualiDisposal, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtNonQualiCost.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonQualiCost, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
            If clsExtended.IsDBNumberNull(inForm.txtNonQualiAccDepreciation.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtNonQualiAccDepreciation, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If

            'added validation for CHK-105, 111413
            '-->added 'if' condition : on 12/9/2013
            If inForm.txtFinLeaseCA.Visible Then
                ' txtFinLeaseCA is visible only for FINTYPE3 sub-categories (see
                ' gf_FinLeaseCheck). In that case the qualifying TWDV, labelled as the finance
                ' lease creditor, may not exceed cost.
                If clsExtended.IsDBNumberNull(inForm.txtQualiTWDV.Text) > clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text) Then
                    mdiMain.ErrorProvider.SetError(inForm.txtQualiTWDV, clsError.resourcesError.GetString("InvalidFLCrs"))
                    gf_Validate = False
                End If
            End If


            ' A negative qualifying capital allowance, meaning TWDV plus notional allowance above
            ' cost, is rejected.
            If clsExtended.IsDBNumberNull(inForm.txtQualiCapitalAllowance.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtQualiCapitalAllowance, clsError.resourcesError.GetString("NegValueValidation4"))
                gf_Validate = False
            End If

            ' Passing False runs the save form of the threshold test, which subtracts the entered
            ' cost from the carry-forward amount.
            If gf_ThresholdValidate(inForm, False) = False Then
                gf_Validate = False
            End If

        Catch ex As Exception
            ' On an exception the function returns whatever verdict had been reached before the
            ' failure. It was set to True at the start.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' For sub-categories flagged as restricted, compares the qualifying carry-forward amount,
    ''' adjusted by the entered cost, with the sub-category threshold. For saves it also marks the
    ''' cost field with an error. Unrestricted sub-categories always pass.
    ''' </summary>
    Public Function gf_ThresholdValidate(ByRef inForm As Trx_BalancingAllowanceCharges, Optional ByRef bDelete As Boolean = False) As Boolean
        Try
            Dim objTransfer As New clsTransfer
            Dim bRestrict As Boolean
            Dim dThreshold As Double
            ' The carry-forward amount is fetched with disposals excluded and transfers kept, so
            ' this period's disposals are added back into the base.
            Dim dCFAmount As Double
            ' code begin: 07 sept 2011- added to add cf and transfer amount although disposal less than all setup assets
            retrieveCFQualiAndNon(clsExtended.IsDBStrNull(inForm.cmbCatOfAsset.SelectedValue), inForm.cmbPeriod.SelectedValue, dCFAmount, True, False)
            ' code end: 07 sept 2011
            objTransfer.RetrieveSubCategoryThreshold(clsExtended.IsDBStrNull(inForm.cmbCatOfAsset.SelectedValue), bRestrict, dThreshold)
            ' The result defaults to True once both lookups have run, and only a restricted
            ' sub-category can turn it to False.
            gf_ThresholdValidate = True
            If bDelete = False Then
                ' 7 sept, accumulate all setup assets including disposals and transfer amounts
                If bRestrict = True Then
                    ' Save test: carry-forward less cost must not exceed the threshold. For
                    ' example, carry-forward 50,000, cost 8,000 and threshold 40,000 gives 42,000
                    ' and fails; a cost of 12,000 gives 38,000 and passes.
                    If dCFAmount - clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text) > dThreshold Then
                        mdiMain.ErrorProvider.SetError(inForm.txtQualiCost, clsError.resourcesError.GetString("RestrictDisposalToThreshold"))
                        gf_ThresholdValidate = False
                    End If
                End If
            Else
                If bRestrict = True Then
                    ' Delete test: carry-forward plus cost must not exceed the threshold, for
                    ' example 50,000 + 8,000 = 58,000 against 40,000 fails. No control is marked
                    ' on this path.
                    If dCFAmount + clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text) > dThreshold Then
                        gf_ThresholdValidate = False
                    End If
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' Any error makes the test fail, so a lookup problem blocks the operation instead of
            ' letting it through.
            gf_ThresholdValidate = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes one transaction: it logs the old description to the audit trail, deletes the detail
    ''' rows, then the header row, and finally reruns the movement procedure. It returns True only
    ''' when all of that completes; an exception leaves the result at its default of False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inform As Trx_BalancingAllowanceCharges, ByRef sSubCategory As String, ByVal TransID As Integer, ByRef sFPeriod As String, ByRef sFormName As String) As Boolean
        Dim SQLParam_TrxID As SqlParameter
        Dim SQLParam_CompanyID As SqlParameter
        Dim SQLParam_SubCat As SqlParameter

        Dim sSql As String
        Dim sSqlCmd As String
        Dim bTrail As Boolean
        Dim sTransType As String
        Dim sNewValues As String
        Dim sOldValues As String

        Try
            sNewValues = ""
            sOldValues = ""
            'fixed bug bAL-044 - Financial year still appear even when user try to remove the Qualifying from different year, 4 may 2011
            SQLParam_TrxID = New SqlParameter("@TrxID", SqlDbType.Int)
            SQLParam_CompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SQLParam_SubCat = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            ' The TrxID and period go to the private gf_RetrieveRecord to get the description
            ' recorded as the old value in the audit entry. That overload returns "" when nothing
            ' is found.
            sOldValues = gf_RetrieveRecord(TransID.ToString(), sFPeriod)
            'code end: bug bal-044

            'insert log file for audit trail
            bTrail = clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", sOldValues, "", "", gCurrentYear, sFPeriod, sNewValues, "Delete", False)
            ' The audit entry is written before anything is deleted. If it fails, the function
            ' returns False and the database rows are left untouched.
            If bTrail = False Then
                gf_DeleteRecord = False
                Exit Function 'bug A16-027 - Undo balancing allowance action (Audit trail is not updated)
            Else 'bug A16-027 - Undo balancing allowance action (Audit trail is not updated)

                ' The same three parameter objects serve both delete procedures. The sub-category
                ' comes from the form's combo, not from sSubCategory.
                sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_DetailsDelete"
                SQLParam_TrxID.Value = TransID
                SQLParam_CompanyID.Value = gCompanyID
                SQLParam_SubCat.Value = inform.cmbCatOfAsset.SelectedValue

                'Delete from Trx_BalanceAllowanceCharges_Details
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParam_TrxID, SQLParam_CompanyID, SQLParam_SubCat)

                ' The details go first, then the header row, so the header is removed only after
                ' its children.
                sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_MainDelete"

                'Delete from Trx_BalanceAllowanceCharges_Main
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParam_TrxID, SQLParam_CompanyID, SQLParam_SubCat)

                ' Recomputes the qualifying and non-qualifying movement for the sub-category and
                ' the period selected in the form, so totals no longer include the deleted
                ' amounts.
                UpdateQualifyingAndNon(gCompanyID, sSubCategory, gCurrentYear, inform.cmbPeriod.SelectedValue)
                gf_DeleteRecord = True
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Saves the form as one header and two detail rows. It makes sure the qualifying and
    ''' non-qualifying master rows exist, inserts or updates the header, writes the audit entry,
    ''' replaces the details and reruns the movement procedure. TransID "0" means a new transaction;
    ''' any other value is parsed as the existing ID.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Trx_BalancingAllowanceCharges, ByRef TransID As String) As Boolean

        'Declare parameter for table uc_Balance Allowance /Changes
        Dim SQLParamatars_CompanyID As SqlParameter
        Dim SQLParamatars_ClawBack As SqlParameter
        Dim SQLParamatars_Description As SqlParameter
        Dim SQLParamatars_SubCategoryID As SqlParameter
        Dim SQLParamatars_DateOfAcquisition As SqlParameter
        Dim SQLParamatars_TrxIDRtn As SqlParameter

        'Declare parameter for table uc_Balance Allowance /Changes-Details
        Dim SQLParamatars_DTrxID As SqlParameter
        Dim SQLParamatars_DCompanyID As SqlParameter
        Dim SQLParamatars_DFiscalYear As SqlParameter
        Dim SQLParamatars_DFiscalMonth As SqlParameter
        Dim SQLParamatars_DDatatype As SqlParameter
        Dim SQLParamatars_DDisposalProceed As SqlParameter
        Dim SQLParamatars_DDCost As SqlParameter
        Dim SQLParamatars_DAccumulatedDepreciation As SqlParameter
        Dim SQLParamatars_DTWDV As SqlParameter
        Dim SQLParamatars_DNotionAllowance As SqlParameter
        Dim SQLParamatars_DSubCategoryID As SqlParameter

        Dim sSqlCmd As String
        Dim iLoopIndex As Integer

        Dim bTrail As Boolean
        Dim sTransType As String
        Dim sNewValues As String
        Dim sOldValues As String

        Try
            sTransType = ""
            sNewValues = ""
            sOldValues = ""


            SQLParamatars_CompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SQLParamatars_SubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            SQLParamatars_ClawBack = New SqlParameter("@Clawback", SqlDbType.Bit, 20)
            SQLParamatars_Description = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            SQLParamatars_DateOfAcquisition = New SqlParameter("@DateOfAcquisition", SqlDbType.DateTime, 20)
            SQLParamatars_TrxIDRtn = New SqlParameter("@TrxIDRtn", SqlDbType.Int, 20)
            SQLParamatars_DTrxID = New SqlParameter("@TrxID", SqlDbType.Int, 20)
            SQLParamatars_DSubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            SQLParamatars_DCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SQLParamatars_DFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ' FiscalMonth is sized to two characters, which fits period values up to 99.
            SQLParamatars_DFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            SQLParamatars_DDatatype = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            SQLParamatars_DDisposalProceed = New SqlParameter("@DisposalProceed", SqlDbType.Float)
            SQLParamatars_DDCost = New SqlParameter("@Cost", SqlDbType.Float)
            SQLParamatars_DAccumulatedDepreciation = New SqlParameter("@AccumulatedDepreciation", SqlDbType.Float)
            SQLParamatars_DTWDV = New SqlParameter("@TWDV", SqlDbType.Float)
            SQLParamatars_DNotionAllowance = New SqlParameter("@NotionAllowance", SqlDbType.Float)

            ' The master rows must exist before the movement procedure runs at the end. When
            ' missing, four zeroed rows are created for this sub-category and period.
            If ValidateQualifyingAndNonExits(gCompanyID, inForm.cmbCatOfAsset.SelectedValue, gCurrentYear, inForm.cmbPeriod.SelectedValue) = False Then InsertQualifyingAndNon(inForm.cmbCatOfAsset.SelectedValue, inForm.cmbPeriod.SelectedValue)

            'Add new record
            If TransID = "0" Then
                ' For a new record the insert procedure returns the generated ID through
                ' @TrxIDRtn, which is made an output parameter for that reason.
                sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_MainInsert"
                SQLParamatars_TrxIDRtn.Direction = ParameterDirection.Output
                sTransType = "Insert"
            Else
                'Update record

                sOldValues = gf_RetrieveRecord(inForm.cmbCatOfAsset.SelectedValue, inForm.cmbPeriod.SelectedValue)
                ' For an update the same @TrxIDRtn parameter carries the existing ID into the
                ' procedure as an input.
                sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_MainUpdate"
                SQLParamatars_TrxIDRtn.Value = TransID
                sTransType = "Update"
            End If

            SQLParamatars_CompanyID.Value = gCompanyID
            SQLParamatars_SubCategoryID.Value = inForm.cmbCatOfAsset.SelectedValue
            SQLParamatars_ClawBack.Value = inForm.chkClawback.Checked
            SQLParamatars_Description.Value = inForm.cmbItemDesc.Text
            ' The acquisition date is passed as the picker's display text, not its Date value, so
            ' it is converted from that formatted string.
            SQLParamatars_DateOfAcquisition.Value = inForm.dtDateOfAcquisition.Text


            'insert log file for audit trail
            With inForm
                ' Records the sub-category text with the form name, year, period and "Insert" or
                ' "Update". If logging fails, nothing below runs, although master rows created
                ' above stay in place.
                bTrail = clsExtended.gf_AuditTrialInsert(.Name, "", "", "", "", "", "", .cmbCatOfAsset.Text, "", "", _
                                            gCurrentYear, .cmbPeriod.SelectedValue, sNewValues, _
                                            sTransType, False)
                If bTrail = False Then
                    gf_SaveRecord = False
                    Exit Function
                End If
            End With

            ' After this call, on an insert, SQLParamatars_TrxIDRtn.Value holds the new ID that
            ' the detail rows need.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParamatars_CompanyID, SQLParamatars_SubCategoryID, SQLParamatars_ClawBack, SQLParamatars_Description, SQLParamatars_DateOfAcquisition, SQLParamatars_TrxIDRtn, Nothing)

            'Delete existing detail records to avoid duplicates
            'added bug bAL-006 - 3 may 2011
            Try
                ' Existing details for the transaction and sub-category are removed before
                ' insertion, so saving twice does not leave two sets of detail rows. A failure
                ' here is reported and the save carries on.
                sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_DetailsDelete"

                If TransID = "0" Then
                    ' A new record takes its ID from the output parameter, and an update parses
                    ' TransID. CType throws if TransID is not numeric.
                    SQLParamatars_DTrxID.Value = SQLParamatars_TrxIDRtn.Value
                Else
                    SQLParamatars_DTrxID.Value = CType(TransID, Integer)
                End If
                SQLParamatars_DCompanyID.Value = gCompanyID
                SQLParamatars_DSubCategoryID.Value = inForm.cmbCatOfAsset.SelectedValue

                ' These parameters are passed in a different order from the insert call. SqlClient
                ' matches stored-procedure parameters by name, so the order does not matter.
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParamatars_DTrxID, SQLParamatars_DSubCategoryID, SQLParamatars_DCompanyID)
                'code end: bug bal_006
            Catch ex As Exception
                gclsError.gf_ErrorHandler(ex, True)
            End Try
            ' The detail parameter objects are filled once for the shared key fields, then the
            ' amount fields are overwritten on each pass of the loop.
            sSqlCmd = "Finproc_Trx_BalanceAllowanceCharges_DetailsInsert"
            'Insert new record
            If TransID = "0" Then
                SQLParamatars_DTrxID.Value = SQLParamatars_TrxIDRtn.Value

            Else
                SQLParamatars_DTrxID.Value = CType(TransID, Integer)
            End If
            SQLParamatars_DFiscalYear.Value = gCurrentYear
            SQLParamatars_DFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            SQLParamatars_DSubCategoryID.Value = inForm.cmbCatOfAsset.SelectedValue
            SQLParamatars_DCompanyID.Value = gCompanyID

            ' Pass 1 writes the QUALIFYING row and pass 2 the NONQUALIFYING row. Both always get
            ' written, with empty fields converted by IsDBNumberNull.
            For iLoopIndex = 1 To 2
                Select Case iLoopIndex
                    Case 1
                        SQLParamatars_DDatatype.Value = "QUALIFYING"
                        SQLParamatars_DDisposalProceed.Value = clsExtended.IsDBNumberNull(inForm.txtQualiDisposal.Text)
                        SQLParamatars_DDCost.Value = clsExtended.IsDBNumberNull(inForm.txtQualiCost.Text)
                        SQLParamatars_DAccumulatedDepreciation.Value = clsExtended.IsDBNumberNull(inForm.txtQualiAccDepreciation.Text)
                        SQLParamatars_DTWDV.Value = clsExtended.IsDBNumberNull(inForm.txtQualiTWDV.Text)
                        SQLParamatars_DNotionAllowance.Value = clsExtended.IsDBNumberNull(inForm.txtQualiNotional.Text)
                    Case 2
                        SQLParamatars_DDatatype.Value = "NONQUALIFYING"
                        SQLParamatars_DDisposalProceed.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiDisposal.Text)
                        SQLParamatars_DDCost.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiCost.Text)
                        SQLParamatars_DAccumulatedDepreciation.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiAccDepreciation.Text)
                        SQLParamatars_DTWDV.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiTWDV.Text)
                        SQLParamatars_DNotionAllowance.Value = clsExtended.IsDBNumberNull(inForm.txtNonQualiNotional.Text)
                End Select
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParamatars_DTrxID, SQLParamatars_DCompanyID, SQLParamatars_DSubCategoryID, _
            SQLParamatars_DFiscalYear, SQLParamatars_DFiscalMonth, SQLParamatars_DDatatype, SQLParamatars_DDisposalProceed, _
            SQLParamatars_DDCost, SQLParamatars_DAccumulatedDepreciation, SQLParamatars_DTWDV, SQLParamatars_DNotionAllowance, Nothing)

            Next

            ' Recomputes the movement for the saved sub-category and period after the details are
            ' in place. It must follow the detail insert so the new amounts are included.
            UpdateQualifyingAndNon(gCompanyID, inForm.cmbCatOfAsset.SelectedValue, gCurrentYear, inForm.cmbPeriod.SelectedValue)
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs the balancing allowance report for the current year and chosen period and shows it in
    ''' the main window. A range of sub-categories is fetched in full from the procedure and then
    ''' trimmed on the client side.
    ''' </summary>
    Public Function gf_LoadReport(ByRef inForm As Object) As Boolean
        '''Declare variables
        Dim ArrFromSubCat As New ArrayList

        Dim DS As DataSet

        Dim sSQLCmd As String
        Dim sReportName As String
        Dim sReportPath As String

        Dim bShowSharing As Boolean

        'parameter for report 
        Dim sFSubCategory As SqlParameter
        Dim sTSubCategory As SqlParameter
        Dim bReturn As SqlParameter
        Dim sYear As SqlParameter
        Dim sPeriod As SqlParameter
        Dim sCompanyID As SqlParameter

        Try
            '***********************Assign value for parameter*********************

            ArrFromSubCat = New ArrayList

            sYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sFSubCategory = New SqlParameter("@sFromSubCat", SqlDbType.NVarChar, 20)
            sTSubCategory = New SqlParameter("@sToSubCat", SqlDbType.NVarChar, 20)
            bReturn = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            sReportName = "Balancing Allowances / Charges"
            sReportPath = "Rpt_BalancingAllowanceCharges.rdlc"

            ' This name is the report data source passed to gf_ExecuteReport, not a command that
            ' gets executed.
            sSQLCmd = "DS_Temp_Rpt_QuanliyingSummary"

            sYear.Value = gCurrentYear
            sPeriod.Value = inForm.cmbFromPeriod.SelectedValue
            sCompanyID.Value = gCompanyID

            ' "All" and "range" both request every sub-category: the bounds run from "1" to a long
            ' run of "z", which sort around ordinary IDs. If no radio button is checked, the two
            ' sub-category parameters stay without a value.
            If inForm.rdnAll.Checked = True Or inForm.rdnrange.Checked = True Then
                sFSubCategory.Value = "1"
                sTSubCategory.Value = "zzzzzzzzzzzzzzzzzzzzzzzzzzzzz"

            ElseIf inForm.rdnspecific.Checked = True Then
                ' A specific sub-category is sent as both bounds, so the procedure returns only
                ' that one.
                sFSubCategory.Value = inForm.cmbFromSubCat.SelectedValue
                sTSubCategory.Value = inForm.cmbFromSubCat.SelectedValue
            End If
            bReturn.Value = 1

            DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_BalancingAllowanceCharges", sYear, sPeriod, sCompanyID, sFSubCategory, sTSubCategory, bReturn)

            ' For a range, FilterSubCategory builds the list from the from/to sub-category texts,
            ' and RemoveDatasetRow drops rows from the fetched dataset using that list.
            If inForm.rdnrange.Checked = True Then
                ArrFromSubCat = clsExtended.FilterSubCategory(inForm.cmbFromSubCat.Text, inForm.cmbToSubCat.Text)
                clsExtended.RemoveDatasetRow(DS, ArrFromSubCat)
            End If

            ' The report runs on the possibly trimmed dataset and opens as a child of mdiMain.
            ShowForm(gclsReport.gf_ExecuteReport(DS, sReportName, sSQLCmd, sReportPath, gCompanyName), mdiMain)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Writes four zero-valued master rows for a sub-category and period in the current year:
    ''' QUALIFYING and NONQUALIFYING, each with code type AP and CSR. It uses the update procedure
    ''' when a main row already exists and the insert procedure otherwise. The function never sets
    ''' its result, so it returns False.
    ''' </summary>
    Private Function InsertQualifyingAndNon(ByVal sSubCategory As String, ByVal sFiscalMonth As String) As Boolean
        '<== Begin ASSET-025 Qualifying & Non-Qualifying page ==>
        'Revise this function to base on MSS

        Dim DS As DataSet

        Dim SQLParamatars_CompanyId As SqlParameter
        Dim SQLParamatars_FiscalYear As SqlParameter
        Dim SQLParamatars_FiscalMonth As SqlParameter
        Dim SQLParamatars_SubCategoryID As SqlParameter

        Dim SQLParamatar_DataType As SqlParameter
        Dim SQLParamatar_CodeType As SqlParameter
        Dim SQLParamatar_HistoricalAdjust As SqlParameter
        Dim SQLParamatar_Addition As SqlParameter
        Dim SQLParamatar_Disposal As SqlParameter
        Dim SQLParamatars_FinanceType As SqlParameter

        Dim iLoopIndex As Integer
        Dim sSqlCmd As String


        Try
            SQLParamatars_CompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            SQLParamatars_FiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            SQLParamatars_FiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            SQLParamatars_SubCategoryID = New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
            SQLParamatar_DataType = New SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            SQLParamatar_CodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            SQLParamatar_HistoricalAdjust = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float, 20)
            SQLParamatar_Addition = New SqlParameter("@Addition", SqlDbType.Float, 20)
            SQLParamatar_Disposal = New SqlParameter("@Disposal", SqlDbType.Float, 20)
            SQLParamatars_FinanceType = New SqlParameter("@FinanceType", SqlDbType.NVarChar, 20)

            ' ''Check whether the transaction is existing in DB

            DS = clsConnection.gf_ExecuteDataset("Select * From M_QualifyingAndNon_Main Where CompanyID ='" & gCompanyID & _
                                                 "' AND SubCategoryID ='" & SqlLiteral(sSubCategory) & "' AND FiscalYear ='" & gCurrentYear & _
                                                 "' AND CAST(FiscalMonth as int)='" & SqlLiteral(sFiscalMonth) & "'")

            ' This existence check repeats ValidateQualifyingAndNonExits. From gf_SaveRecord this
            ' function runs only when that check found nothing, so the insert procedure is
            ' normally chosen there.
            If DS.Tables(0).Rows.Count > 0 Then
                sSqlCmd = "Finproc_M_QualifyingAndNon_MainUpdate"
            Else
                sSqlCmd = "Finproc_M_QualifyingAndNon_MainInsert"
            End If

            SQLParamatars_CompanyId.Value = gCompanyID
            SQLParamatars_FiscalYear.Value = gCurrentYear
            SQLParamatars_FiscalMonth.Value = sFiscalMonth
            SQLParamatars_SubCategoryID.Value = sSubCategory
            ' The finance type is looked up once and sent unchanged with all four rows.
            SQLParamatars_FinanceType.Value = GetFinanceType(sSubCategory)

            'Insert Qualifyinf and non 'MAINTENANCE
            For iLoopIndex = 1 To 4
                ' All four combinations carry zero historical adjustment, addition and disposal.
                ' Only DataType and CodeType differ from pass to pass.
                Select Case iLoopIndex
                    Case 1
                        SQLParamatar_DataType.Value = "QUALIFYING"
                        SQLParamatar_CodeType.Value = "AP"
                        SQLParamatar_HistoricalAdjust.Value = 0
                        SQLParamatar_Addition.Value = 0
                        SQLParamatar_Disposal.Value = 0
                    Case 2
                        SQLParamatar_DataType.Value = "NONQUALIFYING"
                        SQLParamatar_CodeType.Value = "AP"
                        SQLParamatar_HistoricalAdjust.Value = 0
                        SQLParamatar_Addition.Value = 0
                        SQLParamatar_Disposal.Value = 0
                    Case 3
                        SQLParamatar_DataType.Value = "QUALIFYING"
                        SQLParamatar_CodeType.Value = "CSR"
                        SQLParamatar_HistoricalAdjust.Value = 0
                        SQLParamatar_Addition.Value = 0
                        SQLParamatar_Disposal.Value = 0
                    Case 4
                        SQLParamatar_DataType.Value = "NONQUALIFYING"
                        SQLParamatar_CodeType.Value = "CSR"
                        SQLParamatar_HistoricalAdjust.Value = 0
                        SQLParamatar_Addition.Value = 0
                        SQLParamatar_Disposal.Value = 0
                End Select

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParamatars_CompanyId, SQLParamatars_FiscalYear, SQLParamatars_FiscalMonth, _
                                                        SQLParamatars_SubCategoryID, SQLParamatar_DataType, SQLParamatar_CodeType, SQLParamatar_HistoricalAdjust, _
                                                        SQLParamatar_Addition, SQLParamatar_Disposal, SQLParamatars_FinanceType, Nothing)
            Next


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

        '<== Begin ASSET-025 Qualifying & Non-Qualifying page ==>
    End Function

    ''' <summary>
    ''' Returns True when a QualifyingAndNon main row exists for the company, year, numeric period
    ''' and sub-category. It has no Try block, so a database error goes to the caller's handler.
    ''' </summary>
    Private Function ValidateQualifyingAndNonExits(ByVal sCompanyId As String, ByVal sSubCategory As String, ByVal sFiscalYear As String, ByVal sFiscalMonth As String) As Boolean
        '<== Begin ASSET-025 Qualifying & Non-Qualifying page ==>
        'Revise this function to base on MSS
        Dim DS As DataSet
        Dim Sql As String

        ' CAST(FiscalMonth as int) makes "5" and "05" match the same stored period.
        Sql = "SELECT * FROM M_QualifyingAndNon_Main WITH (NOLOCK) WHERE CompanyID ='" & SqlLiteral(sCompanyId) & "' AND FiscalYear ='" & SqlLiteral(sFiscalYear) & "' AND" & _
              "       CAST(FiscalMonth as int)='" & SqlLiteral(sFiscalMonth) & "' AND SubCategoryID='" & SqlLiteral(sSubCategory) & "'"


        DS = clsConnection.gf_ExecuteDataset(Sql)

        If DS.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
        '<== Begin ASSET-025 Qualifying & Non-Qualifying page ==>
    End Function

    ''' <summary>
    ''' Runs the movement procedure for one company, sub-category, year and period. Save and delete
    ''' call it last so the master totals reflect the transaction change.
    ''' </summary>
    Private Sub UpdateQualifyingAndNon(ByVal sCompanyId As String, ByVal sSubCategory As String, ByVal sFiscalYear As String, ByVal sFiscalMonth As String)
        Dim SQLParamatars_SubCategoryID As New SqlParameter("@SubCategoryID", SqlDbType.NVarChar, 20)
        Dim SQLParamatars_CompanyId As SqlParameter
        Dim SQLParamatars_FiscalYear As SqlParameter
        Dim SQLParamatars_FiscalMonth As SqlParameter
        SQLParamatars_CompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        SQLParamatars_FiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        SQLParamatars_FiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim sSqlCmd As String

        Try

            'SRS ASSET 014
            sSqlCmd = "Movement_M_QualifyingAndNon"

            ' All four values are passed as text, including the year and period.
            SQLParamatars_CompanyId.Value = sCompanyId
            SQLParamatars_SubCategoryID.Value = sSubCategory
            SQLParamatars_FiscalYear.Value = sFiscalYear
            SQLParamatars_FiscalMonth.Value = sFiscalMonth

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSqlCmd, SQLParamatars_CompanyId, SQLParamatars_SubCategoryID, SQLParamatars_FiscalYear, SQLParamatars_FiscalMonth)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the item-description combo for the selected sub-category. For FINTYPE3 sub-categories
    ''' it offers finance lease creditor item descriptions plus descriptions already saved, as a
    ''' fixed list. Otherwise it offers saved descriptions in an editable combo with the header edit
    ''' button shown.
    ''' </summary>
    Public Sub gf_LoadFinanceLeaseDesc(ByRef inForm As Trx_BalancingAllowanceCharges)
        Try
            Dim DS As DataSet
            Dim sSQLCmd As String
            'fixed bug bAL-020 Clawback for disposal of finance/lease assets incorrectly calculated, no change L request- fixed
            sSQLCmd = "SELECT DISTINCT A.ItemDescription As Description " & _
                        "FROM M_FinanceLeaseCreditor A WITH (NOLOCK) " & _
                        "INNER JOIN M_SubCategory B WITH (NOLOCK) ON " & _
                        "A.SubCategoryID = B.SubCategoryID      " & _
                        "INNER JOIN Trx_BalanceAllowanceCharges_Main C WITH (NOLOCK) ON " & _
                        "B.SubCategoryID = C.SubCategoryID " & _
                        "WHERE B.TypeOfFinancingCode = 'FINTYPE3' " & _
                        "AND B.CompanyID ='" & gCompanyID & "' AND " & _
                        "      A.CompanyID='" & gCompanyID & "' AND " & _
                        "C.CompanyID='" & gCompanyID & "' AND " & _
                        "      B.SubCategoryId='" & SqlLiteral(inForm.cmbCatOfAsset.SelectedValue) & "' " & _
                        "UNION " & _
                        "SELECT DISTINCT B.Description " & _
                        "FROM M_SubCategory A WITH (NOLOCK) " & _
                        "INNER JOIN Trx_BalanceAllowanceCharges_Main B WITH (NOLOCK) ON " & _
                        "     A.SubCategoryID = B.SubCategoryID " & _
                        "WHERE A.TypeOfFinancingCode = 'FINTYPE3' " & _
                        "AND A.CompanyID ='" & gCompanyID & "' AND " & _
                        "      B.CompanyID='" & gCompanyID & "' " & _
                        "AND A.SubCategoryId='" & SqlLiteral(inForm.cmbCatOfAsset.SelectedValue) & "'"
            ' Both halves of the UNION require the sub-category to be FINTYPE3, so any other
            ' sub-category returns no rows here and falls through to the second query.
            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            ' A FINTYPE3 sub-category with nothing saved also lands here. The second query then
            ' excludes FINTYPE3 as well, so the combo ends up empty but editable.
            If DS.Tables(0).Rows.Count <= 0 Then
                DS.Dispose()

                sSQLCmd = "SELECT DISTINCT B.Description FROM M_SubCategory A WITH (NOLOCK) " & _
                        "INNER JOIN Trx_BalanceAllowanceCharges_Main B WITH (NOLOCK) ON " & _
                        "     A.SubCategoryID = B.SubCategoryID " & _
                        "WHERE A.TypeOfFinancingCode <> 'FINTYPE3' " & _
                        "AND A.CompanyID ='" & gCompanyID & "' AND " & _
                        "      B.CompanyID='" & gCompanyID & "' " & _
                        "AND A.SubCategoryId='" & SqlLiteral(inForm.cmbCatOfAsset.SelectedValue) & "'"
                DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
                ' DropDown lets the user type a new description, and btnHeaderEdit is shown
                ' alongside it.
                inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
                inForm.btnHeaderEdit.Visible = True
            Else
                ' DropDownList restricts the choice to the listed descriptions and hides the edit
                ' button.
                inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDownList
                inForm.btnHeaderEdit.Visible = False
            End If
            ' Swapping the text box for the combo is what turns off the description-required rule
            ' in gf_Validate, since that rule needs the combo hidden.
            inForm.txtItemDesc.Visible = False
            inForm.cmbItemDesc.Visible = True
            ' The text is cleared before the new DataSource is bound, so no previous description
            ' remains in the box.
            inForm.cmbItemDesc.Text = ""
            inForm.cmbItemDesc.DataSource = DS.Tables(0)
            inForm.cmbItemDesc.DisplayMember = DS.Tables(0).Columns(0).ToString
            inForm.cmbItemDesc.ValueMember = DS.Tables(0).Columns(0).ToString


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the period combo to the period after the highest one saved for the selected
    ''' sub-category in the current year, or keeps it on the maximum period when that is already
    ''' reached. With no saved rows the selection is left alone.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Trx_BalancingAllowanceCharges)
        Dim sSQLCmd As String
        Dim DS As DataSet
        Dim MaxPeriod As String
        Dim CurrentPeriod As String
        Dim SelectPeriod As String


        Try
            MaxPeriod = clsExtended.retrieveMaxPeriod("")

            ' Header and details are joined on SubCategoryID, not TrxID, and only the numeric MAX
            ' of the period comes back.
            sSQLCmd = "SELECT MAX(CAST(B.FiscalMonth AS int)) As MaxMonth " & _
                        "FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON " & _
                        "     A.SubCategoryID = B.SubCategoryID " & _
                        "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID ='" & gCompanyID & "' AND " & _
                        "      B.FiscalYear ='" & gCurrentYear & "' AND A.SubCategoryID ='" & SqlLiteral(inform.cmbCatOfAsset.SelectedValue) & "'"

            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            ' SelectPeriod starts as the current selection and is replaced only when a later
            ' period is chosen.
            SelectPeriod = inform.cmbPeriod.SelectedValue

            With DS.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0)("MaxMonth")) Then
                        CurrentPeriod = .Rows(0)("MaxMonth")

                        ' The values are compared as text. If the highest saved month is 5 and the
                        ' maximum period is "12", period 6 is selected; if the highest saved month
                        ' equals the maximum period, that period stays selected.
                        If CurrentPeriod <> MaxPeriod Then
                            SelectPeriod = CInt(CurrentPeriod) + 1
                            inform.cmbPeriod.SelectedValue = SelectPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = CurrentPeriod
                        End If

                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the first TrxID saved for the form's sub-category and period in the current year
    ''' and writes it to the ByRef TransID. When nothing is found TransID keeps the value the caller
    ''' passed in.
    ''' </summary>
    Private Sub checkDataExits(ByRef inForm As Trx_BalancingAllowanceCharges, ByRef TransID As Integer)
        Dim sSQLCmd As String
        Dim DS As DataSet

        Try

            sSQLCmd = "SELECT TrxID " & _
                      "FROM Trx_BalanceAllowanceCharges_Details WITH (NOLOCK) " & _
                      "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND " & _
                      "      SubCategoryID ='" & SqlLiteral(inForm.cmbCatOfAsset.SelectedValue) & "' AND " & _
                      "      CAST(FiscalMonth as int)='" & SqlLiteral(inForm.cmbPeriod.SelectedValue) & "' " & _
                      "GROUP BY TrxID"
            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then
                    ' Only the first grouped TrxID is returned, even if several transactions share
                    ' the sub-category and period.
                    TransID = .Rows(0)(0)
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reports, as a string, how many joined rows exist for a sub-category and period in the
    ''' current year, and "0" on error. Because the join is on SubCategoryID, the count is
    ''' header-detail pairs and can exceed the number of transactions. A non-zero value means data
    ''' exists.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Trx_BalancingAllowanceCharges, ByVal sSubCat As String, ByVal sFPeriod As String) As String

        Dim DS As DataSet
        Dim sSQLCmd As String
        Try

            gf_CheckRow = "0"

            sSQLCmd = "SELECT * " & _
                        "FROM Trx_BalanceAllowanceCharges_Main A WITH (NOLOCK) INNER JOIN Trx_BalanceAllowanceCharges_Details B WITH (NOLOCK) ON " & _
                        "     A.SubCategoryID = B.SubCategoryID " & _
                        "WHERE A.CompanyID ='" & gCompanyID & "' AND B.FiscalYear ='" & gCurrentYear & "' AND " & _
                        "      A.SubCategoryID ='" & SqlLiteral(sSubCat) & "'AND CAST(B.FiscalMonth as int)='" & SqlLiteral(sFPeriod) & "' "

            DS = clsConnection.gf_ExecuteDataset(sSQLCmd)

            ' The integer row count is converted to text implicitly to fit the String return type.
            gf_CheckRow = DS.Tables(0).Rows.Count

        Catch ex As Exception
            gf_CheckRow = "0"
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns the financing type code of a sub-category, or "" when the sub-category is not found.
    ''' There is no Try block, so errors reach the caller, InsertQualifyingAndNon.
    ''' </summary>
    Private Function GetFinanceType(ByVal sSubCategory As String) As String
        Dim DS As DataSet
        Dim sSql As String

        ' This lookup filters by sub-category alone, not by company, and the first row returned
        ' wins.
        sSql = "SELECT TypeOfFinancingCode FROM M_SubCategory WITH (NOLOCK) WHERE SubCategoryID ='" & SqlLiteral(sSubCategory) & "'"

        DS = clsConnection.gf_ExecuteDataset(sSql)

        GetFinanceType = ""

        With DS.Tables(0)
            If .Rows.Count > 0 Then
                GetFinanceType = .Rows(0)("TypeOfFinancingCode")
            End If
        End With

        Return GetFinanceType
    End Function

    ''' <summary>
    ''' Switches the qualifying panel between finance-lease and normal layouts, based on the
    ''' selected sub-category's financing code for this company. An unknown sub-category gives the
    ''' normal layout.
    ''' </summary>
    Public Sub gf_FinLeaseCheck(ByRef inForm As Trx_BalancingAllowanceCharges)
        Dim sFinanceType As String = ""
        Dim DS As DataSet

        DS = clsConnection.gf_ExecuteDataset("SELECT TypeOfFinancingCode FROM M_SubCategory WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND " & _
                                                "      SubCategoryID='" & SqlLiteral(inForm.cmbCatOfAsset.SelectedValue) & "'")
        With DS.Tables(0)
            If .Rows.Count > 0 Then
                sFinanceType = .Rows(0)("TypeOfFinancingCode")
            End If
        End With

        ' FINTYPE3 hides clawback, notional allowance, capital allowance and the balancing figure,
        ' relabels TWDV as the lease creditor principal, and shows the finance-lease figure. The
        ' visible txtFinLeaseCA is what turns on the TWDV-not-above-cost rule in gf_Validate.
        If sFinanceType = "FINTYPE3" Then
            inForm.chkClawback.Visible = False
            inForm.lblQualiNotional.Visible = False
            inForm.txtQualiNotional.Visible = False
            inForm.lblQualiCapitalAllowance.Visible = False
            inForm.txtQualiCapitalAllowance.Visible = False
            inForm.lblQualiBABC.Visible = False
            inForm.txtBABC.Visible = False
            inForm.lblQualiTWDV.Text = "Finance Lease Creditor (Principal Portion)" 'changed text to be similar as the text at top : on 12/9/2013
            inForm.lblFinLeaseCA.Visible = True
            inForm.txtFinLeaseCA.Visible = True
        Else
            inForm.chkClawback.Visible = True
            inForm.lblQualiNotional.Visible = True
            inForm.txtQualiNotional.Visible = True
            inForm.lblQualiCapitalAllowance.Visible = True
            inForm.txtQualiCapitalAllowance.Visible = True
            inForm.lblQualiBABC.Visible = True
            inForm.txtBABC.Visible = True
            inForm.lblQualiTWDV.Text = "TWDV"
            inForm.lblFinLeaseCA.Visible = False
            inForm.txtFinLeaseCA.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Works out the qualifying CSR carry-forward amount for a sub-category into the ByRef
    ''' dTotalCarryForward, adjusted for this period's disposals or transfers depending on the
    ''' flags. With both flags False the result stays 0. With both True the transfer form overwrites
    ''' the disposal form.
    ''' </summary>
    Public Sub retrieveCFQualiAndNon(ByRef sSubCategory As String, ByRef sFiscalMonth As String, ByRef dTotalCarryForward As Double, Optional ByVal bExcludeDisposal As Boolean = False, Optional ByVal bExcludeTransfer As Boolean = False)
        '<== Begin ASSET-025 Qualifying & Non-Qualifying page ==>
        'Revise this function to base on MSS
        Dim dAccumQualify As Double
        Dim dAmountQualiFrom As Double
        Dim dAmountQualiTo As Double
        Dim dDisposalQuali As Double
        Dim DS As DataSet
        Dim sSqlCmd As String
        Try
            dDisposalQuali = 0
            dAmountQualiFrom = 0
            dAccumQualify = 0
            ' Every component starts at 0, so a query that returns nothing leaves its part out of
            ' the total.
            dTotalCarryForward = 0
            dAmountQualiTo = 0

            ' Sums the qualifying CSR disposals recorded for the current year and the given
            ' period; ISNULL turns no rows into 0.
            sSqlCmd = "SELECT ISNULL(SUM(Disposal),0) AS QualifyingAmount FROM Select_QualifyingandNon " & _
                      "WHERE DataType ='QUALIFYING' AND CodeType='CSR' AND  FiscalYear ='" & gCurrentYear & "' " & _
                      "AND CompanyID='" & gCompanyID & "' AND  SubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                      "AND CAST(FiscalMonth AS int)='" & SqlLiteral(sFiscalMonth) & "'"

            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dDisposalQuali = .Rows(0)("QualifyingAmount")
            End With

            DS.Dispose()

            'Calculate Qualifying transfer out for the period
            sSqlCmd = "SELECT ISNULL(Amount,0)*-1 AS TransferFrom FROM M_QualifyingAndNon_Details " & _
                      "WHERE CompanyID='" & gCompanyID & "' AND FromSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                      "AND FiscalYear='" & gCurrentYear & "' AND FiscalMonth ='" & SqlLiteral(sFiscalMonth) & "' " & _
                      "AND FromType ='QUALIFYING' AND CodeType='CSR'"
            ' Transfers out of this sub-category in the given period are negated. Only the first
            ' row's Amount is read, without a SUM.
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAmountQualiTo = .Rows(0)("TransferFrom")
            End With

            DS.Dispose()

            'Calculate Qualifying transfer in for the period
            sSqlCmd = "SELECT ISNULL(Amount,0) AS TransferTo FROM M_QualifyingAndNon_Details " & _
                     "WHERE CompanyID='" & gCompanyID & "' AND ToSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                     "AND FiscalYear='" & gCurrentYear & "' AND FiscalMonth ='" & SqlLiteral(sFiscalMonth) & "' " & _
                    "AND ToType ='QUALIFYING' AND CodeType='CSR'"
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                ' Incoming transfers for the same period are added, so dAmountQualiTo is the
                ' period's net transfer: in minus out.
                If .Rows.Count > 0 Then dAmountQualiTo = dAmountQualiTo + .Rows(0)("TransferTo")
            End With

            DS.Dispose()
            'Calculate Qualifying transfer out up to the max period
            sSqlCmd = "SELECT ISNULL(SUM(Amount),0)*-1 AS TransferFrom FROM M_QualifyingAndNon_Details " & _
                                "WHERE CompanyID='" & gCompanyID & "' AND FromSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                                "AND FiscalYear='" & gCurrentYear & "' AND FiscalMonth <=CAST('" + clsExtended.retrieveMaxPeriod("") + "'AS int) " & _
                                "AND FromType ='QUALIFYING' AND CodeType='CSR'"
            ' Net transfers for the current year up to the maximum period, outgoing negated here
            ' and incoming added below, make up dAmountQualiFrom.
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAmountQualiFrom = .Rows(0)("TransferFrom")
            End With

            DS.Dispose()

            'Calculate Qualifying transfer in up to the max period
            sSqlCmd = "SELECT ISNULL(SUM(Amount),0) AS TransferTo FROM M_QualifyingAndNon_Details " & _
                     "WHERE CompanyID='" & gCompanyID & "' AND ToSubCategoryID='" & SqlLiteral(sSubCategory) & "' " & _
                     "AND FiscalYear='" & gCurrentYear & "' AND FiscalMonth <=CAST('" + clsExtended.retrieveMaxPeriod("") + "'AS int) " & _
                    "AND ToType ='QUALIFYING' AND CodeType='CSR'"
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAmountQualiFrom = dAmountQualiFrom + .Rows(0)("TransferTo")
            End With
            DS.Dispose()

            'Accum Qualifying
            sSqlCmd = "SELECT ISNULL(SUM(Addition)  + SUM(HistoricalAdjustment) - SUM(Disposal),0) AS Bf_Quanlifying  " & _
                                         "FROM Select_QualifyingandNon WHERE (FiscalYear='" + clsExtended.retrievePreviousFinancialYear() + "' AND " & _
                                         "CAST(FiscalMonth AS int) ='99') AND SubCategoryID='" & SqlLiteral(sSubCategory) & "' AND  " & _
                                         "CompanyID='" & gCompanyID & "' AND DataType ='QUALIFYING' AND CodeType='CSR'"
            ' The brought-forward balance is additions plus historical adjustments less disposals
            ' from period 99 of the previous financial year. If any of the three sums is NULL, the
            ' whole expression is NULL and ISNULL gives 0.
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAccumQualify = .Rows(0)("Bf_Quanlifying")
            End With

            DS.Dispose()

            sSqlCmd = "SELECT ISNULL(SUM(Addition)  + SUM(HistoricalAdjustment) - SUM(Disposal),0) AS Bf_Quanlifying  " & _
                                         "FROM Select_QualifyingandNon WHERE (FiscalYear='" & gCurrentYear & "' AND " & _
                                         "CAST(FiscalMonth AS int) <=CAST('" + clsExtended.retrieveMaxPeriod("") + "'AS int)) AND SubCategoryID='" & SqlLiteral(sSubCategory) & "' AND  " & _
                                         "CompanyID='" & gCompanyID & "' AND  DataType ='QUALIFYING' AND CodeType='CSR'"
            ' The current year's own balance up to the maximum period is added onto the
            ' brought-forward figure.
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAccumQualify = dAccumQualify + .Rows(0)("Bf_Quanlifying")
            End With

            DS.Dispose()

            ' Previous-year period 99 transfers out of this sub-category are negated and added,
            ' and the next query adds transfers in, so dAccumQualify includes the net transfers
            ' carried over.
            sSqlCmd = "SELECT ISNULL(Sum(Amount)* -1,0)  AS Bf_TransferFromQuanlifying FROM M_QualifyingAndNon_Details  " & _
                    "WHERE (FiscalYear='" & clsExtended.retrievePreviousFinancialYear() & "' AND CAST(FiscalMonth AS int) ='99') AND " & _
                    "FromSubCategoryID='" & SqlLiteral(sSubCategory) & "' AND CompanyID='" & gCompanyID & "' AND FromType ='QUALIFYING' AND CodeType='CSR'"
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAccumQualify = dAccumQualify + .Rows(0)("Bf_TransferFromQuanlifying")
            End With

            sSqlCmd = "SELECT ISNULL(Sum(Amount)* 1,0) AS Bf_TransferToQuanlifying  FROM M_QualifyingAndNon_Details  " & _
                    "WHERE (FiscalYear='" & clsExtended.retrievePreviousFinancialYear() & "' AND CAST(FiscalMonth AS int) ='99') AND " & _
                    "ToSubCategoryID='" & SqlLiteral(sSubCategory) & "' AND CompanyID='" & gCompanyID & "' AND ToType ='QUALIFYING' AND CodeType='CSR' "
            DS = clsConnection.gf_ExecuteDataset(sSqlCmd)
            With DS.Tables(0)
                If .Rows.Count > 0 Then dAccumQualify = dAccumQualify + .Rows(0)("Bf_TransferToQuanlifying")
            End With

            ' Worked case: brought-forward 30,000 plus current year 10,000 gives dAccumQualify
            ' 40,000. Net transfers to the maximum period are 2,000 and this period's disposals
            ' 5,000. Excluding disposals gives 2,000 + 40,000 + 5,000 = 47,000. Excluding
            ' transfers with a period net transfer of 1,500 gives 2,000 + 40,000 − 1,500 = 40,500.
            If bExcludeDisposal Then dTotalCarryForward = dAmountQualiFrom + dAccumQualify + dDisposalQuali
            ' code begin: 07 sept 2011 - add condition so cf quali remain after transferring to other sub cats
            If bExcludeTransfer Then dTotalCarryForward = dAmountQualiFrom + dAccumQualify - dAmountQualiTo
            ' code end: 07 sept 2011

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first distinct Description found for a TrxID and numeric period in the current
    ''' year, or "" if none. Errors are swallowed with no handler call, and an audit step that
    ''' relies on this value still goes ahead with an empty string.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByVal sFinCode As String, ByVal sFiscalMonth As String) As String
        Dim sSQL As String
        Dim DS As DataSet
        Try
            gf_RetrieveRecord = ""

            DS = New DataSet
            sSQL = "SELECT DISTINCT Description FROM Trx_BalanceAllowanceCharges_Details A WITH (NOLOCK) INNER JOIN M_SubCategory B WITH (NOLOCK) ON " & _
                    "     A.SubCategoryID = B.SubCategoryID And A.CompanyID = B.CompanyID WHERE A.CompanyID = '" & gCompanyID & "' AND TrxID = '" & SqlLiteral(sFinCode) & "' AND " & _
                    "       FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & SqlLiteral(sFiscalMonth) & "'"

            ' The empty DataSet created above is replaced by the query result. Checking the table
            ' count guards against a result with no tables.
            DS = clsConnection.gf_ExecuteDataset(sSQL)
            With DS
                If .Tables.Count > 0 Then
                    With DS.Tables(0)
                        If .Rows.Count > 0 Then gf_RetrieveRecord = .Rows(0).Item("Description")
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try
    End Function
    ''' <summary>
    ''' Checks the user group's save right when blnIsSave is True and the delete right otherwise,
    ''' both under "SingleSetupTranx". An error denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            'set default value
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleSetupTranx", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Turns any value into text and doubles single quotes, so a'b becomes a''b inside a quoted SQL
    ''' literal. Convert.ToString maps Nothing to an empty string.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region

End Class
