''' <summary>
''' Builds a TreeView menu from the M_MENU table and removes the current session row at logout.
''' CreateMenu adds the rows whose Parent is 'Top' as root nodes in SortSeq order, and AddNode then
''' queries each node's children recursively. LogoutRemove undoes the M_SystemNetwork update that
''' clsLogin makes at sign-in.
''' </summary>
Public Class clsMain
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean



    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function


    Public Function CreateMenu(ByVal tvTree As TreeView) As Boolean
        Dim stSQL As String
        Dim oDs As DataSet
        Dim nodCode As System.Windows.Forms.TreeNode
        stSQL = "SELECT * FROM M_MENU WHERE Parent='Top'  ORDER BY SortSeq "
        oDs = clsConnection.gf_ExecuteDataset(stSQL)
        Dim oDT As DataTable
        oDT = oDs.Tables(0)
        Dim nCount As Integer
        For nCount = 0 To oDT.Rows.Count - 1
            If oDT.Rows(nCount).Item("Parent") = "Top" Then
                tvTree.Nodes.Add(oDT.Rows(nCount).Item("Code"), oDT.Rows(nCount).Item("Description"))
                ' The root is looked up again by its Code key so it can be passed to AddNode.
                nodCode = tvTree.Nodes.Item(oDT.Rows(nCount).Item("Code"))
                AddNode(oDT.Rows(nCount).Item("Code"), nodCode)
            End If
        Next
        oDT = Nothing
    End Function
    ''' <summary>
    ''' Runs one query per node and recurses until a Code has no child rows. Children are added in
    ''' SortSeq order.
    ''' </summary>
    Private Sub AddNode(ByVal sCode As String, ByVal inTreeNode As TreeNode)
        Dim oDS As New DataSet
        Dim stSql As String
        Dim nodCode As System.Windows.Forms.TreeNode
        stSql = "SELECT * FROM M_MENU  WHeRE Parent='" & sCode.Replace("'", "''") & "' AND Parent<>'Top' ORDER BY SortSeq"
        oDS = clsConnection.gf_ExecuteDataset(stSql)
        Dim oDT As DataTable
        oDT = oDS.Tables(0)
        Dim nCount As Integer
        For nCount = 0 To oDT.Rows.Count - 1
            inTreeNode.Nodes.Add(oDT.Rows(nCount).Item("Code"), oDT.Rows(nCount).Item("Description"))
            ' The index nCount matches the node just added because this node had no children
            ' before the loop. Tag keeps the row's Form column.
            inTreeNode.Nodes.Item(nCount).Tag = oDT.Rows(nCount).Item("Form")
            nodCode = inTreeNode.Nodes.Item(nCount)
            AddNode(oDT.Rows(nCount).Item("Code"), nodCode)
        Next nCount
        oDT = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the M_SystemNetwork row keyed by gActivationKey. Any error is caught and ignored, so
    ''' logout continues either way.
    ''' </summary>
    Public Sub LogoutRemove()
        Dim oDS As DataSet
        Try
            Dim SqlActivationKey As String
            SqlActivationKey = gActivationKey
            SqlActivationKey = SqlActivationKey.Replace("'", "''")
            oDS = clsConnection.gf_ExecuteDataset("DELETE FROM M_SystemNetwork Where LogInKey='" & SqlActivationKey & "' ")
        Catch eT As Exception
        End Try
    End Sub

End Class
