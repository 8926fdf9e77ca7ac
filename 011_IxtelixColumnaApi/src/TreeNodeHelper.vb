' Loads the children of a tree node for a client. It builds SQL from resource templates, fills a
' positional DataTable through the shared AnlDataSet instance, and turns each row into a TreeNode
' appended to the caller's collection. The query depends on the client's tree type, on whether
' retired assets are hidden, and on the active search filter. The column order in CreateDataTable
' must match the indexes that LoadNodes reads.
Imports System.Collections.ObjectModel
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data
Imports Ixtelix.Data.Core

Friend Module TreeNodeHelper
    ''' <summary>
    ''' Created on first read and then reused by every caller, because module fields are shared.
    ''' </summary>
    Private _dummyNode As ITreeNode
    Friend ReadOnly Property DummyNode As ITreeNode
        Get
            If _dummyNode Is Nothing Then
                _dummyNode = New TreeNode()
            End If
            Return _dummyNode
        End Get
    End Property

    ''' <summary>
    ''' Throws ArgumentNullException when the parent or client is missing. New nodes are appended
    ''' without clearing the collection, so existing entries stay.
    ''' </summary>
    Friend Sub LoadNodes(ByRef collection As ObservableCollection(Of ITreeNode), ByVal client As Client, ByVal parentNode As ITreeNode)
        If parentNode Is Nothing Then
            Throw New ArgumentNullException("parentNode")
        End If
        If client Is Nothing Then
            Throw New ArgumentNullException("client")
        End If
        Try
            Dim key As String
            Dim id As Integer
            Dim tvType As Integer
            Dim name As String
            Dim eImgIndex As Integer
            Dim isExpanded As Boolean
            Dim order1, order2, order3 As Integer
            Dim childrenCount As Integer
            Dim parentGroupKey, parentPlaceKey, parentOrgUnitKey As String

            ' CreateDataTable adds untyped, and therefore String, columns, so the reads below
            ' convert with CInt, CBool and CStr.
            Dim query As String = GetLoadingNodesQuery(client, parentNode)
            Dim table As DataTable = CreateDataTable()
            ' In ADO.NET, MissingSchemaAction.Ignore leaves out any result columns that the
            ' prepared table lacks.
            AnlDataSet.GetInstance.LoadFromTable(table, query, MissingSchemaAction.Ignore, False)
            For Each row As DataRow In table.Rows
                key = CStr(row(0))
                ' Nullable columns fall back to 0, -1, an empty string or False. A null tvType
                ' gives -1, which matches no AssetType and leads to the base constructor.
                id = If(IsDBNull(row(1)), 0, CInt(row(1)))
                tvType = If(IsDBNull(row(2)), -1, CInt(row(2)))
                name = If(IsDBNull(row(3)), String.Empty, CStr(row(3)))
                eImgIndex = If(IsDBNull(row(4)), 0, CInt(row(4)))
                isExpanded = If(IsDBNull(row(5)), False, CBool(row(5)))
                order1 = If(IsDBNull(row(6)), 0, CInt(row(6)))
                order2 = If(IsDBNull(row(7)), 0, CInt(row(7)))
                order3 = If(IsDBNull(row(8)), 0, CInt(row(8)))
                ' Column 9, like columns 19 to 22 further down, is converted without a DBNull
                ' check, so the query must always supply a value there.
                childrenCount = CInt(row(9))
                parentGroupKey = If(IsDBNull(row(10)), String.Empty, CStr(row(10)))
                parentPlaceKey = If(IsDBNull(row(11)), String.Empty, CStr(row(11)))
                parentOrgUnitKey = If(IsDBNull(row(12)), String.Empty, CStr(row(12)))

                Dim node As TreeNode
                ' Assets get their group, place and org-unit keys, inventory number and attachment
                ' count; groups get plan and inventory-field counts. Place, OrgUnit and unknown
                ' types use the base overload.
                If tvType = AssetType.Asset Then
                    Dim grpKey As String = If(IsDBNull(row(13)), String.Empty, CStr(row(13)))
                    Dim sGrpKey As String = If(IsDBNull(row(14)), String.Empty, CStr(row(14)))
                    Dim locKey As String = If(IsDBNull(row(15)), String.Empty, CStr(row(15)))
                    Dim sLocKey As String = If(IsDBNull(row(16)), String.Empty, CStr(row(16)))
                    Dim ouKey As String = If(IsDBNull(row(17)), String.Empty, CStr(row(17)))
                    Dim sOUKey As String = If(IsDBNull(row(18)), String.Empty, CStr(row(18)))
                    Dim invNr As String = If(IsDBNull(row(21)), String.Empty, CStr(row(21)))
                    Dim attachCount As Integer = CInt(row(22))
                    node = New TreeNode(client, key, id, tvType, parentNode, name, eImgIndex, isExpanded, order1, order2, order3, childrenCount, parentGroupKey, parentPlaceKey, parentOrgUnitKey, invNr, attachCount, grpKey, sGrpKey, locKey, sLocKey, ouKey, sOUKey)
                ElseIf tvType = AssetType.Group Then
                    Dim deprctPlanCount As Integer = CInt(row(19))
                    Dim invFieldCount As Integer = CInt(row(20))
                    node = New TreeNode(client, key, id, tvType, parentNode, name, eImgIndex, isExpanded, order1, order2, order3, childrenCount, parentGroupKey, parentPlaceKey, parentOrgUnitKey, deprctPlanCount, invFieldCount)
                Else
                    node = New TreeNode(client, key, id, tvType, parentNode, name, eImgIndex, isExpanded, order1, order2, order3, childrenCount, parentGroupKey, parentPlaceKey, parentOrgUnitKey)
                End If
                collection.Add(node)
            Next
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, and the Finally closes the shared
            ' connection whether loading succeeded or failed.
            Throw
        Finally
            AnlDataSet.GetInstance.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the base LoadNodes template unless a filter is active and a main filter is selected for
    ''' the client's current tree type. In that case the matching FilterNodesBy template receives
    ''' the parent key, the filter key, the sub key and the retired clause. Example: a Location tree
    ''' with a location but no sub-location selected uses FilterNodesByLocation with subKey '%'.
    ''' </summary>
    Private Function GetLoadingNodesQuery(ByVal client As Client, ByVal parentNode As ITreeNode) As String
        If client Is Nothing Then
            Throw New ArgumentNullException("client")
        End If

        Dim filter As SearchAndFilterHelper = client.Manager.FilterHelper
        Dim subKey As String = "%"
        ' When HideRetiredAssets is set, the extra condition excludes rows whose astr_pic is 25;
        ' otherwise the placeholder is filled with nothing.
        Dim hideRDAssetSql As String = If(client.HideRetiredAssets, "AND [astr_pic] != 25", String.Empty)
        ' The tree type is passed as an integer in slot 0. parentNode is used without a check here
        ' because LoadNodes validates it first.
        Dim query As String = String.Format(My.Resources.ApiSqlStrings.LoadNodes, CInt(client.TreeType), EscapeSqlLiteral(parentNode.Key), hideRDAssetSql)
        If filter.IsFilterActive Then
            ' Tree types other than Group, Location and OrgUnit fall through to the base query.
            Select Case client.TreeType
                Case TreeType.Group
                    If filter.SelGroupFilter Is Nothing Then
                        Return query
                    Else
                        If filter.SelSubGroupFilter IsNot Nothing Then subKey = filter.SelSubGroupFilter.Key
                        Return String.Format(My.Resources.ApiSqlStrings.FilterNodesByGroup, EscapeSqlLiteral(parentNode.Key), EscapeSqlLiteral(filter.SelGroupFilter.Key), EscapeSqlLiteral(subKey), hideRDAssetSql)
                    End If
                Case TreeType.Location
                    If filter.SelLocationFilter Is Nothing Then
                        Return query
                    Else
                        If filter.SelSubLocationFilter IsNot Nothing Then subKey = filter.SelSubLocationFilter.Key
                        Return String.Format(My.Resources.ApiSqlStrings.FilterNodesByLocation, EscapeSqlLiteral(parentNode.Key), EscapeSqlLiteral(filter.SelLocationFilter.Key), EscapeSqlLiteral(subKey), hideRDAssetSql)
                    End If
                Case TreeType.OrgUnit
                    If filter.SelOrgUnitFilter Is Nothing Then
                        Return query
                    Else
                        If filter.SelSubOrgUnitFilter IsNot Nothing Then subKey = filter.SelSubOrgUnitFilter.Key
                        Return String.Format(My.Resources.ApiSqlStrings.FilterNodesByOrgUnit, EscapeSqlLiteral(parentNode.Key), EscapeSqlLiteral(filter.SelOrgUnitFilter.Key), EscapeSqlLiteral(subKey), hideRDAssetSql)
                    End If
            End Select
        End If
        Return query
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal; for example, A'B
    ''' becomes A''B, and Nothing becomes an empty string.
    ''' </summary>
    Private Function EscapeSqlLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' LoadNodes reads these columns by index, so any column inserted or reordered here must be
    ''' matched by the same change to the index reads there.
    ''' </summary>
    Private Function CreateDataTable() As DataTable
        Dim table = New DataTable
        With table.Columns
            .Add("Key") '0
            .Add("Id") '1
            .Add("TvType") '2
            .Add("DisplayName") '3
            .Add("PicIndex") '4
            .Add("IsExpanded") '5
            .Add("Order1") '6
            .Add("Order2") '7
            .Add("Order3") '8
            .Add("ChildernCount") '9
            .Add("ParentGroupKey") '10
            .Add("ParentPlaceKey") '11
            .Add("ParentOrgUnitKey") '12
            .Add("GroupKey") '13
            .Add("SubGroupKey") '14
            .Add("PlaceKey") '15
            .Add("SubPlaceKey") '16
            .Add("OrgUnitKey") '17
            .Add("SubOrgUnitKey") '18
            .Add("DeprctPlansCount") '19
            .Add("InventoryFieldsCount") '20
            .Add("InventoryNumber") '21
            .Add("AttachmentsCount") '22
        End With
        Return table
    End Function


End Module
