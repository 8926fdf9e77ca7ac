' Maps rows of the anl_str table to Location entities and gathers them in the Locations
' collection, both exposed to COM through their interfaces. Every column property reads and writes
' its row through GetRowValue and SetRowValue keyed by the property name, so each string passed
' there must match the property. Locations point to each other and to assets by key: a child
' stores its parent's Key in ParentPlaceKey, and SubLocations and Assets are lazily built filtered
' views over the manager's full collections. Locations stamps newly created rows with the Place
' type on insertion, and both classes call UpdateHasChildren after saving.
Imports Ixtelix.Data
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.ComponentModel.DataAnnotations
Imports Ixtelix.Columna.Dal
Imports System.Collections.ObjectModel
Imports Ixtelix.TextTranslation
Imports Ixtelix.Data.Core
Imports Ixtelix.Core

<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(ILocation))>
<Guid("FD9E4CB8-AC41-4717-84D1-8890ED231347")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<EntityClassMetadata(FilteringOnServer:=False, DataTableName:="Locations", TableName:="anl_str", ConflictOption:=ConflictOption.OverwriteChanges)>
Public Class Location
	Inherits DataRowObject(Of Application)
	Implements ILocation
	Implements IComboBoxSource

	Private _parentNode As ITreeNode
	Private ReadOnly _nodes As New ObservableCollection(Of ITreeNode)
	Private nodeLoaded As Boolean

	Public ReadOnly Property SubLocations As Locations
		Get
			' The view is created once and cached under "SubLocations"; later calls return the
			' same instance. Its getList lambda runs the ParentPlaceKey = Key filter against
			' Manager.Locations, with Manager.Locations passed as the source list.
			If GetRelObject(Of Locations)("SubLocations") Is Nothing Then
				SetRelObject("SubLocations", New Locations(Manager, Function() Manager.Locations.Where(Function(itm) itm.ParentPlaceKey = Key), Manager.Locations))
			End If
			Return GetRelObject(Of Locations)("SubLocations")
		End Get
	End Property

	Public ReadOnly Property Assets As Assets
		Get
			' Built and cached like SubLocations. An asset belongs here when its ParentPlaceKey
			' equals this Key.
			If GetRelObject(Of Assets)("Assets") Is Nothing Then
				SetRelObject("Assets", New Assets(Manager, Function() Manager.Assets.Where(Function(itm) itm.ParentPlaceKey = Key), Manager.Assets))
			End If
			Return GetRelObject(Of Assets)("Assets")
		End Get
	End Property

	<Browsable(True)>
	<[ReadOnly](True)>
	Public ReadOnly Property Myself As Location
		Get
			Return Me
		End Get
	End Property

	Public ReadOnly Property IsSubLocation As Boolean
		Get
			' A location whose ParentPlaceKey equals the selected client's key counts as top
			' level. For example, ParentPlaceKey "C1" with client key "C1" gives False, and any
			' other key gives True. String.Equals treats two Nothing values as equal, and Nothing
			' against a non-empty key as unequal.
			Return Not String.Equals(ParentPlaceKey, Manager.SelectedClient.Key)
		End Get
	End Property

	Public ReadOnly Property IsInUse As Boolean
		Get
			' Uses different columns from the Assets property: an asset keeps this location in use
			' when either its PlaceKey or its SubPlaceKey equals Key. Or does not short-circuit,
			' so both comparisons run for every asset. Count walks the whole asset list, even
			' after the first match.
			If (Manager.Assets.Where(Function(itm) itm.PlaceKey = Key Or itm.SubPlaceKey = Key).Count > 0) Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property

	''' <summary>
	''' A combo box shows Name and binds to the Location object itself, not to its Key or Id.
	''' </summary>
	Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
		Get
			Return Name
		End Get
	End Property

	Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
		Get
			Return Me
		End Get
	End Property

	''' <summary>
	''' Each derived name is raised recursively before the base raises the original name. So setting
	''' Order2 raises SortValue first, then SortNr, then Order2. A Name change raises SortValue,
	''' then DisplayName, then Name.
	''' </summary>
	Protected Overrides Sub OnPropertyChanged(propertyName As String)
		Select Case propertyName
			Case "Order1", "Order2", "Order3"
				OnPropertyChanged("SortNr")
			Case "Name"
				OnPropertyChanged("DisplayName")
			Case "DisplayName", "SortNr"
				OnPropertyChanged("SortValue")
		End Select
		MyBase.OnPropertyChanged(propertyName)
	End Sub

	''' <summary>
	''' The leading separator is kept even when the text starts with it. Name "Hall A", SubType 2
	''' and Type 5 give " - Hall A (2) - 5". A blank Name with SubType 0 gives " - 5".
	''' </summary>
	Public Overrides Function ToString() As String
		Dim sb As New Text.StringBuilder
		If Not String.IsNullOrWhiteSpace(Name) Then
			sb.Append(" - " & Name)
		End If

		If SubType <> 0 Then
			sb.Append(" (" & SubType.ToString & ")")
		End If

		sb.Append(" - " & Type.ToString)
		Return sb.ToString
	End Function

	Protected Overrides Function Validating() As Boolean
		' Only Name is checked. A blank or whitespace-only Name sets the German column error on
		' "Name" and fails validation.
		If String.IsNullOrWhiteSpace(Name) Then
			SetColumnError("Bezeichnung darf nicht leer sein", "Name")
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Both reference hooks return True without touching related rows, so sub-locations and assets
	''' are not saved or deleted along with this row.
	''' </summary>
	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function


	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Sub OnAfterSaving(hasItemAddedOrRemoved As Boolean)
		' UpdateHasChildren runs before the base after-save handling.
		Me.UpdateHasChildren
		MyBase.OnAfterSaving(hasItemAddedOrRemoved)
	End Sub

	<EntityMemberMetadata(FieldName:="astr_key", Usage:=Usage.DisplayValue, MaxLength:=100)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Key")>
	<Description("Feld: astr_key. Eindeutiger Schlüssel")>
	Public ReadOnly Property Key As String Implements ILocation.Key
		Get
			' A missing value comes back as "" rather than Nothing. That matters because FindByKey
			' never matches a blank key.
			Return GetRowValue(Of String)("Key", "")
		End Get
	End Property


	<EntityMemberMetadata(FieldName:="astr_num", IsPrimaryKey:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Anlagenummer")>
	<Description("Feld: astr_num. Eindeutige Anlagenummer pro Mandant")>
	Public ReadOnly Property Id As Integer Implements ILocation.Id
		Get
			' Id, not Key, is the primary key (astr_num). Key is the value other rows store as
			' their parent reference.
			Return GetRowValue(Of Integer)("Id", 0)
		End Get
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<Description("Feld: astr_bez. Bezeichnung")>
	Public Property Name As String Implements ILocation.Name
		Get
			Return GetRowValue(Of String)("Name", "")
		End Get
		Set(value As String)
			SetRowValue(Of String)("Name", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Category")>
	<Description("Feld: astr_typ. Typ/Kategorie")>
	Public Property Type As Integer Implements ILocation.Type
		Get
			' Passing Nothing as the default to a value-type getter means 0 for Integer and False
			' for Boolean. The same holds for every numeric and flag property below.
			Return GetRowValue(Of Integer)("Type", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Type", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("SubCategory")>
	<Description("Feld: astr_typ2. Untertyp/Kategorie")>
	Public Property SubType As Integer Implements ILocation.SubType
		Get
			Return GetRowValue(Of Integer)("SubType", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("SubType", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Level")>
	<Description("Feld: astr_stufe. 1=Page, 2=Halle, 3=Raum, 4=Behälter")>
	Public Property Level As Integer Implements ILocation.Level
		Get
			Return GetRowValue(Of Integer)("Level", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Level", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Parent Group Key")>
	<Description("Feld: astr_mut_key. Wert des Felds astr_key des übergeordneten Eintrags")>
	Public Property ParentGroupKey As String Implements ILocation.ParentGroupKey
		Get
			' The parent keys default to Nothing, unlike Key's "". Callers comparing them must
			' allow for null.
			Return GetRowValue(Of String)("ParentGroupKey", Nothing)
		End Get
		Set(value As String)
			SetRowValue(Of String)("ParentGroupKey", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Parent Place Key")>
	<Description("Feld: astr_nst_key. Wert des Felds astr_key des übergeordneten Orteintrags")>
	Public Property ParentPlaceKey As String Implements ILocation.ParentPlaceKey
		Get
			Return GetRowValue(Of String)("ParentPlaceKey", Nothing)
		End Get
		Set(value As String)
			SetRowValue(Of String)("ParentPlaceKey", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Parent OrgUnit Key")>
	<Description("Feld: astr_ver_key. Wert des Felds orga.org_key (Tabelle Organisation) des übergeordneten Orgeinheit")>
	Public Property ParentOrgUnitKey As String Implements ILocation.ParentOrgUnitKey
		Get
			Return GetRowValue(Of String)("ParentOrgUnitKey", Nothing)
		End Get
		Set(value As String)
			SetRowValue(Of String)("ParentOrgUnitKey", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Expanded")>
	<Description("Feld: Expanded. ")>
	Public Property Expanded As Boolean Implements ILocation.Expanded
		Get
			Return GetRowValue(Of Boolean)("Expanded", Nothing)
		End Get
		Set(value As Boolean)
			SetRowValue(Of Boolean)("Expanded", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("IconIndex")>
	<Description("Feld: IconIndex.")>
	Public Property IconIndex As Integer Implements ILocation.IconIndex
		Get
			Return GetRowValue(Of Integer)("IconIndex", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("IconIndex", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("HasChildren")>
	<Description("Feld: HasChildren. True, wenn untergeordnete Objekte vorhanden sind")>
	Public Property HasChildren As Boolean Implements ILocation.HasChildren
		Get
			Return GetRowValue(Of Boolean)("HasChildren", Nothing)
		End Get
		Set(value As Boolean)
			SetRowValue(Of Boolean)("HasChildren", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Order 1")>
	<Description("Feld: astr_sort1. Wird für die Sortierung verwendet.")>
	Public Property Order1 As Integer Implements ILocation.Order1
		Get
			Return GetRowValue(Of Integer)("Order1", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Order1", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Order 2")>
	<Description("Feld: astr_sort2. Wird für die Sortierung verwendet.")>
	Public Property Order2 As Integer Implements ILocation.Order2
		Get
			Return GetRowValue(Of Integer)("Order2", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Order2", value)
		End Set
	End Property

	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Order 3")>
	<Description("Feld: astr_sort3. Wird für die Sortierung verwendet.")>
	Public Property Order3 As Integer Implements ILocation.Order3
		Get
			Return GetRowValue(Of Integer)("Order3", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Order3", value)
		End Set
	End Property

	Public ReadOnly Property Application As Application Implements ILocation.Application
		Get
			Return Manager
		End Get
	End Property

End Class


''' <summary>
''' The collection side of anl_str. Its lookups are linear scans that return the first match, and
''' its explicit ILocations members forward to the base Table implementation.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(ILocations))>
<Guid("5E6ED0DB-FF67-41DE-B2FB-5304A6AEA933")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<EntityClassMetadata(FilteringOnServer:=False, DataTableName:="Locations", TableName:="anl_str", ConflictOption:=ConflictOption.OverwriteChanges)>
Public Class Locations
	Inherits Table(Of Location, Application)
	Implements ILocations

	''' <summary>
	''' Same filter as ItemByPk but without the empty-collection check. Both return Nothing when no
	''' Id matches.
	''' </summary>
	Public ReadOnly Property ItemById(id As Integer) As Location Implements ILocations.ItemById
		Get
			Return Where(Function(itm) itm.Id = id).FirstOrDefault
		End Get
	End Property

	Public Function Exist(key As String) As Boolean
		' Counts every match before answering, so the whole list is scanned even when the key
		' appears early.
		If Me.Where(Function(itm) itm.Key = key).Count > 0 Then Return True Else Return False
	End Function

	Public Function FindByKey(key As String) As Location
		' Blank or whitespace keys return Nothing without scanning.
		If String.IsNullOrWhiteSpace(key) Then Return Nothing
		Return Where(Function(itm) (itm.Key = key)).FirstOrDefault
	End Function

	Public Function FindByName(name As String) As Location Implements ILocations.FindByName
		' The first row whose Name equals the argument wins. Duplicate names cannot be told apart
		' here.
		Return Where(Function(itm) (itm.Name = name)).FirstOrDefault
	End Function

	''' <summary>
	''' gibt eine Location über die Id zurück
	''' </summary>
	Public Function ItemByPk(id As Integer) As Location Implements ILocations.ItemByPk
		If Count <= 0 Then Return Nothing
		Return Where(Function(itm) (itm.Id = id)).FirstOrDefault
	End Function


	''' <summary>
	''' gibt eine Location über die Id und Type zurück
	''' </summary>
	Public Function ItemByUk(id As Integer, type As Integer) As Location Implements ILocations.ItemByUk
		If Count <= 0 Then Return Nothing
		' Both the Id and the Type must match. For example, ItemByUk(4, 2) skips a row with Id 4
		' and Type 1. And evaluates both sides for every row.
		Return Where(Function(itm) (itm.Id = id) And (itm.Type = type)).FirstOrDefault
	End Function


	Private Sub ILocations_Requery() Implements ILocations.Requery
		MyBase.Requery()
	End Sub

	Private Function ILocations_Save() As Boolean Implements ILocations.Save
		' The interface Save always calls the base Save with False.
		Return MyBase.Save(False)
	End Function

	Protected Overrides Sub InsertItem(index As Integer, item As Location)
		' Only rows still marked new are altered. Their Type becomes AssetType.Place and their
		' SubType 0, overwriting whatever the caller set. Rows already loaded keep their values.
		If item.IsNew Then
			item.Type = AssetType.Place
			item.SubType = 0
		End If
		MyBase.InsertItem(index, item)
	End Sub

	Protected Overrides Sub RemoveItem(index As Integer)
		MyBase.RemoveItem(index)
	End Sub

	Protected Overrides Sub OnAfterSaving(hasItemAddedOrRemoved As Boolean)
		Me.UpdateHasChildren
		MyBase.OnAfterSaving(hasItemAddedOrRemoved)
	End Sub

	Friend Sub New(manager As Application)
		MyBase.New(manager)
	End Sub

	Friend Sub New(manager As Application, noLoadData As Boolean)
		MyBase.New(manager, noLoadData)
	End Sub

	Friend Sub New(manager As Application, filterExpression As String, sort As String)
		' The filter-expression overloads pass Nothing as the getList delegate and default the
		' sort to "".
		MyBase.New(manager, Nothing, filterExpression, sort)
	End Sub

	Friend Sub New(manager As Application, filterExpression As String)
		MyBase.New(manager, Nothing, filterExpression, "")
	End Sub

	''' <summary>
	''' The delegate overloads build a derived view: getList supplies the rows, and sourceList is
	''' the full collection they come from. SubLocations uses the overload without a sort.
	''' </summary>
	Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Location)), sort As String, sourceList As Locations)
		MyBase.New(manager, getList, sort, sourceList)
	End Sub

	Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Location)), sourceList As Locations)
		MyBase.New(manager, getList, "", sourceList)
	End Sub
	Private ReadOnly Property ILocations_Item(index As Integer) As Location Implements ILocations.Item
		Get
			Return MyBase.Item(index)
		End Get
	End Property

	Private ReadOnly Property ILocations_Count As Integer Implements ILocations.Count
		Get
			Return MyBase.Count
		End Get
	End Property

	''' <summary>
	''' Kept for interface compatibility. It returns the same object as Manager.
	''' </summary>
	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
	<Browsable(False)>
	<[ReadOnly](True)>
	Public ReadOnly Property Application As Application Implements ILocations.Application
		Get
			Return Manager
		End Get
	End Property

	Private Sub ILocations_Add(location As Location) Implements ILocations.Add
		MyBase.Add(location)
	End Sub


	Private Sub ILocations_Remove(location As Location) Implements ILocations.Remove
		MyBase.Remove(location)
	End Sub

	Private Function ILocations_GetEnumerator() As IEnumerator Implements ILocations.GetEnumerator
		Return Me.GetEnumerator
	End Function

End Class
