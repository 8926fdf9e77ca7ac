' Defines the contract for a node in the asset trees. Each node exposes its identity, NodeType,
' parent and child Nodes, three parent keys and three order values. Children live in an
' ObservableCollection, so bound views see additions and removals. SetParentNode, LoadNodes,
' ResetNodes and SaveNode/CancelNode manage a node's parent, children and edits. The interface is
' not COM-visible.
Imports System.ComponentModel

Public Interface ITreeNode

#Region " Properties "

    ReadOnly Property Key() As String
    ReadOnly Property Id() As Integer
    ReadOnly Property TvType() As Integer
    ReadOnly Property NodeType() As NodeType
    ReadOnly Property ParentNode() As ITreeNode
    Property DisplayName() As String
    Property PicIndex() As Integer
    Property IsExpanded() As Boolean
    Property SortNr() As Integer
    Property ChildernCount() As Integer
    ReadOnly Property Nodes() As ObservableCollection(Of ITreeNode)
    ReadOnly Property SortValue() As Object
    Property InventoryNumber() As String
    ReadOnly Property AttachmentsCount() As Integer

    Property GrpOrder1() As Integer
    Property LocOrder2() As Integer
    Property OrgOrder3() As Integer

#End Region

#Region " Methods "

    Sub SetParentNode(ByVal node As ITreeNode)
    Sub ResetNodes()
    Function SaveNode() As Boolean
    Sub CancelNode()
    Function GetMaxSortNr() As Integer
    ''' <summary>
    ''' Takes a TreeType, so one node can report a different order value for each tree it appears
    ''' in.
    ''' </summary>
    Function GetSortByType(ByVal treeType As TreeType) As Integer

#End Region

#Region " Keys "

    Property ParentGroupKey() As String
    Property ParentPlaceKey() As String
    Property ParentOrgUnitKey() As String
    Property GroupKey() As String
    Property SubGroupKey() As String
    Property PlaceKey() As String
    Property SubPlaceKey() As String
    Property OrgUnitKey() As String
    Property SubOrgUnitKey() As String

#End Region

#Region " ReadOnly-Flags "

    ReadOnly Property HasDepreciationPlan() As Boolean
    ReadOnly Property HasInventoryField() As Boolean

#End Region

    ''' <summary>
    ''' Loading is driven by forceReload, so callers can ask for a fresh load even when children may
    ''' already be present.
    ''' </summary>
    Sub LoadNodes(ByVal forceReload As Boolean)

End Interface
