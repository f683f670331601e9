' Backs an equity-component form for asset items: it sets up the form's lookups, grid and number
' boxes, checks entries, and reads and writes one main record per company, fiscal year, fiscal
' month and asset item, together with two detail carry amounts coded HA and CF. Reads go through
' pf_ExecuteDataset, with every value sent as text by pf_TextParam, while writes go through stored
' procedures between gf_BeginTrans and gf_CommitTrans or gf_RollbackTrans. gf_SaveRecord chooses
' insert or update from whether sFinCode is empty, and the second gf_RetrieveRecord overload
' produces exactly that empty or found code. On update, gf_SaveRecord first calls gf_DeleteRecord
' with bAll False to clear the detail rows, then rewrites the main row and calls pf_SaveDetail.
' gs_RetrieveRecordIncludeBalBF fills the stored figures for a chosen month plus the
' brought-forward values from earlier months.
Option Explicit On

Imports FinDefTax.clsError
Imports DrateTix
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class clsTrxAREquityComponent

    Inherits clsData


#Region "Variable Declaration"
    ''' <summary>
    ''' Used only by the second gf_IntializeForm overload, which calls its gf_MainCat and gf_SubCat
    ''' while setting the category lookups; one instance lives as long as this object.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
#End Region

#Region "Overide Function"

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        'Not Use
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

#End Region

#Region "Overload Function"
    ''' <summary>
    ''' Sets up the summary screen in a fixed order: grid of every record for the current company
    ''' and year, period controls, asset type lookup, the year's statutory tax rate, then the info
    ''' hints. An error is passed to gclsError.gf_ErrorHandler and the remaining steps are skipped.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                              ByRef txtYear As FMerge_TextBox, _
                              ByRef cboPeriod As FMerge_LookUp, _
                              ByRef lblPeriod As Label, _
                              ByRef cboAssetType As FMerge_LookUp, _
                              ByRef ErrorProvider As ErrorProvider, _
                              ByRef InfoProvider As ErrorProvider, _
                              ByRef txtIncomeComTaxRateDiff As FMerge_NumberBox, _
                              ByRef txtChgTaxRate As FMerge_NumberBox, _
                              ByRef txtStatutoryTaxRate As FMerge_NumberBox) As Boolean
        Try
            Dim sSql As String
            Dim ds As DataSet

            ' FiscalMonth is cast to int for ordering so that, for example, period 10 sorts after
            ' period 9 rather than between 1 and 2 as text would; within a month, rows then sort
            ' by item code.
            sSql = "SELECT Fin_AR_EquityComponents_Code, B.Code, B.Description, FiscalMonth" & _
                    " FROM Trx_AR_EquityComponents_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_Item_Code = B.Fin_AR_Item_Code" & _
                    " WHERE A.CompanyID = @CompanyID AND FiscalYear = @FiscalYear" & _
                    " ORDER BY CAST(FiscalMonth AS int), B.Code"

            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear))

            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()

                ' The key column is only hidden, so it stays in the grid's data and can still be
                ' read from a selected row.
                .Columns("Fin_AR_EquityComponents_Code").Visible = False

                .Columns("Code").HeaderText = "Asset Item Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Asset Item Description"
                .Columns("Description").Width = 300
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Initial financial year and period
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            With cboAssetType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            '//Retrieved the statutory tax rate
            sSql = "SELECT AboveTaxRate FROM M_TaxRate WITH (NOLOCK) WHERE CompanyID = @CompanyID" & _
                    " AND FiscalYear = @FiscalYear"

            ds.Dispose()
            ' Only the first row's AboveTaxRate is shown; if no rate is stored for the year, the
            ' box keeps whatever text it already had.
            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' FormatNumber's second argument False converts to 0, so the value is
                            ' shown with no digits after the decimal point; the other FormatNumber
                            ' calls in this class format the same way.
                            txtStatutoryTaxRate.Text = FormatNumber(.Rows(0).Item(0), False)
                        End If
                    End With
                End If
            End With

            '//Display information message
            InfoProvider.SetError(txtIncomeComTaxRateDiff, resourcesError.GetString("TaxRateDiffFormula"))
            ' InfoProvider is a second ErrorProvider used for hints, so the ErrorProvider.Clear on
            ' the next line leaves these two messages in place.
            InfoProvider.SetError(txtChgTaxRate, resourcesError.GetString("ChangeInTaxRate"))

            ErrorProvider.Clear()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Given the selected asset item, reads its asset type, main category and sub category by
    ''' joining the item to the sub-category and main-category tables, and only when chkFilterOption
    ''' is ticked selects those three values in the lookups. With no matching row or the box
    ''' unticked, the lookups are left as they were; errors go to the error handler.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As FMerge_LookUp, _
                                       ByRef chkFilterOption As CheckBox, _
                                       ByRef cboAssetType As FMerge_LookUp, _
                                       ByRef cboMainCat As FMerge_LookUp, _
                                       ByRef cboSubCat As FMerge_LookUp) As Boolean
        Dim ds As DataSet
        Dim sSql As String

        Try
            ds = New DataSet

            sSql = "SELECT Fin_AR_AssetType_Code, B.Fin_AR_MainCategory_Code, A.Fin_AR_SubCategory_Code" & _
                    " FROM M_AR_AssetItem A WITH (NOLOCK) INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code" & _
                    "      INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code WHERE A.CompanyID = @CompanyID AND" & _
                    "       Fin_AR_Item_Code = @ItemCode"

            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), _
                                   pf_TextParam("@ItemCode", cboAssetItem.Text("Fin_AR_Item_Code")))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            '-- Change value for asset type, main category, sub category when user click on edit
                            If chkFilterOption.Checked = True Then
                                ' Order matters: each of gf_MainCat and gf_SubCat is handed its
                                ' parent lookup only after that parent's value has been set, and
                                ' the child value is picked only after the call has run.
                                cboAssetType.ReturnID(CStr(.Rows(0).Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")

                                '-- Entering the main category description
                                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                                cboMainCat.ReturnID(CStr(.Rows(0).Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")

                                '-- Entering the sub category description
                                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                                cboSubCat.ReturnID(CStr(.Rows(0).Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                            End If
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads the stored figures for the selected item and period, plus the brought-forward values.
    ''' Each box is written only when its query returns a row, so a box with no data keeps its
    ''' previous text. Any error stops the load, is reported, and leaves the boxes filled so far.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboAssetItem As FMerge_LookUp, ByRef sFiscalMonth As String, _
                                             ByRef txtPrevTaxRate As FMerge_NumberBox, ByRef txtCurrentTaxRate As FMerge_NumberBox, _
                                             ByRef txtBFCurent As FMerge_NumberBox, ByRef txtCurrent As FMerge_NumberBox, _
                                             ByRef txtHACarryingAmount As FMerge_NumberBox, ByRef txtCFCarryAmount As FMerge_NumberBox, _
                                             ByRef txtBFCarryingAmount As FMerge_NumberBox, ByRef txtHATaxRate As FMerge_NumberBox, _
                                             ByRef txtCFTaxRate As FMerge_NumberBox, ByRef txtHALiabilities As FMerge_NumberBox)

        Dim ds As DataSet
        Dim objSqlParamBFCarryAmount As SqlClient.SqlParameter
        Dim objSqlParamCompanyID As SqlClient.SqlParameter
        Dim objSqlParamFinAssetItemCode As SqlClient.SqlParameter
        Dim objSqlParamFiscalMonth As SqlClient.SqlParameter
        Dim objSqlParamFiscalYear As SqlClient.SqlParameter
        Dim sSql As String
        Dim sSp As String
        Dim i As Integer
        Dim sFinItemCode As String

        Try
            ds = New DataSet

            ' The stored procedure is called only at the end, to get the brought-forward carrying
            ' amount.
            sSp = "Finproc_Trx_AR_EquityComponents_Select"
            sFinItemCode = cboAssetItem.Text("Fin_AR_Item_Code")

            '//Retrieve Tax Rate
            sSql = "SELECT DISTINCT PreviousYearTaxRate, CurrentYearTaxRate" & _
                    " FROM Trx_AR_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" & _
                    " AND FiscalYear = @FiscalYear AND       Fin_AR_Item_Code = @ItemCode"

            ' DISTINCT collapses repeated rate pairs, but if months of the same year hold
            ' different rates, only the first row returned is shown and no ORDER BY fixes which
            ' one that is.
            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear), _
                                   pf_TextParam("@ItemCode", sFinItemCode))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Rates go through gf_NumBoxFormatNumber, while the amounts below go
                            ' through FormatNumber with no decimal places.
                            txtPrevTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(IsDBNumberNull(.Rows(0).Item("PreviousYearTaxRate")))
                            txtCurrentTaxRate.Text = clsExtend.gf_NumBoxFormatNumber(IsDBNumberNull(.Rows(0).Item("CurrentYearTaxRate")))
                        End If
                    End With
                End If
            End With

            '//Details table
            sSql = "SELECT LessIncomeComponent, CodeType, CarryAmount" & _
                    " FROM Trx_AR_EquityComponents_Main A WITH (NOLOCK) INNER JOIN" & _
                    " Trx_AR_EquityComponents_Details B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_EquityComponents_Code = B.Fin_AR_EquityComponents_Code" & _
                    " WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear" & _
                    " AND       Fin_AR_Item_Code = @ItemCode" & _
                    " AND CAST(A.FiscalMonth AS INT) = @FiscalMonth"

            ds.Dispose()
            ' The join yields one row per detail line, so LessIncomeComponent, a main-table column
            ' (the next query sums it from that table alone), repeats on every row and the first
            ' row supplies it. Months are compared as integers.
            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear), _
                                   pf_TextParam("@ItemCode", sFinItemCode), pf_TextParam("@FiscalMonth", sFiscalMonth))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtCurrent.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("LessIncomeComponent")), False)

                            '//Set Equity component carry amount for End of period and Begining of year
                            For i = 0 To .Rows.Count - 1
                                ' HA rows fill the HA box and every other CodeType fills the CF
                                ' box. pf_SaveDetail writes one HA and one CF row per save; if
                                ' more rows of a kind existed, the last one read would win.
                                If .Rows(i).Item("CodeType") = "HA" Then
                                    txtHACarryingAmount.Text = FormatNumber(IsDBNumberNull(.Rows(i).Item("CarryAmount")), False)
                                Else
                                    txtCFCarryAmount.Text = FormatNumber(IsDBNumberNull(.Rows(i).Item("CarryAmount")), False)
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' Brought-forward current component is the sum for the same item and year over months
            ' numerically before the selected one. The outer ISNULL returns 0 instead of NULL when
            ' there are no earlier months, so one row always comes back and the box is always
            ' written. Example: months 1, 2 and 3 storing 100, 50 and 25, with month 3 selected,
            ' give 150.
            sSql = "SELECT ISNULL(SUM(ISNULL(LessIncomeComponent,0)),0) AS LessIncomeComponent FROM Trx_AR_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" & _
                             " AND FiscalYear = @FiscalYear AND       Fin_AR_Item_Code = @ItemCode" & _
                             " AND CAST(FiscalMonth AS INT) < @FiscalMonth"

            ds.Dispose()
            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear), _
                                   pf_TextParam("@ItemCode", sFinItemCode), pf_TextParam("@FiscalMonth", sFiscalMonth))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtBFCurent.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("LessIncomeComponent")), False)
                        End If
                    End With
                End If
            End With

            '//Call SP B/F
            objSqlParamCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            objSqlParamFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            objSqlParamFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ' The item code is typed Int here, while company, year and month are passed as text.
            objSqlParamFinAssetItemCode = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            objSqlParamBFCarryAmount = New SqlParameter("@bfCarryAmount", SqlDbType.Float)

            objSqlParamCompanyID.Value = gCompanyID
            objSqlParamFiscalYear.Value = gCurrentYear
            objSqlParamFiscalMonth.Value = sFiscalMonth
            objSqlParamFinAssetItemCode.Value = sFinItemCode
            objSqlParamBFCarryAmount.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSp, objSqlParamCompanyID, objSqlParamFiscalYear, _
                                      objSqlParamFiscalMonth, objSqlParamFinAssetItemCode, objSqlParamBFCarryAmount)

            ' Unlike the boxes above, this one is written without a row check, since the output
            ' parameter is read directly.
            txtBFCarryingAmount.Text = FormatNumber(objSqlParamBFCarryAmount.Value, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entry form in a fixed order and stops at the first failure, setting one error
    ''' icon and returning False. If every check passes, the True set at the start is returned; an
    ''' exception is reported and also gives False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef chkFilterOption As CheckBox, ByRef cboPeriod As FMerge_LookUp, _
                                ByRef cboType As FMerge_LookUp, ByRef cboMainCat As FMerge_LookUp, _
                                ByRef cboSubCat As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, _
                                ByRef txtPrevTaxRate As FMerge_NumberBox, ByRef txtCurrentTaxRate As FMerge_NumberBox) As Boolean

        Dim ds As DataSet
        Dim sSql As String
        Dim sFinAssetItemCode As String

        Try
            gf_Validate = True
            ErrorProvider.Clear()

            ds = New DataSet
            sFinAssetItemCode = ""

            '//Period Validation
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            '//Asset Type Validation
            If chkFilterOption.Checked = False Then
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, resourcesError.GetString("InvARAssetType"))
                    Return False
                End If

                '//Main Category Validation
                If cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    Return False
                End If

                '//Sub Category Validation
                If cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    Return False
                End If
            End If

            '//Asset Item Code
            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("InvalidAssetItemDesc"))
                Return False
            End If

            '//Not allow to add when AR Profile not setup
            If gf_DetermineIsARProfileExists() = False Then
                ErrorProvider.SetError(cboAssetItem, resourcesError.GetString("NoARProfile"))
                Return False
            End If

            sFinAssetItemCode = cboAssetItem.Text("Fin_AR_Item_Code")

            '//Check duplicate record
            sSql = "SELECT * FROM Trx_AR_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" & _
                    " AND FiscalYear = @FiscalYear AND       FiscalMonth = @FiscalMonth" & _
                    " AND Fin_AR_Item_Code = @ItemCode"

            ' When editing, the record's own code is excluded, so saving it unchanged is not taken
            ' as a duplicate of itself. When adding, any row with the same company, year, month
            ' and item counts. @FinCode is always passed and is simply unused when this clause is
            ' not added.
            If sFinCode <> "" Then
                sSql = sSql & " AND  Fin_AR_EquityComponents_Code <> @FinCode"
            End If

            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear), _
                                   pf_TextParam("@FiscalMonth", cboPeriod.Text("FiscalMonth")), _
                                   pf_TextParam("@ItemCode", sFinAssetItemCode), pf_TextParam("@FinCode", sFinCode))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' With periods in use, both the period and the item get the duplicate
                            ' icon; in yearly mode only the item does.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ErrorProvider.SetError((cboAssetItem), resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False

                        End If
                    End With
                End If
            End With

            '//Validate Tax Rate
            ' Prev Tax Rate
            If clsExtended.IsDBNumberNull(DirectCast(txtPrevTaxRate, TextBox).Text) < 0 Or _
               clsExtended.IsDBNumberNull(DirectCast(txtPrevTaxRate, TextBox).Text) > 100 Then

                ErrorProvider.SetError(txtPrevTaxRate, resourcesError.GetString("PercentErr"))
                Return False
            End If

            ' Current Tax Rate
            If clsExtended.IsDBNumberNull(DirectCast(txtCurrentTaxRate, TextBox).Text) < 0 Or _
               clsExtended.IsDBNumberNull(DirectCast(txtCurrentTaxRate, TextBox).Text) > 100 Then

                ErrorProvider.SetError(txtCurrentTaxRate, resourcesError.GetString("PercentErr"))
                Return False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes a record's detail rows and, when bAll is True, also audits and deletes its main row
    ''' inside a transaction begun and ended here. With bAll False, no transaction is begun,
    ''' committed or rolled back here; gf_SaveRecord uses that form inside its own transaction to
    ''' clear details before an update. An empty sFinCode returns False at once.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        Dim sItemCode As String
        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sDescription As String

        Dim objSQLParam As SqlClient.SqlParameter
        Dim sSp As String

        Try
            '//initialize variable
            sFiscalYear = ""
            sFiscalMonth = ""
            sItemCode = ""
            sDescription = ""

            If sFinCode = "" Then Exit Function

            If bAll = True Then 'as by right if delete main, delete details must be true
                gf_BeginTrans()
            End If

            '//Detail
            objSQLParam = New SqlParameter("@Fin_AR_EquityComponents_Code", SqlDbType.Int) With {.Value = sFinCode}
            sSp = "Finproc_Trx_AR_EquityComponents_DetailsDelete"


            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSp, objSQLParam)


            If bAll = True Then 'as by right if delete main, delete details must be true

                '//Retrieve existing code to audit trail
                gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sItemCode, sDescription)


                '//Insert audit trial
                If gf_AuditTrialInsert(sFormName, "", "", "", "", "", sItemCode, sDescription, "", _
                                       "", sFiscalYear, sFiscalMonth, "", "Delete", True) = False Then 'Information who is delete
                    gf_DeleteRecord = False
                    gf_RollbackTrans()
                    Exit Function
                End If

                '//Main
                sSp = "Finproc_Trx_AR_EquityComponents_MainDelete"

                gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSp, objSQLParam)

            End If

            If bAll = True Then
                gf_CommitTrans()
            End If

            gf_DeleteRecord = True
            Exit Function

        Catch ex As Exception
            ' Only the bAll path began a transaction, so only it rolls back here. With bAll False
            ' the error is reported and False returned, and gf_SaveRecord then rolls back its own
            ' transaction.
            If bAll = True Then 'as by right if delete main, delete details must be true
                gf_RollbackTrans()
            End If
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function


    ''' <summary>
    ''' Saves one record inside a transaction: an empty sFinCode inserts a new main row; otherwise
    ''' the existing detail rows are cleared and the main row is updated. The audit entry is written
    ''' before the main procedure, and the two detail rows after it, using the record code. A
    ''' failure at any step rolls back and returns False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboAssetItem As FMerge_LookUp, _
                                  ByRef txtPrevTaxRate As FMerge_NumberBox, _
                                  ByRef txtCurrentTaxRate As FMerge_NumberBox, _
                                  ByRef txtHACarryingAmount As FMerge_NumberBox, _
                                  ByRef txtCFCarryAmount As FMerge_NumberBox, _
                                  ByRef txtCurrent As FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Dim sMode As String
        Dim sSp As String
        Dim objSqlParamCompanyID As SqlClient.SqlParameter
        Dim objSqlParamFiscalYear As SqlClient.SqlParameter
        Dim objSqlParamFiscalMonth As SqlClient.SqlParameter
        Dim objSqlParamFinAssetItemCode As SqlClient.SqlParameter
        Dim objSqlParamPrevTaxRate As SqlClient.SqlParameter
        Dim objSqlParamCurrTaxRate As SqlClient.SqlParameter
        Dim objSqlParamCurrent As SqlClient.SqlParameter
        Dim objSqlParamReturnCode As SqlClient.SqlParameter

        Try
            '//Initialize variable
            sMode = ""

            '//Build SQL Parameter
            objSqlParamCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            objSqlParamFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            objSqlParamFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            objSqlParamFinAssetItemCode = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            objSqlParamPrevTaxRate = New SqlParameter("@PreviousYearTaxRate", SqlDbType.Decimal)
            objSqlParamCurrTaxRate = New SqlParameter("@CurrentYearTaxRate", SqlDbType.Decimal)
            objSqlParamCurrent = New SqlParameter("@LessIncomeComponent", SqlDbType.Decimal)
            objSqlParamReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            gf_BeginTrans()

            If sFinCode = "" Then
                sSp = "Finproc_Trx_AR_EquityComponents_MainInsert"
                ' On insert, the procedure returns the new record code through this output
                ' parameter, and its Value is passed to pf_SaveDetail afterwards.
                objSqlParamReturnCode.Direction = ParameterDirection.Output
                objSqlParamReturnCode.Value = ""
                objSqlParamReturnCode.Value = 0
                sMode = "Insert"
            Else
                '//Re-arrange the SP assigning
                sSp = "Finproc_Trx_AR_EquityComponents_MainUpdate"
                ' On update, the same variable is replaced by an input parameter carrying the
                ' existing code, so the procedure call and pf_SaveDetail below get the code in the
                ' same position on both paths.
                objSqlParamReturnCode = New SqlParameter("@Fin_AR_EquityComponents_Code", SqlDbType.Int) With {.Value = sFinCode}
                ' With bAll False, only the detail rows go and no separate transaction is started.
                ' The main row is kept for the update, and new detail rows are inserted by
                ' pf_SaveDetail afterwards.
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    gf_RollbackTrans()
                    Exit Function
                End If
                sMode = "Update"
            End If

            '//Assign Value
            objSqlParamCompanyID.Value = gCompanyID
            objSqlParamFiscalYear.Value = gCurrentYear
            objSqlParamFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            objSqlParamFinAssetItemCode.Value = cboAssetItem.Text("Fin_AR_Item_Code")
            objSqlParamPrevTaxRate.Value = clsExtended.IsDBNumberNull(txtPrevTaxRate.Text)
            objSqlParamCurrTaxRate.Value = clsExtended.IsDBNumberNull(txtCurrentTaxRate.Text)
            objSqlParamCurrent.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)

            '//Audit Trial
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboAssetItem.Text("Code"), cboAssetItem.Text, "", "", _
                                   gCurrentYear, objSqlParamFiscalMonth.Value, "", sMode, True) = False Then

                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If

            '//Calling Store Procedure
            gf_ExecuteStoredProcedure(True, 4, sSp, objSqlParamCompanyID, objSqlParamFiscalYear, objSqlParamFiscalMonth, _
                                                                                objSqlParamFinAssetItemCode, objSqlParamPrevTaxRate, _
                                                                                objSqlParamCurrTaxRate, objSqlParamCurrent, objSqlParamReturnCode)

            '//Calling Save Detail
            If pf_SaveDetail(objSqlParamReturnCode.Value, txtHACarryingAmount, txtCFCarryAmount) = False Then
                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If
            gf_CommitTrans()

            Return True
        Catch ex As Exception
            gf_SaveRecord = False
            gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts exactly two detail rows for the record: HA from txtHACarryingAmount and CF from
    ''' txtCFCarryAmount. One set of parameters is reused, changing only the type and amount between
    ''' the two calls. An error is reported and returns False, which makes gf_SaveRecord roll back
    ''' its transaction.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, _
                                   ByRef txtHACarryingAmount As FMerge_NumberBox, _
                                   ByRef txtCFCarryAmount As FMerge_NumberBox) As Boolean
        Dim sSp As String
        Dim objSqlParamFinCode As SqlClient.SqlParameter
        Dim objSqlParamCodeType As SqlClient.SqlParameter
        Dim objSqlParamValue As SqlClient.SqlParameter
        Dim nIndex As Integer

        Try
            pf_SaveDetail = True
            sSp = "Finproc_Trx_AR_EquityComponents_DetailsInsert"

            '//Build SQL Parameter
            objSqlParamFinCode = New SqlParameter("@Fin_AR_EquityComponents_Code", SqlDbType.Int)
            objSqlParamCodeType = New SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            objSqlParamValue = New SqlParameter("@CarryAmount", SqlDbType.Decimal)

            objSqlParamFinCode.Value = sFinCode

            For nIndex = 1 To 2
                Select Case nIndex
                    Case 1 '//Begin of period
                        objSqlParamCodeType.Value = "HA"
                        objSqlParamValue.Value = clsExtended.IsDBNumberNull(txtHACarryingAmount.Text)
                    Case 2 '//End of period
                        objSqlParamCodeType.Value = "CF"
                        objSqlParamValue.Value = clsExtended.IsDBNumberNull(txtCFCarryAmount.Text)
                End Select
                gf_ExecuteStoredProcedure(True, 4, sSp, objSqlParamFinCode, objSqlParamCodeType, objSqlParamValue)
            Next

        Catch ex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the audit fields for a record. If no row is found, the outputs keep the values the
    ''' caller gave them (gf_DeleteRecord passes empty strings); an error is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                             ByRef sFiscalYear As String, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, _
                                             ByRef sDescription As String) As Boolean
        Dim sSql As String
        Dim ds As DataSet

        Try
            ds = New DataSet

            ' Looks up by record code within the current company. Because of the inner join, a
            ' main row whose item has no row in M_AR_AssetItem also yields nothing.
            sSql = "SELECT FiscalYear, FiscalMonth, Code, Description" & _
                    " FROM Trx_AR_EquityComponents_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_Item_Code = B.Fin_AR_Item_Code" & _
                    " WHERE A.CompanyID = @CompanyID AND Fin_AR_EquityComponents_Code = @FinCode"


            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FinCode", sFinCode))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Passes the error back to gf_DeleteRecord, whose handler rolls back and reports it.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads a chosen record into the form by selecting its period and asset item in the two
    ''' lookups. The query filters on record code alone, not on company. True is returned whether or
    ''' not a row is found; only an error returns False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As FMerge_LookUp, _
                                      ByRef cboAssetItem As FMerge_LookUp) As Boolean
        Dim ds As DataSet
        Dim sSql As String

        Try
            ds = New DataSet

            sSql = "SELECT FiscalMonth, Fin_AR_Item_Code FROM Trx_AR_EquityComponents_Main WITH (NOLOCK) WHERE Fin_AR_EquityComponents_Code = @FinCode"

            ds = pf_ExecuteDataset(sSql, pf_TextParam("@FinCode", sFinCode))
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboAssetItem.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Item_Code")), "Fin_AR_Item_Code")
                        End If
                    End With
                End If
            End With

            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the record code for the current company and year, the given month and the selected
    ''' item. sFinCode is cleared first, so an empty result means no record exists, which is the
    ''' value gf_SaveRecord treats as an insert. FiscalMonth is matched as text here, not cast to
    ''' int.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboAssetItem As FMerge_LookUp) As Boolean
        Dim ds As DataSet
        Dim sSql As String

        Try
            gf_RetrieveRecord = True

            ds = New DataSet
            sFinCode = ""

            sSql = "SELECT * FROM Trx_AR_EquityComponents_Main WITH (NOLOCK) WHERE CompanyID = @CompanyID" & _
                    " AND FiscalYear = @FiscalYear AND       FiscalMonth = @FiscalMonth" & _
                    " AND Fin_AR_Item_Code = @ItemCode"

            ds = pf_ExecuteDataset(sSql, pf_TextParam("@CompanyID", gCompanyID), pf_TextParam("@FiscalYear", gCurrentYear), _
                                   pf_TextParam("@FiscalMonth", sFiscalMonth), _
                                   pf_TextParam("@ItemCode", cboAssetItem.Text("Fin_AR_Item_Code")))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row's code is taken.
                            sFinCode = .Rows(0).Item("Fin_AR_EquityComponents_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave True checks save rights and False checks delete rights for the MultiAssetEquity
    ''' entry of the user's group. That check's result is returned as is, and an error gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            '//Validate User Group Securities from Menu Rights
            If blnIsSave Then
                Return gf_ValidateAllowSaveForm("MultiAssetEquity", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("MultiAssetEquity", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens a new connection from clsConnection.strConnection for every call and fills the DataSet
    ''' through a SqlDataAdapter, one table per result set. The Using blocks dispose the adapter,
    ''' command and connection even when Fill throws, and the exception goes to the caller.
    ''' Parameters not named in the SQL are declared but left unused.
    ''' </summary>
    Private Function pf_ExecuteDataset(ByVal sSql As String, ByVal ParamArray arrParam() As SqlParameter) As DataSet
        Dim ds As New DataSet
        Using objConn As New SqlConnection(clsConnection.strConnection)
            Using objCmd As New SqlCommand(sSql, objConn)
                objCmd.Parameters.AddRange(arrParam)
                Using objAdapter As New SqlDataAdapter(objCmd)
                    objAdapter.Fill(ds)
                End Using
            End Using
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' Every value is sent as NVarChar text, and SQL Server converts it where it meets a numeric
    ''' column. Nothing becomes an empty string; any other value goes through CStr, so the number 5
    ''' is sent as "5".
    ''' </summary>
    Private Function pf_TextParam(ByVal sName As String, ByVal oValue As Object) As SqlParameter
        Return New SqlParameter(sName, SqlDbType.NVarChar) With {.Value = If(oValue Is Nothing, "", CStr(oValue))}
    End Function

#End Region

End Class
