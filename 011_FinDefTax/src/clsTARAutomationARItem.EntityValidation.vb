' Validates master-data inputs for asset items. Each value arrives as a code plus description pair
' and is checked against one company-scoped lookup table: capital allowance items, asset items,
' sub-categories, main categories, asset types, business sources, locations, departments and
' capital allowance classes. A lookup method returns the matching row's internal key through its
' last ByRef argument. Duplicate checks catch a code reused with another description, or a
' description reused under another code. Link checks take two such keys and confirm the child row
' points to the given parent: capital allowance item, then asset item, sub-category, main category
' and asset type.
Partial Public Class clsTARAutomationARItem
    Inherits clsData

#Region "gf_ValidatedCAItem"
    ''' <summary>
    ''' Looks up a capital allowance item by exact code and description within gCompanyID. On a
    ''' match it writes the row's Fin_AR_CAItem_Code into sFin_AR_Item_Code and returns True.
    ''' Otherwise it returns False and leaves the output argument unchanged. The returned key is
    ''' what gf_ValidatedCAItemAssetItemData expects as its first argument.
    ''' </summary>
    Private Function gf_ValidatedCAItem(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_Item_Code As String) As Boolean
        Try
            ' The result starts as False, so only the found-row branch below can return True.
            gf_ValidatedCAItem = False

            Dim strSql As String = ""
            ' This empty DataSet is replaced by the one gf_ExecuteDataset returns.
            Dim ds As New DataSet
            ' The inputs are copied before escaping, so the caller's ByRef strings keep their
            ' unescaped values. A Nothing input makes Replace throw, and the Catch turns that into
            ' False.
            Dim sTmpCode As String = sCode
            ' Each single quote is doubled so the value stays inside its T-SQL string literal; for
            ' example, Men's Wear becomes Men''s Wear.
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            ' Both code and description must match. A row with the right code but a different
            ' description is not found here; gf_ValidatedCAItemDuplicated detects that case.
            strSql = "SELECT Fin_AR_CAItem_Code FROM M_AR_CAItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                ' The lookup only proceeds past here when a table with at least one row is
                ' returned. Otherwise the method falls through with False.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If several rows share this code and description, the first returned
                            ' row supplies the key; with no ORDER BY, which row that is is not
                            ' fixed. A DBNull key fails the implicit String conversion and ends in
                            ' the Catch.
                            sFin_AR_Item_Code = .Rows(0)("Fin_AR_CAItem_Code")
                            gf_ValidatedCAItem = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Any exception, including a failed query or a DBNull key, reports False, the same
            ' result as "not found".
            gf_ValidatedCAItem = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the company already has a capital allowance item with this code but a
    ''' different description. Example: an existing row has code C1 and description Plant. Input C1
    ''' with Machinery gives True, while C1 with Plant gives False here and is found by
    ''' gf_ValidatedCAItem.
    ''' </summary>
    Private Function gf_ValidatedCAItemDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedCAItemDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            ' Only the row count matters, so SELECT * just tests for existence.
            strSql = "SELECT * FROM M_AR_CAItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND       Description <> '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedCAItemDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' A failed query reports "no duplicate", the same as an empty result.
            gf_ValidatedCAItemDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when this description already belongs to a different code. Example: an existing
    ''' row has code C2 and description Plant. Input C1 with Plant gives True, while C2 with Plant
    ''' gives False. Together with the code check, this keeps code and description paired one to
    ''' one.
    ''' </summary>
    Private Function gf_ValidatedCAItemDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedCAItemDescDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            ' The inequality on Code excludes the row that exactly matches the input pair.
            strSql = "SELECT * FROM M_AR_CAItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code <> '" & sTmpCode & "'" & _
                        " AND       Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedCAItemDescDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedCAItemDescDuplicated = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedAssetItem"
    ''' <summary>
    ''' Same lookup as gf_ValidatedCAItem, applied to M_AR_AssetItem. The key written to
    ''' sFin_AR_Item_Code is the asset item's own Fin_AR_Item_Code. That key is the second argument
    ''' of gf_ValidatedCAItemAssetItemData and the first of gf_ValidatedAssetItemARSubData.
    ''' </summary>
    Private Function gf_ValidatedAssetItem(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_Item_Code As String) As Boolean
        Try
            gf_ValidatedAssetItem = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_Item_Code FROM M_AR_AssetItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Item_Code = .Rows(0)("Fin_AR_Item_Code")
                            gf_ValidatedAssetItem = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedAssetItem = False
        End Try
    End Function

    ''' <summary>
    ''' True when the asset item code exists with another description.
    ''' </summary>
    Private Function gf_ValidatedAssetItemDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedAssetItemDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_AssetItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND       Description <> '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAssetItemDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedAssetItemDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' True when the asset item description exists under another code.
    ''' </summary>
    Private Function gf_ValidatedAssetItemDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedAssetItemDescDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_AssetItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code <> '" & sTmpCode & "'" & _
                        " AND       Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAssetItemDescDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedAssetItemDescDuplicated = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedCAItemAssetItemData"
    ''' <summary>
    ''' Checks that a capital allowance item row carries the given asset item key, that is, the item
    ''' belongs to that asset item. No return type is declared, so the Boolean comes back boxed as
    ''' Object.
    ''' </summary>
    Private Function gf_ValidatedCAItemAssetItemData(ByRef sFin_AR_CAItem_Code As String, ByRef sFin_AR_Item_Code As String)
        Try
            gf_ValidatedCAItemAssetItemData = False

            Dim strSql As String = ""
            Dim ds As New DataSet

            ' Here escaping uses the VB Replace function inline instead of copying the inputs
            ' first. The keys are compared exactly, so both must be the internal codes the lookup
            ' methods return.
            strSql = "SELECT * FROM M_AR_CAItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Fin_AR_CAItem_Code = '" & Replace(sFin_AR_CAItem_Code, "'", "''") & "'" & _
                        " AND       Fin_AR_Item_Code = '" & Replace(sFin_AR_Item_Code, "'", "''") & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedCAItemAssetItemData = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' A query failure reports "not linked".
            gf_ValidatedCAItemAssetItemData = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARSub"
    ''' <summary>
    ''' Looks up a sub-category by code and description and returns its Fin_AR_SubCategory_Code
    ''' through the last argument. On no match or error it returns False and leaves that argument
    ''' unchanged.
    ''' </summary>
    Private Function gf_ValidatedARSub(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_SubCategory_Code As String) As Boolean
        Try
            gf_ValidatedARSub = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_SubCategory_Code FROM M_AR_SubCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_SubCategory_Code = .Rows(0)("Fin_AR_SubCategory_Code")
                            gf_ValidatedARSub = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARSub = False
        End Try
    End Function

    ''' <summary>
    ''' True when the sub-category code is already used with a different description.
    ''' </summary>
    Private Function gf_ValidatedARSubDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARSubDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND       Description <> '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARSubDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARSubDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' True when the sub-category description is already used under a different code.
    ''' </summary>
    Private Function gf_ValidatedARSubDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARSubDescDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code <> '" & sTmpCode & "'" & _
                        " AND       Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARSubDescDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARSubDescDuplicated = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedAssetItemARSubData"
    ''' <summary>
    ''' Checks that the asset item with the given key has the given sub-category key. It links the
    ''' keys from gf_ValidatedAssetItem and gf_ValidatedARSub. The return type is undeclared, so the
    ''' Boolean comes back as Object.
    ''' </summary>
    Private Function gf_ValidatedAssetItemARSubData(ByRef sFin_AR_Item_Code As String, ByRef sFin_AR_SubCategory_Code As String)
        Try
            gf_ValidatedAssetItemARSubData = False

            Dim strSql As String = ""
            Dim ds As New DataSet

            ' Both keys are matched on the asset item row, because the child table holds the
            ' parent's key.
            strSql = "SELECT * FROM M_AR_AssetItem WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Fin_AR_Item_Code = '" & Replace(sFin_AR_Item_Code, "'", "''") & "'" & _
                        " AND       Fin_AR_SubCategory_Code = '" & Replace(sFin_AR_SubCategory_Code, "'", "''") & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAssetItemARSubData = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedAssetItemARSubData = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARMainCat"
    ''' <summary>
    ''' Looks up a main category by code and description and returns its Fin_AR_MainCategory_Code
    ''' through the last argument.
    ''' </summary>
    Private Function gf_ValidatedARMainCat(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_MainCategory_Code As String) As Boolean
        Try
            gf_ValidatedARMainCat = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_MainCategory_Code FROM M_AR_MainCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_MainCategory_Code = .Rows(0)("Fin_AR_MainCategory_Code")
                            gf_ValidatedARMainCat = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARMainCat = False
        End Try
    End Function

    ''' <summary>
    ''' True when the main category code is already used with a different description.
    ''' </summary>
    Private Function gf_ValidatedARMainDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARMainDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND       Description <> '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARMainDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARMainDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' True when the main category description is already used under a different code.
    ''' </summary>
    Private Function gf_ValidatedARMainDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARMainDescDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code <> '" & sTmpCode & "'" & _
                        " AND       Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARMainDescDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARMainDescDuplicated = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARSubARMainData"
    ''' <summary>
    ''' Checks that the sub-category with the given key sits under the given main category. It links
    ''' the keys from gf_ValidatedARSub and gf_ValidatedARMainCat. The Boolean is returned as
    ''' Object.
    ''' </summary>
    Private Function gf_ValidatedARSubARMainData(ByRef sFin_AR_SubCategory_Code As String, ByRef sFin_AR_MainCategory_Code As String)
        Try
            gf_ValidatedARSubARMainData = False

            Dim strSql As String = ""
            Dim ds As New DataSet

            strSql = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Fin_AR_SubCategory_Code = '" & Replace(sFin_AR_SubCategory_Code, "'", "''") & "'" & _
                        " AND       Fin_AR_MainCategory_Code = '" & Replace(sFin_AR_MainCategory_Code, "'", "''") & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARSubARMainData = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARSubARMainData = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARType"
    ''' <summary>
    ''' Looks up an asset type in M_AR_AssetsType by code and description and returns its
    ''' Fin_AR_AssetType_Code through the last argument.
    ''' </summary>
    Private Function gf_ValidatedARType(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_AssetType_Code As String) As Boolean
        Try
            gf_ValidatedARType = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_AssetType_Code FROM M_AR_AssetsType WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_AssetType_Code = .Rows(0)("Fin_AR_AssetType_Code")
                            gf_ValidatedARType = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARType = False
        End Try
    End Function

    ''' <summary>
    ''' True when the asset type code is already used with a different description.
    ''' </summary>
    Private Function gf_ValidatedARTypeDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARTypeDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_AssetsType WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND       Description <> '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARTypeDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARTypeDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' True when the asset type description is already used under a different code.
    ''' </summary>
    Private Function gf_ValidatedARTypeDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Try
            gf_ValidatedARTypeDescDuplicated = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT * FROM M_AR_AssetsType WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code <> '" & sTmpCode & "'" & _
                        " AND       Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARTypeDescDuplicated = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARTypeDescDuplicated = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARMainARAssetTypeData"
    ''' <summary>
    ''' Checks that the main category with the given key belongs to the given asset type. This is
    ''' the top link of the chain that starts at capital allowance items. The Boolean is returned as
    ''' Object.
    ''' </summary>
    Private Function gf_ValidatedARMainARAssetTypeData(ByRef sFin_AR_MainCategory_Code As String, ByRef sFin_AR_AssetType_Code As String)
        Try
            gf_ValidatedARMainARAssetTypeData = False

            Dim strSql As String = ""
            Dim ds As New DataSet

            ' The query reads the main category row, because it carries the asset type key.
            strSql = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Fin_AR_MainCategory_Code = '" & Replace(sFin_AR_MainCategory_Code, "'", "''") & "'" & _
                        " AND       Fin_AR_AssetType_Code = '" & Replace(sFin_AR_AssetType_Code, "'", "''") & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedARMainARAssetTypeData = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARMainARAssetTypeData = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARBizSource"
    ''' <summary>
    ''' Looks up a business source by code and description and returns its Fin_AR_BizSource_Code.
    ''' There are no duplicate or link checks for this table here.
    ''' </summary>
    Private Function gf_ValidatedARBizSource(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_BizSource_Code As String) As Boolean
        Try
            gf_ValidatedARBizSource = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            ' Rows flagged IsSystem are excluded, so a matching system-defined source returns
            ' False just like an unknown one.
            strSql = "SELECT Fin_AR_BizSource_Code FROM M_AR_BizSource WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'" & _
                        " AND       IsSystem = 0"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_BizSource_Code = .Rows(0)("Fin_AR_BizSource_Code")
                            gf_ValidatedARBizSource = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARBizSource = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARLocation"
    ''' <summary>
    ''' Looks up a location by code and description and returns its Fin_AR_Location_Code. A location
    ''' has no parent link checked in this class.
    ''' </summary>
    Private Function gf_ValidatedARLocation(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_Location_Code As String) As Boolean
        Try
            gf_ValidatedARLocation = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_Location_Code FROM M_AR_Location WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Location_Code = .Rows(0)("Fin_AR_Location_Code")
                            gf_ValidatedARLocation = True

                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_ValidatedARLocation = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARDepartment"
    ''' <summary>
    ''' Looks up a department by code and description and returns its Fin_AR_Department_Code. No
    ''' duplicate or link checks exist for departments.
    ''' </summary>
    Private Function gf_ValidatedARDepartment(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_Department_Code As String) As Boolean
        Try
            gf_ValidatedARDepartment = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_AR_Department_Code FROM M_AR_Department WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Department_Code = .Rows(0)("Fin_AR_Department_Code")
                            gf_ValidatedARDepartment = True
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gf_ValidatedARDepartment = False
        End Try
    End Function
