''' <summary>
''' Renames a description or key value stored in several tables, based on which form asked for the
''' change. gf_IntializeForm shows the old value read-only with its label and hides the New and
''' Delete buttons. gf_SaveRecord then takes the new text from txtNewDesc, doubles single quotes in
''' the values, wraps the column name with QuoteIdentifier, and runs the UPDATE statements chosen by
''' sUpdateForm through gf_ExecuteDataset. Each statement finds its rows by the old value from
''' txtOrgDesc within gCompanyID, and NewDesc afterwards holds the new text for the caller.
''' </summary>
Public Class clsDescriptionUpdate
    Inherits clsData
    ''' <summary>
    ''' Set only after the UPDATEs for the form have run. It holds the text as typed, without the
    ''' doubled quotes.
    ''' </summary>
    Public NewDesc As String
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overloads Function gf_IntializeForm(ByRef inform As Trx_DescriptionUpdate, ByRef sLabel As String, ByRef sDesc As String) As Boolean
        Try
            inform.lblOrgDesc.Text = sLabel
            inform.txtOrgDesc.Text = sDesc
            inform.lblNewDesc.Text = "New " & sLabel
            inform.txtOrgDesc.Enabled = False
            inform.NewToolStripButton.Visible = False
            inform.DeleteToolStripButton.Visible = False
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' A form name that matches no Case updates nothing, yet NewDesc is still set and True is
    ''' returned.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inform As Trx_DescriptionUpdate, ByRef sUpdateForm As String, ByRef sUpdateField As String, Optional ByVal sSubCategory As String = "", Optional ByVal sDesc As String = "") As Boolean
        Dim sSQLUpdate As String
        Dim sDescription As String
        Dim sText As String
        Dim sTrxID As String
        Dim sField As String
        Try
            sField = QuoteIdentifier(sUpdateField)
            ' If() turns Nothing into an empty string before quotes are doubled. Doubling keeps
            ' each value inside its string literal, so A'B becomes A''B.
            sSubCategory = If(sSubCategory, "").Replace("'", "''")
            sText = inform.txtNewDesc.Text
            sText = sText.Replace("'", "''")
            sTrxID = inform.txtOrgDesc.Text
            sTrxID = sTrxID.Replace("'", "''")
            sDescription = sDesc
            sDescription = sDescription.Replace("'", "''")
            Select Case sUpdateForm
                'Add on 11092012
                Case "Trx_CapitalAllowanceDetail"
                    ' "Header" updates the main table and finds the paired detail row by its
                    ' Description. Any other field updates the detail table and finds the paired
                    ' main row by its Header. In both cases sDesc identifies the paired row, and
                    ' both tables must carry sSubCategory.
                    If sUpdateField = "Header" Then
                        sSQLUpdate = "Update Trx_CapitalAllowance_Main SET Trx_CapitalAllowance_Main." & sField & "='" & sText & "' FROM Trx_CapitalAllowance_Main INNER JOIN Trx_CapitalAllowance_Detail ON Trx_CapitalAllowance_Main.TrxID =Trx_CapitalAllowance_Detail.TrxID WHERE Trx_CapitalAllowance_Main.CompanyID='" & gCompanyID & "' AND Trx_CapitalAllowance_Main." & sField & "='" & sTrxID & "' AND Trx_CapitalAllowance_Detail.Description ='" & sDescription & "' AND Trx_CapitalAllowance_Main.SubCategoryID='" & sSubCategory & "' AND Trx_CapitalAllowance_Detail.SubCategoryID='" & sSubCategory & "'"
                        gf_ExecuteDataset(sSQLUpdate)
                    Else
                        sSQLUpdate = "Update Trx_CapitalAllowance_Detail SET Trx_CapitalAllowance_Detail." & sField & "='" & sText & "' FROM Trx_CapitalAllowance_Main INNER JOIN Trx_CapitalAllowance_Detail ON Trx_CapitalAllowance_Main.TrxID =Trx_CapitalAllowance_Detail.TrxID WHERE Trx_CapitalAllowance_Main.CompanyID='" & gCompanyID & "' AND Trx_CapitalAllowance_Detail." & sField & "='" & sTrxID & "' AND Trx_CapitalAllowance_Main.Header ='" & sDescription & "' AND Trx_CapitalAllowance_Main.SubCategoryID='" & sSubCategory & "' AND Trx_CapitalAllowance_Detail.SubCategoryID='" & sSubCategory & "'"
                        gf_ExecuteDataset(sSQLUpdate)
                    End If
                    'Code added for Finance Lease
                Case "M_FinanceLeaseCreditor"
                    ' The creditor value is renamed in the master table first, then in three
                    ' transaction tables that store it as text. Each statement matches rows by the
                    ' old value and sSubCategory.
                    sSQLUpdate = "UPDATE M_FinanceLeaseCreditor SET " & sField & "='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND " & sField & "='" & sTrxID & "' AND       SubCategoryID='" & sSubCategory & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                    sSQLUpdate = "UPDATE Trx_BalanceAllowanceCharges_Main SET Description ='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND Description ='" & sTrxID & "' AND       SubCategoryID='" & sSubCategory & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                    sSQLUpdate = "UPDATE Trx_FinanceLeaseRepayment_Main SET ItemDescription ='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND ItemDescription ='" & sTrxID & "' AND       SubCategoryID='" & sSubCategory & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                    sSQLUpdate = "UPDATE Trx_FinanceLeaseRepayment_Details SET ItemDescription ='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND ItemDescription ='" & sTrxID & "' AND       SubCategoryID='" & sSubCategory & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                Case "Trx_EquityComponent"
                    sSQLUpdate = "Update Trx_EquityComponents_Main SET " & sField & "='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND " & sField & "='" & sTrxID & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                Case "M_Transfer"
                    sSQLUpdate = "Update M_QualifyingAndNon_Details SET " & sField & "='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND " & sField & "='" & sTrxID & "'"
                    gf_ExecuteDataset(sSQLUpdate)
                Case "Trx_BalancingAllowanceCharges"
                    ' Here sDesc is matched against TrxID, so the caller passes the transaction ID
                    ' in that argument.
                    sSQLUpdate = "UPDATE Trx_BalanceAllowanceCharges_Main SET Description ='" & sText & "' WHERE CompanyID='" & gCompanyID & "' AND Description ='" & sTrxID & "' AND       SubCategoryID='" & sSubCategory & "' AND TrxID = '" & sDescription & "'"
                    gf_ExecuteDataset(sSQLUpdate)
            End Select
            NewDesc = inform.txtNewDesc.Text
            Return True
        Catch ex As Exception
            ' Any failure shows the "InvalidName" message and returns False, leaving NewDesc
            ' unchanged.
            gclsError.gf_ErrorHandler("InvalidName", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, True)
        End Try
    End Function

    ''' <summary>
    ''' Example: Item]X becomes [Item]]X], so the whole name is read as a single column name.
    ''' </summary>
    Private Function QuoteIdentifier(ByVal sName As String) As String
        Return "[" & If(sName, "").Replace("]", "]]") & "]"
    End Function


End Class
