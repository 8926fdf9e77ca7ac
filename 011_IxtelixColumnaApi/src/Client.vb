' Wraps a row of the client table (anl_man) as a Client object and a Clients collection of them,
' with Id, Name and AdditionalText read and written through the row accessors. A Client is also
' the root node of an asset tree. It keeps one lazily built child collection per TreeType, and
' property-change notifications decide which cache is dropped. ResetNodes requeries groups and
' assets, resets every descendant bottom-up and then drops all three caches, so the next Nodes
' read rebuilds from fresh data. Clients adds lookups by Id, by position and by case-insensitive
' name, plus constructors that pass filter, sort or list-source arguments to the base table.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Common.UI
Imports Ixtelix.Data

''' <summary>
''' Mandant
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IClient))>
<Guid("CFDBA7AA-FA32-4F56-8680-EBCAA7538082")>
<DisplayName("Mandanten")>
<Description("Tabelle: anl_man")>
<GridEditable(False)>
<EntityClassMetadata(
	TableName:="anl_man",
	DataTableName:="Clients",
	ConflictOption:=ConflictOption.OverwriteChanges,
	FilteringOnServer:=False,
	DefaultSort:="[Name]")>
Public Class Client
	Inherits DataRowObject(Of Application)
	Implements IComparable(Of Client)
	Implements ITreeNode
	Implements Ixtelix.Common.UI.IClient
	Implements IClient

	''' <summary>
	''' Backing field for TreeType. The setter changes it and raises a notice only when the value
	''' differs, so assigning the current type again leaves the cached tree alone.
	''' </summary>
	Private _treeType As TreeType
	''' <summary>
	''' Backing field for HideRetiredAssets. A real change forces the current tree's cache to be
	''' dropped through OnPropertyChanged.
	''' </summary>
	Private _hideRetiredAssets As Boolean

	''' <summary>
	''' ctor
	''' </summary>
	Public Sub New()

	End Sub

	Friend Sub New(dataRow As DataRow, manager As Application)
		MyBase.New(dataRow, manager)

	End Sub

	''' <summary>
	''' Created on the first read of BusinessYears and reused for the life of this Client.
	''' </summary>
	Private _businessYears As BusinessYears

	<Browsable(False)>
	<[ReadOnly](True)>
	Public ReadOnly Property BusinessYears As BusinessYears Implements IClient.BusinessYears
		Get
			' Built with the shared Manager and this client, so each Client has its own
			' BusinessYears instance.
			If _businessYears Is Nothing Then
				_businessYears = New BusinessYears(Manager, Me)
			End If
			Return _businessYears
		End Get
	End Property

	''' <summary>
	''' Zeigt die Anzeige der Baumstruktur (VM.TreeState)
	''' </summary>
	''' <value>The state of the INI.</value>
	<Browsable(False)>
	<RefreshProperties(RefreshProperties.All)>
	Public Property TreeType As TreeType
		Get
			Return _treeType
		End Get
		Set(value As TreeType)
			' Equal values return early, so no notice is raised and OnPropertyChanged never clears
			' the cache.
			If value <> _treeType Then
				_treeType = value
				OnPropertyChanged("TreeType")
			End If
		End Set
	End Property

	''' <summary>
	''' Deaktivierte Anlagen ausblenden
	''' </summary>
	''' <value>The state of the INI.</value>
	<Browsable(False)>
	<RefreshProperties(RefreshProperties.All)>
	Public Property HideRetiredAssets As Boolean
		Get
			Return _hideRetiredAssets
		End Get
		Set(value As Boolean)
			' Only a real toggle reaches OnPropertyChanged, which then calls LoadNodes(True) to
			' drop the current tree.
			If value <> _hideRetiredAssets Then
				_hideRetiredAssets = value
				OnPropertyChanged("HideRetiredAssets")
			End If
		End Set
	End Property


	''' <summary>
	''' Handles the derived notices first and then passes the original name to the base class. Cache
	''' clearing raises "Nodes", which comes back here, matches no case and only reaches the base.
	''' </summary>
	Protected Overrides Sub OnPropertyChanged(propertyName As String)
		Select Case propertyName
			Case "HideRetiredAssets"
				' forceReload is True, so LoadNodes clears the cache for the current TreeType; the
				' tree is rebuilt, with the new filter setting, on the next Nodes read.
				LoadNodes(True)

			Case "TreeType"
				' The setter has already stored the new value, so ClearTree drops the cache of the
				' newly chosen type and the next Nodes read rebuilds it. Caches of the other types
				' stay as they were.
				nodeLoaded = False
				ClearTree(TreeType)

			Case "Name"
				' DisplayName and ClientName both read Name, so bound views of those aliases must
				' be told as well.
				OnPropertyChanged("DisplayName")
				OnPropertyChanged("ClientName")

			Case "AdditionalText"
				' ClientTxt reads AdditionalText, so its binding needs its own notice.
				OnPropertyChanged("ClientTxt")

		End Select
		MyBase.OnPropertyChanged(propertyName)
	End Sub

	''' <summary>
	''' Order matters: groups and assets are requeried first, so the trees rebuilt afterwards read
	''' fresh data.
	''' </summary>
	Public Sub ResetNodes()
		Manager.Groups.Requery(True)
		Manager.Assets.Requery(True)

		' Reads Nodes for the current TreeType, so if that cache is empty it is built here before
		' its children are reset.
		ResetNodes(Me)

		_nodes.Clear()
		' All three caches are dropped, not only the current one, so a later switch of TreeType
		' also rebuilds from the requeried data.
		_groupTreeItemsSource = Nothing
		_locationTreeItemsSource = Nothing
		_orgUnitTreeItemsSource = Nothing
		nodeLoaded = False
		OnPropertyChanged("Nodes")
	End Sub

	''' <summary>
	''' The interface entry point runs the full public reset, including the requery.
	''' </summary>
	Private Sub ITreeNode_ResetNodes() Implements ITreeNode.ResetNodes
		ResetNodes()
	End Sub

	''' <summary>
	''' Walks the tree depth-first and resets each node only after all its children. Null nodes and
	''' nodes with no children end the branch at once.
	''' </summary>
	Private Sub ResetNodes(node As ITreeNode)
		If node Is Nothing OrElse node.Nodes Is Nothing OrElse node.Nodes.Count = 0 Then
			Exit Sub
		End If

		Select Case node.NodeType
			' The client node only recurses and never calls its own ResetNodes. That call would
			' route back through ITreeNode_ResetNodes into the public ResetNodes, which calls this
			' method on Me again and never ends.
			Case NodeType.Client
				For Each n As ITreeNode In node.Nodes
					ResetNodes(n)
				Next
			Case Else
				For Each n As ITreeNode In node.Nodes
					ResetNodes(n)
				Next
				' Runs after the loop, so children are reset before their parent.
				node.ResetNodes()
		End Select

	End Sub

	''' <summary>
	''' Gibt den Namen des Objektes zurück
	''' </summary>
	''' <returns>Name des Objektes.</returns>
	Public Overrides Function ToString() As String
		' Returns the row's Name.
		Return Name
	End Function

	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function


	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Function Validating() As Boolean
		' Previous column errors are cleared first, so a Name that is now filled leaves no stale
		' error. An empty Name is still flagged on the column even though the result is always
		' False.
		ClearErrors()
		If String.IsNullOrEmpty(Name) Then
			SetColumnError("Name is required.", "Name")
		End If
		Return False 'Disable validation
	End Function


	''' <summary>
	''' Überschreibt die Equals-Methode
	''' </summary>
	''' <param name="obj">Object</param>
	''' <returns>True=Gleich, False=nicht gleich</returns>
	Public Overrides Function Equals(obj As Object) As Boolean
		' The runtime types must match exactly, so an instance of a derived type never equals a
		' Client, even with the same Id.
		If obj Is Nothing OrElse Not Me.[GetType]().Equals(obj.[GetType]()) Then
			Return False
		End If
		Dim other As Client = DirectCast(obj, Client)
		' Identity is the Id alone: two rows with Id 0 are equal even if their names differ.
		Return Id = other.Id
	End Function

	''' <summary>
	''' Shared two-argument form. A Nothing on either side, or differing runtime types, gives False,
	''' even when both are Nothing; otherwise it defers to the instance Equals.
	''' </summary>
	Public Shared Overloads Function Equals(a As Object, b As Object) As Boolean
		If b Is Nothing OrElse a Is Nothing OrElse Not a.[GetType]().Equals(b.[GetType]()) Then
			Return False
		End If
		Dim x As Client = DirectCast(a, Client)
		Dim y As Client = DirectCast(b, Client)
		Return x.Equals(y)
	End Function

	''' <summary>
	''' Überschreibt die GetHashCode-Methode
	''' </summary>
	''' <returns>HashCode</returns>
	Public Overrides Function GetHashCode() As Integer
		' The hash is taken from the Id, which reads 0 when missing, so it does not throw on an
		' empty row and matches Equals, which also compares by Id alone.
		Return Id.GetHashCode()
	End Function

	''' <summary>
	''' Nothing sorts before any client, and two Nothing values are equal. Otherwise Ids decide: Id
	''' 3 against Id 7 gives a negative result, so clients sort by Id, not by name.
	''' </summary>
	Public Overloads Shared Function Compare(a As Client, b As Client) As Integer
		Dim result As Integer = 0
		If ReferenceEquals(a, Nothing) Then
			result = If(ReferenceEquals(b, Nothing), 0, -1)
		ElseIf ReferenceEquals(b, Nothing) Then
			result = 1
		Else
			result = a.Id.CompareTo(b.Id)
		End If
		Return result
	End Function

	Public Shared Operator =(objA As Client, objB As Client) As Boolean
		' Uses Is for the null test, so this operator is not re-entered. Nothing = Nothing is
		' True; a client = Nothing is False, because Equals rejects Nothing.
		Return If(objA Is Nothing, objB Is Nothing, objA.Equals(objB))
	End Operator

	''' <summary>
	''' Operation != nachbilden
	''' </summary>
	Public Shared Operator <>(objA As Client, objB As Client) As Boolean
		' Exact negation of the = operator, including the case where both sides are Nothing.
		Return If(objA Is Nothing, objB IsNot Nothing, Not objA.Equals(objB))
	End Operator


	''' <summary>
	''' Implementierung des IComparable-Interfaces
	''' </summary>
	''' <param name="other">Das zu vergleichende Objekt</param>
	''' <returns>Ergebnis vom typ Integer</returns>
	Public Function CompareTo(other As Client) As Integer Implements IComparable(Of Client).CompareTo

		' Defers to the shared Compare, so sorting a list of clients orders them by Id, with
		' Nothing first.
		Return Compare(Me, other)
	End Function


	''' <summary>
	''' One cache per tree type. Nothing means the tree has not been built, or has been dropped
	''' since it was last built.
	''' </summary>
	Private _groupTreeItemsSource As ObservableCollection(Of ITreeNode)
	Private _locationTreeItemsSource As ObservableCollection(Of ITreeNode)
	Private _orgUnitTreeItemsSource As ObservableCollection(Of ITreeNode)

	Private ReadOnly _nodes As New ObservableCollection(Of ITreeNode)

	''' <summary>
	''' One collection is cached per tree type and filled by TreeNodeHelper.LoadNodes on first
	''' read. Switching TreeType returns that type's cache without reloading it. Any other
	''' TreeType value gives Nothing. A location or org-unit tree's sort numbers are corrected
	''' before it loads, as a node's reload notice does before its children load.
	''' </summary>
	Public ReadOnly Property Nodes As ObservableCollection(Of ITreeNode) Implements ITreeNode.Nodes
		Get
			Select Case TreeType
				Case TreeType.Group
					If _groupTreeItemsSource Is Nothing Then
						_groupTreeItemsSource = New ObservableCollection(Of ITreeNode)
						TreeNodeHelper.LoadNodes(_groupTreeItemsSource, Me, Me)
					End If
					Return _groupTreeItemsSource
				Case TreeType.Location
					If _locationTreeItemsSource Is Nothing Then
						_locationTreeItemsSource = New ObservableCollection(Of ITreeNode)
						SrtNbrCorrector("[astr_sort2]", Me)
						TreeNodeHelper.LoadNodes(_locationTreeItemsSource, Me, Me)
					End If
					Return _locationTreeItemsSource
				Case TreeType.OrgUnit
					If _orgUnitTreeItemsSource Is Nothing Then
						_orgUnitTreeItemsSource = New ObservableCollection(Of ITreeNode)
						SrtNbrCorrector("[astr_sort3]", Me)
						TreeNodeHelper.LoadNodes(_orgUnitTreeItemsSource, Me, Me)
					End If
					Return _orgUnitTreeItemsSource
			End Select
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Eindeutiger Key
	''' </summary>
	''' <value>The key.</value>
	Public ReadOnly Property Key As String Implements ITreeNode.Key
		Get
			' Example: a client with Id 12 gets the key "12_Desktop"; a row without an Id gives
			' "0_Desktop".
			Return $"{Id}_Desktop"
		End Get
	End Property

	''' <summary>
	''' Exposes the row Id to tree code, which sees the client through ITreeNode only.
	''' </summary>
	Private ReadOnly Property ITreeNode_Id As Integer Implements ITreeNode.Id
		Get
			Return Id
		End Get
	End Property

	Public Property DisplayName As String Implements ITreeNode.DisplayName
		Get
			Return Name
		End Get
		Set(value As String)
			Name = value
		End Set
	End Property

	Public Property PicIndex As Integer Implements ITreeNode.PicIndex
		Get
			' The setter discards the value, so the client node always reports -1.
			Return -1
		End Get
		Set(value As Integer)
		End Set
	End Property

	Public ReadOnly Property NodeType As NodeType Implements ITreeNode.NodeType
		Get
			' ResetNodes(node) checks this value to skip calling ResetNodes on the client node
			' itself.
			Return NodeType.Client
		End Get
	End Property

	Public Property IsExpanded As Boolean Implements ITreeNode.IsExpanded
		Get
			' The setter discards the value, so the root always reports itself as expanded.
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property

	Public Property SortNr As Integer Implements ITreeNode.SortNr
		Get
			' Always 0 and the setter discards the value, so SortValue under manual sorting is
			' always 0 as well.
			Return 0
		End Get
		Set(value As Integer)

		End Set
	End Property

	''' <summary>
	''' The result depends on the manager's TreeSort. Manually returns SortNr, which is always 0
	''' for a client. Any other setting gives Nothing.
	''' </summary>
	Public ReadOnly Property SortValue As Object Implements ITreeNode.SortValue
		Get
			Select Case Manager.TreeSort
				Case TreeSortValue.Alphabetical
					Return DisplayName
				Case TreeSortValue.Manually
					Return SortNr
				Case Else
					Return Nothing
			End Select
		End Get
	End Property

	Public ReadOnly Property ParentNode As ITreeNode Implements ITreeNode.ParentNode
		Get
			' The client is the root of every tree type, so it never has a parent.
			Return Nothing
		End Get
	End Property

	Public Property GrpOrder1 As Integer Implements ITreeNode.GrpOrder1
		Get
			' GrpOrder1, LocOrder2 and OrgOrder3 are all fixed at 0 for the root, and their
			' setters discard the value.
			Return 0
		End Get
		Set(value As Integer)

		End Set
	End Property

	Public Property LocOrder2 As Integer Implements ITreeNode.LocOrder2
		Get
			Return 0
		End Get
		Set(value As Integer)

		End Set
	End Property

	Public Property OrgOrder3 As Integer Implements ITreeNode.OrgOrder3
		Get
			Return 0
		End Get
		Set(value As Integer)

		End Set
	End Property

	Public ReadOnly Property TvType As Integer Implements ITreeNode.TvType
		Get
			Return -1
		End Get
	End Property

	Friend Function GetMaxSortNr() As Integer
		' The result depends on the current TreeType, so switching trees changes the maximum that
		' is reported.
		Return TreeNodeExtension.GetMaxOrder(TreeType)
	End Function


	Private Function ITreeNode_GetMaxSortNr() As Integer Implements ITreeNode.GetMaxSortNr
		Return GetMaxSortNr()
	End Function

	Public Function SaveNode() As Boolean Implements ITreeNode.SaveNode
		' Saving a node means saving this client row.
		Return Save()
	End Function

	Public Sub CancelNode() Implements ITreeNode.CancelNode
		Cancel()
	End Sub

	Public Function GetSortByType(treeType As TreeType) As Integer Implements ITreeNode.GetSortByType
		' Returns 0 for every tree type, matching the fixed order values above.
		Return 0
	End Function

	Public Sub SetParentNode(node As ITreeNode) Implements ITreeNode.SetParentNode

	End Sub

	Private nodeLoaded As Boolean

	''' <summary>
	''' Without forceReload this does nothing. With it, only the current type's cache is dropped;
	''' the rebuild waits for the next Nodes read.
	''' </summary>
	Public Sub LoadNodes(forceReload As Boolean) Implements ITreeNode.LoadNodes
		If Not forceReload Then
			Return
		End If
		ClearTree(TreeType)
	End Sub


	''' <summary>
	''' The parameter shadows the TreeType property, so callers can clear a tree other than the
	''' current one. A value outside the three cases clears nothing, but "Nodes" is still raised.
	''' </summary>
	Public Sub ClearTree(TreeType As TreeType)
		Select Case TreeType
			Case TreeType.Group
				_groupTreeItemsSource = Nothing

			Case TreeType.Location
				_locationTreeItemsSource = Nothing

			Case TreeType.OrgUnit
				_orgUnitTreeItemsSource = Nothing

		End Select
		OnPropertyChanged("Nodes")
	End Sub

	Private ReadOnly Property ITreeNode_HasDepreciationPlan As Boolean Implements ITreeNode.HasDepreciationPlan
		Get
			Throw New NotImplementedException()
		End Get
	End Property

	Private ReadOnly Property ITreeNode_HasInventoryField As Boolean Implements ITreeNode.HasInventoryField
		Get
			Throw New NotImplementedException()
		End Get
	End Property

	Public Property InventoryNumber As String Implements ITreeNode.InventoryNumber
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Public ReadOnly Property AttachmentsCount As Integer Implements ITreeNode.AttachmentsCount
		Get
			Throw New NotImplementedException()
		End Get
	End Property

	Private Property ITreeNode_ParentGroupKey As String Implements ITreeNode.ParentGroupKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property ITreeNode_ParentPlaceKey As String Implements ITreeNode.ParentPlaceKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property ITreeNode_ParentOrgUnitKey As String Implements ITreeNode.ParentOrgUnitKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property ITreeNode_GroupKey As String Implements ITreeNode.GroupKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property ITreeNode_SubGroupKey As String Implements ITreeNode.SubGroupKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property PlaceKey As String Implements ITreeNode.PlaceKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property SubPlaceKey As String Implements ITreeNode.SubPlaceKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property OrgUnitKey As String Implements ITreeNode.OrgUnitKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Private Property SubOrgUnitKey As String Implements ITreeNode.SubOrgUnitKey
		Get
			Throw New NotImplementedException()
		End Get
		Set(value As String)
			Throw New NotImplementedException()
		End Set
	End Property

	Public Property ChildernCount As Integer Implements ITreeNode.ChildernCount
		Get
			' The getter always returns 0 and the setter discards the value.
			Return 0
		End Get
		Set(value As Integer)
		End Set
	End Property

	Public ReadOnly Property ClientId As Integer Implements Ixtelix.Common.UI.IClient.ClientId
		Get
			' Same value as Id, exposed under the shared client interface.
			Return Id
		End Get
	End Property

	Public Property ClientName As String Implements Ixtelix.Common.UI.IClient.ClientName
		Get
			Return Name
		End Get
		Set(value As String)
			' Writes Name, so OnPropertyChanged's "Name" case also covers changes made through
			' this alias.
			Name = value
		End Set
	End Property

	Public Property ClientTxt As String Implements Ixtelix.Common.UI.IClient.ClientTxt
		Get
			Return AdditionalText
		End Get
		Set(value As String)
			' Writes AdditionalText, the same column that ClientTxt reads.
			AdditionalText = value
		End Set
	End Property

	Private Sub IClient_Cancel() Implements Ixtelix.Common.UI.IClient.Cancel
		Cancel()
	End Sub

	Private Sub IClient_Save() Implements Ixtelix.Common.UI.IClient.Save
		Save()
	End Sub

	Private Function IClient_Delete() As Boolean Implements Ixtelix.Common.UI.IClient.Delete
		Return Delete()
	End Function

	Public ReadOnly Property Id As Integer Implements IClient.Id
		Get
			' A missing Id reads as 0. Clients.FindById treats 0 as "no client".
			Return GetRowValue(Of Integer)("Id", 0)
		End Get
	End Property

	Public Property Name As String Implements IClient.Name
		Get
			' A missing Name reads as an empty string, which Validating flags.
			Return GetRowValue(Of String)("Name", "")
		End Get
		Set(Value As String)
			SetRowValue(Of String)("Name", Value)
		End Set
	End Property

	Public Property AdditionalText As String Implements IClient.AdditionalText
		Get
			Return GetRowValue(Of String)("AdditionalText", "")
		End Get
		Set(Value As String)
			SetRowValue(Of String)("AdditionalText", Value)
		End Set
	End Property

	Public ReadOnly Property Application As Application Implements IClient.Application
		Get
			' Same object as the base Manager, exposed through IClient.
			Return Manager
		End Get
	End Property

	<Browsable(True)>
	<[ReadOnly](True)>
	Public ReadOnly Property Myself As Client
		Get
			' Returns this same instance, so a binding path or a property grid can reach the whole
			' client as a read-only value.
			Return Me
		End Get
	End Property

End Class


   ''' <summary>
   ''' List of Mandanten
   ''' </summary>
   <ComVisible(True)>
   <ClassInterface(ClassInterfaceType.None)>
   <ComDefaultInterface(GetType(IClients))>
   <Guid("85F2EE16-EA62-42E9-A55F-864AD9DC9689")>
   <DisplayName("Mandanten")>
   <Description("Tabelle: anl_man")>
   <GridEditable(False)>
   <EntityClassMetadata(
       TableName:="anl_man",
       DataTableName:="Clients",
       ConflictOption:=ConflictOption.OverwriteChanges,
       FilteringOnServer:=False,
       DefaultSort:="[Name]")>
   Public Class Clients
       Inherits Table(Of Client, Application)
       Implements IClients

       ''' <summary>
       ''' Default property indexed by Id, not by position: clients(5) looks for the client whose Id
       ''' is 5.
       ''' </summary>
       Default Public Shadows ReadOnly Property ItemById(id As Integer) As Client Implements IClients.ItemById
           Get
               Return FindById(id)
           End Get
       End Property

       Private Function FindById(id As Integer) As Client
           ' 0 is what a missing Id reads as, so it is answered with Nothing without scanning the
           ' list.
           If id = 0 Then
               Return Nothing
           End If

           ' Linear scan in list order, returning the first client with a matching Id.
           For Each client As Client In Me
               If client.Id = id Then
                   Return client
               End If
           Next

           Return Nothing
       End Function

       Public Function FindByName(name As String) As Client Implements IClients.FindByName
           ' Null and empty names return Nothing at once, so the loop never calls ToUpperInvariant
           ' on a missing argument.
           If String.IsNullOrEmpty(name) Then
               Return Nothing
           End If

           For Each client As Client In Me
               ' Case-insensitive match: "abc" finds a client named "ABC". If two clients share a
               ' name, the first one in list order is returned.
               If client.Name.ToUpperInvariant() = name.ToUpperInvariant() Then
                   Return client
               End If
           Next

           Return Nothing
       End Function

       ''' <summary>
       ''' ctor
       ''' </summary>
       Friend Sub New(manager As Application)
           MyBase.New(manager)
       End Sub

       Friend Sub New(manager As Application, noLoadData As Boolean)
           MyBase.New(manager, noLoadData)
       End Sub

       Friend Sub New(manager As Application, filterExpression As String, sort As String)
           MyBase.New(manager, DirectCast(Nothing, Object()), filterExpression, sort)
       End Sub

       Friend Sub New(manager As Application, filterExpression As String)
           ' Same as the filter-and-sort constructor, with "[Name]" as the sort, matching the
           ' DefaultSort in the metadata.
           MyBase.New(manager, DirectCast(Nothing, Object()), filterExpression, "[Name]")
       End Sub

       Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Client)), sort As String, sourceList As Clients)
           MyBase.New(manager, getList, sort, sourceList)
       End Sub

       Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Client)), sourceList As Clients)
           ' Passes "[Name]" as the sort, like the filter-only constructor.
           MyBase.New(manager, getList, "[Name]", sourceList)
       End Sub

       Private ReadOnly Property IClients_Item(index As Integer) As Client Implements IClients.Item
           Get
               ' Indexes by position in the list. The default property ItemById looks up by Id
               ' instead.
               Return MyBase.Items(index)
           End Get
       End Property

       ''' <summary>
       ''' Number of elements in the list
       ''' </summary>
       Private ReadOnly Property IClients_Count As Integer Implements IClients.Count
           Get
               Return MyBase.Items.Count
           End Get
       End Property

       <Browsable(False)>
       <[ReadOnly](True)>
       <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!")>
       Public Shadows ReadOnly Property Application As Application Implements IClients.Application
           Get
               ' Returns Manager; the Obsolete attribute points callers to that property.
               Return Manager
           End Get
       End Property

       Private Sub IClients_Add(client As Client) Implements IClients.Add
           MyBase.Add(client)
       End Sub

       Private Sub IClients_Remove(client As Client) Implements IClients.Remove
           MyBase.Remove(client)
       End Sub

       Public Function ItemByPk(id As Integer) As Client Implements IClients.ItemByPk
           ' Unlike FindById, an Id of 0 is not rejected here, so it matches a client whose Id
           ' reads 0. An empty list returns Nothing without running the query.
           Return If(Items.Count <= 0, Nothing, ((From itm In Items Where Equals(itm.Id, id))).FirstOrDefault())
       End Function

       Private Sub IClients_Requery() Implements IClients.Requery
           ' Reloads the underlying table through the base class.
           MyBase.Requery()
       End Sub

       Private Function IClients_Save() As Boolean Implements IClients.Save
           Return MyBase.Save()
       End Function

       Private Function IClients_GetEnumerator() As IEnumerator Implements IClients.GetEnumerator
           ' Enumerates the underlying Items list directly.
           Return Items.GetEnumerator()
       End Function

   End Class