#End Region

#Region "gf_ValidatedARCAClass"
    ''' <summary>
    ''' Looks up a capital allowance class by code and description in M_AR_RateOfCapitalAllowance.
    ''' It returns that row's Fin_Class_Code through the last argument.
    ''' </summary>
    Private Function gf_ValidatedARCAClass(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_Class_Code As String) As Boolean
        Try
            gf_ValidatedARCAClass = False

            Dim strSql As String = ""
            Dim ds As New DataSet
            Dim sTmpCode As String = sCode
            sTmpCode = sTmpCode.Replace("'", "''")

            Dim sTmpDesc As String = sDesc
            sTmpDesc = sTmpDesc.Replace("'", "''")

            strSql = "SELECT Fin_Class_Code FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & gCompanyID & "'" & _
                        " AND Code = '" & sTmpCode & "'" & _
                        " AND Description = '" & sTmpDesc & "'"

            ds = clsConnection.gf_ExecuteDataset(strSql)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The key column here is Fin_Class_Code, unlike the table-named key
                            ' columns used by the other lookups.
                            sFin_Class_Code = .Rows(0)("Fin_Class_Code")
                            gf_ValidatedARCAClass = True
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Errors, including a DBNull class code, report False.
            gf_ValidatedARCAClass = False
        End Try
    End Function
#End Region

End Class
