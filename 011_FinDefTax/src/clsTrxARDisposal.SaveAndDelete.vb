' Saves and deletes AR disposal records, each made of a main row plus two detail rows, through
' stored procedures that run on the shared clsConnection transaction. gf_SaveRecord opens the
' transaction. For an existing code it first calls gf_DeleteRecord with bAll False to drop the old
' detail rows. It then writes an audit entry, inserts or updates the main row, and calls
' pf_SaveDetail to insert fresh qualifying and non-qualifying rows before it commits. Only after
' the commit does it set or clear the IsDisposalItem flags on the asset item and capital allowance
' item tables. gf_DeleteRecord with bAll True runs its own transaction, reads the record's
' descriptive fields through gf_RetrieveExistingCode for the audit trail, and removes the detail
' rows before the main row.
Partial Public Class clsTrxARDisposal
    Inherits clsData

#Region "Delete Check Box"
    ''' <summary>
    ''' Deletes the detail rows of disposal sFinCode. When bAll is True it also audits and deletes
    ''' the main row inside a transaction it opens itself. With bAll False it begins, commits and
    ''' rolls back nothing, so it must run inside a transaction the caller owns, as gf_SaveRecord
    ''' does. On failure it returns False and leaves the rollback to that caller. An empty sFinCode
    ''' exits at once and returns False, because the result is never set on that path.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
                                  ByRef bAll As Boolean, _
                                  ByRef sFormName As String) As Boolean
        Dim prm_Fin_AR_Disposal_Code As SqlClient.SqlParameter
        Dim sProcedureName As String

        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String
        Dim sTypeFinancingDesc As String

        Try

            ' These start blank so the audit call still gets strings if the lookup finds no row,
            ' since gf_RetrieveExistingCode only overwrites them when a row comes back.
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""
            sTypeFinancingDesc = ""

            If sFinCode = "" Then
                Exit Try
            End If

            If bAll Then
                Call clsConnection.gf_BeginTrans()
            End If

            'Create object parameters
            prm_Fin_AR_Disposal_Code = New SqlClient.SqlParameter("@Fin_AR_Disposal_Code", SqlDbType.Int)
            ' The code arrives as a string but the parameter is typed Int. The value is converted
            ' when the command runs, and a non-numeric code raises an error that lands in the
            ' Catch.
            prm_Fin_AR_Disposal_Code.Value = sFinCode

            sProcedureName = "Finproc_Trx_AR_Disposal_DetailDelete"

            ' Detail rows are removed before the main row. The same parameter object is passed
            ' again to the main delete below.
            Call clsConnection.gf_ExecuteStoredProcedure(True, _
                                                         CommandType.StoredProcedure, _
                                                         sProcedureName, _
                                                          New SqlClient.SqlParameter() {prm_Fin_AR_Disposal_Code})

            If bAll Then 'Delete All
                ' Reads the year, month, code, description and financing type while the main row
                ' still exists, because the audit entry needs them. Any error here is rethrown
                ' into this method's Catch.
                Call gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription, sTypeFinancingDesc)

                'Insert Audit Trail
                If Not clsExtended.gf_AuditTrialInsert(sFormName, sTypeFinancingDesc, "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", True) Then
                    'Rollback transaction
                    gf_DeleteRecord = False
                    ' A failed audit insert aborts the whole delete. The rollback restores the
                    ' detail rows already removed, and the main row is never touched.
                    Call clsConnection.gf_RollbackTrans()
                    Exit Try
                End If

                sProcedureName = "Finproc_Trx_AR_Disposal_MainDelete"

                ' The main row is removed only after its details are gone and the audit entry has
                ' been written.
                Call clsConnection.gf_ExecuteStoredProcedure(True, _
                                                             CommandType.StoredProcedure, _
                                                             sProcedureName, _
                                                              New SqlClient.SqlParameter() {prm_Fin_AR_Disposal_Code})
            End If

            If bAll Then
                ' Commits only when this call began the transaction; with bAll False the caller's
                ' transaction stays open.
                Call clsConnection.gf_CommitTrans()
            End If

            gf_DeleteRecord = True

        Catch myex As Exception
            ' Rolls back only a transaction this call opened. With bAll False the caller receives
            ' False and rolls back itself.
            If bAll Then
                Call clsConnection.gf_RollbackTrans()
            End If
            gclsError.gf_ErrorHandler(myex, True)
            gf_DeleteRecord = False
        End Try
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' Inserts a new disposal when sFinCode is empty and otherwise updates the existing one,
    ''' reading its values straight from the form's controls. The detail delete, main row and detail
    ''' rows are written on one transaction, so a failing step rolls them back and returns False.
    ''' The IsDisposalItem flags are updated afterwards, outside that transaction.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                 ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                 ByRef sTypeOFFinance As String, _
                                 ByRef cboAssetItem As DrateTix.FMerge_LookUp, _
                                 ByRef cboCAItem As DrateTix.FMerge_LookUp, _
                                 ByRef txtRemark As DrateTix.FMerge_TextBox, _
                                 ByRef chkClawback As CheckBox, _
                                 ByRef txtDisposalProceedQualifying As DrateTix.FMerge_NumberBox, _
                                 ByRef txtDisposalProceedNonQualifying As DrateTix.FMerge_NumberBox, _
ByRef txtCostQualifying As DrateTix.FMerge_NumberBox, _
ByRef txtCostNonQualifying As DrateTix.FMerge_NumberBox, _
ByRef txtADQualifying As DrateTix.FMerge_NumberBox, _
ByRef txtADNonQualifying As DrateTix.FMerge_NumberBox, _
ByRef txtTWDV As DrateTix.FMerge_NumberBox, _
ByRef txtNotionalAllowance As DrateTix.FMerge_NumberBox, _
ByRef txtFLCreditor As DrateTix.FMerge_NumberBox, _
ByRef chkClassDisposalItem As CheckBox, _
ByRef txtTypeFinance As DrateTix.FMerge_TextBox, _
ByRef sFormName As String) As Boolean

        Dim prm_CompanyID As SqlClient.SqlParameter
        Dim prm_FiscalYear As SqlClient.SqlParameter
        Dim prm_FiscalMonth As SqlClient.SqlParameter
        Dim prm_Fin_AR_Item_Code As SqlClient.SqlParameter
        Dim prm_Fin_AR_CAItem_Code As SqlClient.SqlParameter
        Dim prm_Remarks As SqlClient.SqlParameter
        Dim prm_Clawback As SqlClient.SqlParameter
        Dim prm_Fin_AR_Trx_ReturnCode As SqlClient.SqlParameter
        Dim prm_IsDisposalItem As SqlClient.SqlParameter

        Dim sAction As String
        Dim sFieldName As String
        Dim sCode As String
        Dim sDescription As String
        Dim sTableName As String

        Dim iNumOfRecForItem As Integer
        Dim iNumOfRecForItemNDCF As Integer
        Dim oDs As DataSet
        Dim sQuery As String
        Dim sItemCode As String
        ' Tells the Catch whether the commit has already happened, which decides between rolling
        ' back and keeping the save.
        Dim bCommitted As Boolean = False

        Try

            iNumOfRecForItem = 0
            iNumOfRecForItemNDCF = 0

            sFieldName = ""
            sTableName = ""
            sAction = ""

            prm_CompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prm_FiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prm_FiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prm_Fin_AR_Item_Code = New SqlClient.SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            prm_Fin_AR_CAItem_Code = New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            prm_Remarks = New SqlClient.SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            prm_Clawback = New SqlClient.SqlParameter("@Clawback", SqlDbType.Bit)
            prm_IsDisposalItem = New SqlClient.SqlParameter("@IsDisposalItem", SqlDbType.Bit)

            ' Created as the insert path's output parameter. The update path replaces it with an
            ' input parameter that carries the existing code. Either way, its Value after the main
            ' procedure is the disposal code handed to pf_SaveDetail.
            prm_Fin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' Everything up to the commit runs on this one transaction, including the nested
            ' detail delete for an update.
            Call clsConnection.gf_BeginTrans()

            If sFinCode = "" Then
                sTableName = "Finproc_Trx_AR_Disposal_MainInsert"
                ' The insert procedure writes the newly created disposal code into this parameter.
                prm_Fin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                prm_Fin_AR_Trx_ReturnCode.Value = ""
                prm_Fin_AR_Trx_ReturnCode.Value = 0

                sAction = "Insert"
            Else
                sTableName = "Finproc_Trx_AR_Disposal_MainUpdate"

                ' The variable is reused for a new parameter. The update procedure receives the
                ' existing code as @Fin_AR_Disposal_Code, in the slot the insert path uses for its
                ' output code.
                prm_Fin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Disposal_Code", SqlDbType.Int)
                prm_Fin_AR_Trx_ReturnCode.Value = sFinCode

                ' Old detail rows are cleared with bAll False, so the main row survives and only
                ' the rows pf_SaveDetail writes will remain. A failure here rolls back and exits,
                ' returning False.
                If Not gf_DeleteRecord(sFinCode, False, sFormName) Then
                    Call clsConnection.gf_RollbackTrans()
                    Exit Function
                End If

                sAction = "Update"
            End If

            ' Company and year come from globals; only the month is read from the period lookup.
            prm_CompanyID.Value = gCompanyID
            prm_FiscalYear.Value = gCurrentYear
            prm_FiscalMonth.Value = cboPeriod.Text("FiscalMonth")

            ' FINTYPE2 records point at a capital allowance item and store 0 as the asset item
            ' code. Every other type points at an asset item and stores 0 as the CA item code. The
            ' audit code and description come from whichever lookup is used.
            If sTypeOFFinance = "FINTYPE2" Then
                prm_Fin_AR_Item_Code.Value = 0
                prm_Fin_AR_CAItem_Code.Value = cboCAItem.Text("Fin_AR_CAItem_Code")
                sCode = cboCAItem.Text("Code")
                sDescription = cboCAItem.Text
            Else
                prm_Fin_AR_Item_Code.Value = cboAssetItem.Text("Fin_AR_Item_Code")
                prm_Fin_AR_CAItem_Code.Value = 0
                sCode = cboAssetItem.Text("Code")
                sDescription = cboAssetItem.Text
            End If

            prm_Remarks.Value = clsExtended.IsDBStrNull(txtRemark.Text)
            prm_Clawback.Value = chkClawback.Checked
            prm_IsDisposalItem.Value = chkClassDisposalItem.Checked

            'Insert Audit Trail
            If Not clsExtended.gf_AuditTrialInsert(sFormName, txtTypeFinance.Text, "", "", "", "", sCode, sDescription, "", "", gCurrentYear, prm_FiscalMonth.Value, "", sAction, True) Then
                'Rollback transaction
                gf_SaveRecord = False
                ' The audit entry is written before the main procedure runs. If it fails, the only
                ' write so far is an update's detail delete, and this rollback undoes it.
                Call clsConnection.gf_RollbackTrans()
                Exit Function
            End If
            ' Runs the insert or update chosen above with nine parameters. For an insert, the
            ' output parameter holds the new code once this returns.
            Call clsConnection.gf_ExecuteStoredProcedure(True, _
                                                         CommandType.StoredProcedure, _
                                                         sTableName, _
                                                          New SqlClient.SqlParameter() {prm_CompanyID, _
                                                                                        prm_FiscalYear, _
                                                                                        prm_FiscalMonth, _
                                                                                        prm_Fin_AR_Item_Code, _
                                                                                        prm_Fin_AR_CAItem_Code, _
                                                                                        prm_Remarks, _
                                                                                        prm_Clawback, _
                                                                                        prm_IsDisposalItem, _
                                                                                        prm_Fin_AR_Trx_ReturnCode})
            'Save Detail
            If Not pf_SaveDetail(prm_Fin_AR_Trx_ReturnCode.Value, _
                                 txtDisposalProceedQualifying, _
                                 txtDisposalProceedNonQualifying, _
                                 txtCostQualifying, _
                                 txtCostNonQualifying, _
                                 txtADQualifying, _
                                 txtADNonQualifying, _
                                 txtTWDV, _
                                 txtNotionalAllowance, _
                                 txtFLCreditor _
                                  ) Then
                'Rollback transaction
                gf_SaveRecord = False
                ' pf_SaveDetail reports its own error and returns False. Rolling back here also
                ' undoes the main row write and, for an update, the detail delete.
                Call clsConnection.gf_RollbackTrans()
                Exit Function
            End If


            Call clsConnection.gf_CommitTrans()
            ' From here on the disposal itself is saved; later steps touch only the IsDisposalItem
            ' flags.
            bCommitted = True
            oDs = New DataSet
            iNumOfRecForItem = 0
            iNumOfRecForItemNDCF = 0

            ' The asset lookup's item code is used on every path below. On the FINTYPE2 path it
            ' selects the CA items that share that asset item.
            sItemCode = cboAssetItem.Text("Fin_AR_Item_Code")

            If chkClassDisposalItem.Checked Then

                If sTypeOFFinance = "FINTYPE2" Then ' Capital Allowance Items

                    ' Flags the chosen CA item before the asset-level check, so the count of
                    ' flagged items below already includes it.
                    sQuery = "UPDATE M_AR_CAItem" & _
                        " SET IsDisposalItem = 1" & _
                         " WHERE CompanyID = @CompanyID" & _
                         " AND Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code"

                    Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                        sQuery, _
                                                                        New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                      New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", prm_Fin_AR_CAItem_Code.Value)})

                    'check how many record with this asset item/item code
                    sQuery = "SELECT *" & _
                             " FROM M_AR_CAItem WITH (NOLOCK)" & _
                            " WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code"
                    ' Counts the CA item rows linked to the asset item. With no table or no rows
                    ' the count stays 0, and neither asset update below runs.
                    oDs = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                         sQuery, _
                                                                         New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                    With oDs
                        If .Tables.Count > 0 Then
                            With .Tables(0)
                                If .Rows.Count > 0 Then
                                    iNumOfRecForItem = .Rows.Count
                                End If
                            End With

                        End If
                    End With

                    ' A single linked CA item is the one just flagged, so the asset item is
                    ' flagged as well.
                    If iNumOfRecForItem = 1 Then
                        sQuery = "UPDATE M_AR_AssetItem" & _
                                 " SET IsDisposalItem = 1" & _
                                 " WHERE CompanyID = @CompanyID" & _
                                 " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"
                        Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                            sQuery, _
                                                                            New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                          New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                    End If

                    ' With several linked CA items, the asset item is flagged only when every one
                    ' of them is a disposal item. For example, 3 linked items with 3 flagged gives
                    ' 1, while 3 linked with 2 flagged clears it to 0.
                    If iNumOfRecForItem > 1 Then
                        sQuery = "SELECT *" & _
                                 " FROM M_AR_CAItem WITH (NOLOCK)" & _
                                " WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code" & _
                                " AND IsDisposalItem = 1"
                        oDs = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                             sQuery, _
                                                                             New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                        With oDs
                            If .Tables.Count > 0 Then
                                With .Tables(0)
                                    If .Rows.Count > 0 Then
                                        iNumOfRecForItemNDCF = .Rows.Count
                                    End If
                                End With

                            End If
                        End With

                        If iNumOfRecForItem = iNumOfRecForItemNDCF Then
                            sQuery = "UPDATE M_AR_AssetItem" & _
                                    " SET IsDisposalItem = 1" & _
                                    " WHERE CompanyID = @CompanyID" & _
                                    " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"
                            Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                                sQuery, _
                                                                                New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                              New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                        Else
                            sQuery = "UPDATE M_AR_AssetItem" & _
                                     " SET IsDisposalItem = 0" & _
                                     " WHERE CompanyID = @CompanyID" & _
                                     " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"
                            Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                                sQuery, _
                                                                                New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                              New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                        End If
                    End If
                Else ' Normal
                    ' Non-FINTYPE2 disposals flag the asset item directly, using the item code
                    ' bound to the main row.
                    sQuery = "UPDATE M_AR_AssetItem" & _
                             " SET IsDisposalItem = 1" & _
                             " WHERE CompanyID = @CompanyID" & _
                             " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"

                    Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                        sQuery, _
                                                                        New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                      New SqlClient.SqlParameter("@Fin_AR_Item_Code", prm_Fin_AR_Item_Code.Value)})
                End If

            Else
                ' When the box is unchecked, a FINTYPE2 disposal clears the flag on its CA item
                ' and also on the linked asset item. This agrees with the all-flagged rule above,
                ' since one unflagged CA item is enough to leave the asset unflagged.
                If sTypeOFFinance = "FINTYPE2" Then
                    sQuery = "UPDATE M_AR_CAItem" & _
                        " SET IsDisposalItem = 0" & _
                         " WHERE CompanyID = @CompanyID" & _
                         " AND Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code"

                    Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                        sQuery, _
                                                                        New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                      New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", prm_Fin_AR_CAItem_Code.Value)})

                    sQuery = "UPDATE M_AR_AssetItem" & _
                        " SET IsDisposalItem = 0" & _
                        " WHERE CompanyID = @CompanyID" & _
                        " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"
                    Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                        sQuery, _
                                                                        New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                      New SqlClient.SqlParameter("@Fin_AR_Item_Code", sItemCode)})
                Else
                    ' Other types clear only the asset item's flag.
                    sQuery = "UPDATE M_AR_AssetItem" & _
                         " SET IsDisposalItem = 0" & _
                         " WHERE CompanyID = @CompanyID" & _
                         " AND Fin_AR_Item_Code = @Fin_AR_Item_Code"
                    Call clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                                                                        sQuery, _
                                                                        New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@CompanyID", gCompanyID), _
                                                                                                      New SqlClient.SqlParameter("@Fin_AR_Item_Code", prm_Fin_AR_Item_Code.Value)})
                End If
            End If

            ' Reached only after the save and every flag update have succeeded.
            gf_SaveRecord = True

        Catch myex As Exception
            ' A failure before the commit rolls back and returns False; a failure after the commit
            ' keeps the saved disposal and returns True. The error is reported through the
            ' shared handler.
            gf_SaveRecord = False
            ' Once committed, the transaction is finished, so there is nothing to roll back.
            If Not bCommitted Then
                Call clsConnection.gf_RollbackTrans()
            End If
            gclsError.gf_ErrorHandler(myex, True)
            gf_SaveRecord = bCommitted
            Exit Function
        End Try
    End Function
#End Region

#Region "Save Detail"
    ''' <summary>
    ''' Inserts the two detail rows of disposal sFinCode, QUALIFYING first and then NONQUALIFYING,
    ''' reusing one set of parameter objects whose values are overwritten on each pass. It runs
    ''' inside gf_SaveRecord's transaction and begins nothing itself. It returns True unless a call
    ''' throws. In that case it reports the error and returns False, and any row already inserted is
    ''' left for the caller's rollback.
    ''' </summary>
    Private Function pf_SaveDetail(ByRef sFinCode As String, _
                                   ByRef txtDisposalProceedQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtDisposalProceedNonQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtCostQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtCostNonQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtADQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtADNonQualifying As DrateTix.FMerge_NumberBox, _
                                   ByRef txtTWDV As DrateTix.FMerge_NumberBox, _
                                   ByRef txtNotionalAllowance As DrateTix.FMerge_NumberBox, _
                                   ByRef txtFLCreditor As DrateTix.FMerge_NumberBox _
                                    ) As Boolean

        Dim prm_Fin_AR_Disposal_Code As SqlClient.SqlParameter
        Dim prm_CostType As SqlClient.SqlParameter
        Dim prm_DisposalProceed As SqlClient.SqlParameter
        Dim prm_Cost As SqlClient.SqlParameter
        Dim prm_AccumulatedDepreciation As SqlClient.SqlParameter

        Dim prm_TWDV As SqlClient.SqlParameter
        Dim prm_NotionAllowance As SqlClient.SqlParameter
        Dim prm_FLCreditor As SqlClient.SqlParameter

        Dim sTableName As String
        Dim iCount As Integer

        Try

            ' Set first so that a loop finishing without error returns True.
            pf_SaveDetail = True
            sTableName = "Finproc_Trx_AR_Disposal_DetailInsert"

            prm_Fin_AR_Disposal_Code = New SqlClient.SqlParameter("@Fin_AR_Disposal_Code", SqlDbType.Int)
            prm_CostType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            prm_DisposalProceed = New SqlClient.SqlParameter("@DisposalProceed", SqlDbType.Decimal)
            prm_Cost = New SqlClient.SqlParameter("@Cost", SqlDbType.Decimal)
            prm_AccumulatedDepreciation = New SqlClient.SqlParameter("@AccumulatedDepreciation", SqlDbType.Decimal)

            prm_TWDV = New SqlClient.SqlParameter("@TWDV", SqlDbType.Decimal)
            prm_NotionAllowance = New SqlClient.SqlParameter("@NotionAllowance", SqlDbType.Decimal)
            prm_FLCreditor = New SqlClient.SqlParameter("@FLCreditor", SqlDbType.Decimal)


            ' The code is set once and shared by both rows.
            prm_Fin_AR_Disposal_Code.Value = sFinCode

            For iCount = 1 To 2
                Select Case iCount
                    Case 1 ' Qualifying
                        prm_CostType.Value = "QUALIFYING"
                        prm_DisposalProceed.Value = clsExtended.IsDBNumberNull(txtDisposalProceedQualifying.Text)
                        prm_Cost.Value = clsExtended.IsDBNumberNull(txtCostQualifying.Text)
                        prm_AccumulatedDepreciation.Value = clsExtended.IsDBNumberNull(txtADQualifying.Text)

                        ' TWDV, notional allowance and FL creditor amounts are carried only on the
                        ' qualifying row.
                        prm_TWDV.Value = clsExtended.IsDBNumberNull(txtTWDV.Text)
                        prm_NotionAllowance.Value = clsExtended.IsDBNumberNull(txtNotionalAllowance.Text)
                        prm_FLCreditor.Value = clsExtended.IsDBNumberNull(txtFLCreditor.Text)

                    Case 2 ' Non-qualifying
                        prm_CostType.Value = "NONQUALIFYING"
                        prm_DisposalProceed.Value = clsExtended.IsDBNumberNull(txtDisposalProceedNonQualifying.Text)
                        prm_Cost.Value = clsExtended.IsDBNumberNull(txtCostNonQualifying.Text)
                        prm_AccumulatedDepreciation.Value = clsExtended.IsDBNumberNull(txtADNonQualifying.Text)
                        ' The non-qualifying row stores 0 for these three amounts, so adding both
                        ' rows gives back the single figures entered on the form.
                        prm_TWDV.Value = 0
                        prm_NotionAllowance.Value = 0
                        prm_FLCreditor.Value = 0
                End Select

                ' Called once per pass, so each save inserts exactly two detail rows.
                Call clsConnection.gf_ExecuteStoredProcedure(True, _
                                                             CommandType.StoredProcedure, _
                                                             sTableName, _
                                                              New SqlClient.SqlParameter() {prm_Fin_AR_Disposal_Code, _
                                                                                            prm_CostType, _
                                                                                            prm_DisposalProceed, _
                                                                                            prm_Cost, _
                                                                                            prm_AccumulatedDepreciation, _
                                                                                            prm_TWDV, _
                                                                                            prm_NotionAllowance, _
                                                                                            prm_FLCreditor})
            Next

        Catch myex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(myex, True)
        End Try
    End Function
