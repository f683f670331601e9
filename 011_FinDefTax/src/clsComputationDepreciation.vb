''' <summary>
''' The sub-category's depreciation settings that M_QualifyingAndNon's "Compute Depreciation" reads
''' (M_SubCategory): its threshold, its rate and its net-book-value restriction. Written from that caller;
''' the restriction is read as clsTrxAREntry reads it for an asset item.
''' </summary>
Public Class clsComputationDepreciation

    ''' <summary>
    ''' Whether the sub-category uses its threshold and the threshold amount, and its depreciation rate
    ''' as a percentage or as a fraction (denominator / numerator).
    ''' </summary>
    Public Sub RetrieveSubCategoryThreshold(ByVal sSubCatId As String, ByRef bUseThreshold As Boolean, ByRef dThresholdAmt As Double, _
                                            ByRef dPercentage As Double, ByRef dDenominator As Double, ByRef dNumerator As Double)
        Dim objDS As DataSet
        Try
            objDS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select * From M_SubCategory Where CompanyID = @CompanyID AND SubCategoryID = @SubCategoryID",
                                                                New SqlClient.SqlParameter("@CompanyID", gCompanyID), New SqlClient.SqlParameter("@SubCategoryID", sSubCatId))
            If objDS.Tables(0).Rows.Count > 0 Then
                With objDS.Tables(0).Rows(0)
                    bUseThreshold = clsExtended.IsDBBitNull(.Item("UseThreshold"))
                    dThresholdAmt = clsExtended.IsDBNumberNull(.Item("ThresholdAmount"))
                    dPercentage = clsExtended.IsDBNumberNull(.Item("DepreciationRatePercentage"))
                    dDenominator = clsExtended.IsDBNumberNull(.Item("DepreciationRateDenominator"))
                    dNumerator = clsExtended.IsDBNumberNull(.Item("DepreciationRateNumerator"))
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The net-book-value restriction of the sub-category: 1 on the qualifying, 2 on the non-qualifying
    ''' assets, 0 none; and the amount the net book value is kept at.
    ''' </summary>
    Public Sub retrieveMinimumNetBookValueRestrictionType(ByVal sSubCatId As String, ByRef iRestricType As Integer, ByRef dRestricAmt As Double)
        Dim objDS As DataSet
        Try
            iRestricType = 0
            dRestricAmt = 0
            objDS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT NetBookValueRestriction, NetBookValueRestrictionType, NetBookValueRestrictionAmt FROM M_SubCategory WITH (NOLOCK) " & _
                                                    "WHERE CompanyID = @CompanyID AND SubCategoryID = @SubCategoryID",
                                                    New SqlClient.SqlParameter("@CompanyID", gCompanyID), New SqlClient.SqlParameter("@SubCategoryID", sSubCatId))
            If objDS.Tables(0).Rows.Count > 0 Then
                With objDS.Tables(0).Rows(0)
                    If clsExtended.IsDBBitNull(.Item("NetBookValueRestriction")) Then
                        If clsExtended.IsDBStrNull(.Item("NetBookValueRestrictionType")) = "QUALIFYING" Then iRestricType = 1
                        If clsExtended.IsDBStrNull(.Item("NetBookValueRestrictionType")) = "NONQUALIFYING" Then iRestricType = 2
                        dRestricAmt = clsExtended.IsDBNumberNull(.Item("NetBookValueRestrictionAmt"))
                    End If
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