#End Region

#Region "Retrieve Code"
    ''' <summary>
    ''' Looks up disposal sFinCode for the current company and copies year, month, code, description
    ''' and financing type from the first row of the first result table into the ByRef arguments.
    ''' With no table or no row, the arguments keep the values they came in with. Any exception is
    ''' rethrown to the caller, so in gf_DeleteRecord it reaches that method's Catch and rollback.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                              ByRef sFiscalYear As String, _
                                              ByRef sFiscalMonth As String, _
                                              ByRef sCode As String, _
                                              ByRef sDescription As String, _
                                              ByRef sTypeFinancingDesc As String) As Boolean
        Dim ods As DataSet
        Dim prmCompany As SqlClient.SqlParameter
        Dim prmCode As SqlClient.SqlParameter

        Try

            ods = New DataSet

            ' The company is sent as NVarChar under @sCompanyID, unlike the Int @CompanyID that
            ' the save procedures use.
            prmCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            prmCode = New SqlClient.SqlParameter("@Fin_AR_Disposal_Code", SqlDbType.Int)
            prmCompany.Value = gCompanyID
            prmCode.Value = sFinCode

            ods = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                                 "Finproc_Trx_AR_Disposal_Retrieve", _
                                                                 New SqlClient.SqlParameter() {prmCompany, _
                                                                                               prmCode})

            With ods
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Convert.ToString turns a DBNull column into an empty string, so null
                            ' fields reach the audit trail as blanks.
                            sFiscalYear = Convert.ToString(.Rows(0).Item("FiscalYear"))
                            sFiscalMonth = Convert.ToString(.Rows(0).Item("FiscalMonth"))
                            sCode = Convert.ToString(.Rows(0).Item("Code"))
                            sDescription = Convert.ToString(.Rows(0).Item("Description"))
                            sTypeFinancingDesc = Convert.ToString(.Rows(0).Item("TypeFinancingDesc"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' A bare Throw passes the exception on with its original stack trace.
            Throw
        End Try
    End Function

#End Region

End Class
