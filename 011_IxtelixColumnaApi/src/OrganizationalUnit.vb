' Defines the collection and row types for the anl_str table, whose rows form a tree of
' organizational units linked by string keys. OrganizationalUnits holds the rows. It stamps newly
' created rows with the OrgUnit type as they are inserted, and after a save it calls
' UpdateHasChildren before the base after-save step. Each OrganizationalUnit reads and writes its
' columns through GetRowValue and SetRowValue. It builds its child units and assets lazily as
' filtered views of the application's full OrganizationalUnits and Assets collections, matching
' their ParentOrgUnitKey against its own Key. Property-change notifications cascade so that
' derived sort and display values are announced together with the edited column.
Imports Ixtelix.Data
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IOrganizationalUnits)), Guid("569FBCF1-7838-4C62-97CB-034064A5B60B")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_str", DataTableName:="OrganizationalUnits", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class OrganizationalUnits
    Inherits Columna.Dal.Table(Of OrganizationalUnit, Columna.Api.Application)
    Implements IOrganizationalUnits

#Region " Indexers "

    ''' <summary>
    ''' Same match as ItemByPk but without the empty-collection shortcut. It returns the first unit
    ''' whose Id equals id, or Nothing.
    ''' </summary>
    Public ReadOnly Property ItemById(ByVal id As Int32) As OrganizationalUnit Implements IOrganizationalUnits.ItemById
        Get
            Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault()
        End Get
    End Property

#End Region

#Region " Exist "

    ''' <summary>
    ''' Compares keys with String.Equals, which is case-sensitive and ordinal. "A1" and "a1" are
    ''' therefore different keys.
    ''' </summary>
    Public Function Exist(ByVal key As String) As Boolean
        Return Me.Where(Function(itm) String.Equals(itm.Key, key)).Count > 0
    End Function

#End Region

#Region " FindByKey "

    ''' <summary>
    ''' Object.Equals on two strings gives the same ordinal, case-sensitive result as Exist. It
    ''' returns the first unit with that key, or Nothing.
    ''' </summary>
    Public Function FindByKey(ByVal key As String) As OrganizationalUnit
        Return Me.FirstOrDefault(Function(itm) Object.Equals(itm.Key, key))
    End Function

#End Region

#Region " FindByName "

    ''' <summary>
    ''' Names are not required to be unique, so with duplicates the first unit in collection order
    ''' is returned. The match is case-sensitive.
    ''' </summary>
    Public Function FindByName(ByVal name As String) As OrganizationalUnit Implements IOrganizationalUnits.FindByName
        Return Me.FirstOrDefault(Function(itm) String.Equals(itm.Name, name))
    End Function

#End Region

#Region " Collection overrides "

    ''' <summary>
    ''' Only rows flagged as new are stamped. Their Type is forced to OrgUnit and SubType to 0,
    ''' replacing whatever the caller set. Rows that are not new keep their stored Type and SubType.
    ''' </summary>
    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As OrganizationalUnit)
        If item.IsNew = True Then
            item.Type = Enums.OrgUnitTypes.OrgUnit
            item.SubType = 0
        End If

        MyBase.InsertItem(index, item)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
    End Sub

    ''' <summary>
    ''' UpdateHasChildren runs before the base after-saving step, so the HasChildren update happens
    ''' before that step's work.
    ''' </summary>
    Protected Overrides Sub OnAfterSaving(ByVal hasItemAddedOrRemoved As Boolean)
        Me.UpdateHasChildren
        MyBase.OnAfterSaving(hasItemAddedOrRemoved)
    End Sub

#End Region

    Friend Sub New(ByVal manager As Columna.Api.Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal filterExpression As String, ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Constructors taking getList build a filtered view. SubOrganizationalUnits and Assets on
    ''' OrganizationalUnit pass the application's full collection as sourceList.
    ''' </summary>
    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal getList As System.Func(Of IEnumerable(Of OrganizationalUnit)), ByVal sort As String, ByVal sourceList As OrganizationalUnits)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal getList As System.Func(Of IEnumerable(Of OrganizationalUnit)), ByVal sourceList As OrganizationalUnits)
        MyBase.New(manager, getList, "", sourceList)
    End Sub

    Private ReadOnly Property IOrganizationalUnits_Item(ByVal index As Integer) As OrganizationalUnit Implements IOrganizationalUnits.Item
        Get
            Return Me(index)
        End Get
    End Property

    Private ReadOnly Property IOrganizationalUnits_Count() As Integer Implements IOrganizationalUnits.Count
        Get
            Return Count
        End Get
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf &
        "Please use the ""Manager"" property from now on!")>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application() As Application Implements IOrganizationalUnits.Application
        Get
            Return MyBase.Manager
        End Get
    End Property

    Private Sub IOrganizationalUnits_Add(ByVal organizationalUnit As OrganizationalUnit) Implements IOrganizationalUnits.Add
        Add(organizationalUnit)
    End Sub

    Private Sub IOrganizationalUnits_Remove(ByVal organizationalUnit As OrganizationalUnit) Implements IOrganizationalUnits.Remove
        Remove(organizationalUnit)
    End Sub

    Public Function ItemByPk(ByVal id As Int32) As OrganizationalUnit Implements IOrganizationalUnits.ItemByPk
        If Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    ''' <summary>
    ''' Requires both Id and Type to match. For example, id 5 with type 1 returns Nothing if unit 5
    ''' has any other Type.
    ''' </summary>
    Public Function ItemByUk(ByVal id As Int32, ByVal type As Int32) As OrganizationalUnit Implements IOrganizationalUnits.ItemByUk
        If Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id) And Object.Equals(itm.Type, type)).FirstOrDefault
    End Function

    Private Sub IOrganizationalUnits_Requery() Implements IOrganizationalUnits.Requery
        Requery()
    End Sub

    Private Function IOrganizationalUnits_Save() As Boolean Implements IOrganizationalUnits.Save
        Return Save(False)
    End Function

    Private Function IOrganizationalUnits_GetEnumerator() As IEnumerator Implements IOrganizationalUnits.GetEnumerator
        Return Me.GetEnumerator()
    End Function

End Class

<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IOrganizationalUnit)), Guid("C7FC97EE-74EB-4B4E-92C3-C9EC62A299D2")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_str", DataTableName:="OrganizationalUnits", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class OrganizationalUnit
    Inherits DataRowObject(Of Columna.Api.Application)
    Implements Core.IComboBoxSource
    Implements IOrganizationalUnit

#Region " Properties "

    Private _parentNode As ITreeNode

    ''' <summary>
    ''' ReadOnly fixes the collection instance for the life of the object; its contents can still
    ''' change.
    ''' </summary>
    Private ReadOnly _nodes As New ObservableCollection(Of ITreeNode)

    Private nodeLoaded As Boolean

#End Region

#Region " Relations "

    ''' <summary>
    ''' Created once per unit and cached under the relation name, so later reads return the same
    ''' OrganizationalUnits object. The lambda reads Key when it runs, not when the view is created.
    ''' It selects units from the application's collection whose ParentOrgUnitKey equals this unit's
    ''' Key.
    ''' </summary>
    Public ReadOnly Property SubOrganizationalUnits As OrganizationalUnits
        Get
            If GetRelObject(Of OrganizationalUnits)("SubOrganizationalUnits") Is Nothing Then
                SetRelObject("SubOrganizationalUnits", New OrganizationalUnits(Manager, Function() Manager.OrganizationalUnits.Where(Function(itm) itm.ParentOrgUnitKey = Key), Manager.OrganizationalUnits))
            End If
            Return GetRelObject(Of OrganizationalUnits)("SubOrganizationalUnits")
        End Get
    End Property

    ''' <summary>
    ''' Cached the same way as SubOrganizationalUnits. It selects assets from the application's
    ''' Assets collection whose ParentOrgUnitKey equals this unit's Key.
    ''' </summary>
    Public ReadOnly Property Assets As Assets
        Get
            If GetRelObject(Of Assets)("Assets") Is Nothing Then
                SetRelObject("Assets", New Assets(Manager, Function() Manager.Assets.Where(Function(itm) itm.ParentOrgUnitKey = Key), Manager.Assets))
            End If
            Return GetRelObject(Of Assets)("Assets")
        End Get
    End Property

#End Region

#Region " Extended properties "

    ''' <summary>
    ''' A unit counts as a sub unit whenever its parent key differs from the selected client's key.
    ''' Units hanging directly under the client are top level; every other parent makes this True.
    ''' </summary>
    Public ReadOnly Property IsSubOrgUnit As Boolean
        Get
            Return Not String.Equals(ParentOrgUnitKey, Manager.SelectedClient.Key)
        End Get
    End Property

    Public ReadOnly Property IsInUse As Boolean
        Get
            ' Scans every asset in the application on each call. A unit is in use if any asset
            ' names it as either OrgUnitKey or SubOrgUnitKey.
            If Manager.Assets.Where(Function(itm) itm.OrgUnitKey = Key Or itm.SubOrgUnitKey = Key).Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

    Public ReadOnly Property CboDisplayMember() As String Implements Core.IComboBoxSource.CboDisplayMember
        Get
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Returns the unit object itself rather than a key, so a combo box bound through this source
    ''' yields the OrganizationalUnit as its selected value.
    ''' </summary>
    Public ReadOnly Property CboValueMember() As Object Implements Core.IComboBoxSource.CboValueMember
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Dependent names are raised recursively before the base call for the original name. Traced
    ''' for "Order2": "SortValue" is raised first, then "SortNr", then "Order2". For "Name" the
    ''' order is "SortValue", "DisplayName", "Name".
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)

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
    ''' The text starts with " - " when a name is present, adds the subtype in brackets only when it
    ''' differs from None, and always ends with " - " and the type number. For example, Name "Hall"
    ''' with SubType None and Type 3 gives " - Hall - 3".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder
        If Not String.IsNullOrWhiteSpace(Name) Then
            sb.Append($" - {Name}")
        End If
        If SubType <> Enums.OrgUnitSubTypes.None Then
            sb.Append($" ({SubType.ToString})")
        End If
        sb.Append($" - {Type.ToString}")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' A name that is empty or only whitespace fails validation. The error is attached to the Name
    ''' column, and False is returned.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        If String.IsNullOrWhiteSpace(Name) Then
            SetColumnError("Bezeichnung darf nicht leer sein", "Name")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Both reference-data hooks return True and do no further work.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

#Region " IOrganizationalUnit implementations "

    ''' <summary>
    ''' Key and Id are read-only here. Each accessor below reads or writes the column of the same
    ''' name through the row helpers and passes a default as the second argument. Shadows hides any
    ''' same-named base member.
    ''' </summary>
    Public Shadows ReadOnly Property Key As String Implements IOrganizationalUnit.Key
        Get
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    Public Shadows ReadOnly Property Id As Int32 Implements IOrganizationalUnit.Id
        Get
            Return GetRowValue(Of Int32)("Id", 0)
        End Get
    End Property

    Public Shadows Property Name As String Implements IOrganizationalUnit.Name
        Get
            Return GetRowValue(Of String)("Name", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("Name", Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter's default is OrgUnit, which is also the value InsertItem stamps on new rows.
    ''' </summary>
    Public Shadows Property Type As Int32 Implements IOrganizationalUnit.Type
        Get
            Return GetRowValue(Of Int32)("Type", Enums.OrgUnitTypes.OrgUnit)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("Type", Value)
        End Set
    End Property

    Public Shadows Property SubType As Int32 Implements IOrganizationalUnit.SubType
        Get
            Return GetRowValue(Of Int32)("SubType", Enums.OrgUnitSubTypes.None)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("SubType", Value)
        End Set
    End Property

    Public Shadows Property Level As Int32 Implements IOrganizationalUnit.Level
        Get
            Return GetRowValue(Of Int32)("Level", Enums.OrgUnitLevels.None)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("Level", Value)
        End Set
    End Property

    Public Shadows Property ParentGroupKey As String Implements IOrganizationalUnit.ParentGroupKey
        Get
            Return GetRowValue(Of String)("ParentGroupKey", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("ParentGroupKey", Value)
        End Set
    End Property

    Public Shadows Property ParentPlaceKey As String Implements IOrganizationalUnit.ParentPlaceKey
        Get
            Return GetRowValue(Of String)("ParentPlaceKey", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("ParentPlaceKey", Value)
        End Set
    End Property

    Public Shadows Property ParentOrgUnitKey As String Implements IOrganizationalUnit.ParentOrgUnitKey
        Get
            Return GetRowValue(Of String)("ParentOrgUnitKey", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("ParentOrgUnitKey", Value)
        End Set
    End Property

    Public Shadows Property Expanded As Boolean Implements IOrganizationalUnit.Expanded
        Get
            Return GetRowValue(Of Boolean)("Expanded", False)
        End Get
        Set(ByVal Value As Boolean)
            SetRowValue(Of Boolean)("Expanded", Value)
        End Set
    End Property

    Public Shadows Property IconIndex As Int32 Implements IOrganizationalUnit.IconIndex
        Get
            Return GetRowValue(Of Int32)("IconIndex", 11)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("IconIndex", Value)
        End Set
    End Property

    Public Shadows Property HasChildren As Boolean Implements IOrganizationalUnit.HasChildren
        Get
            Return GetRowValue(Of Boolean)("HasChildren", False)
        End Get
        Set(ByVal Value As Boolean)
            SetRowValue(Of Boolean)("HasChildren", Value)
        End Set
    End Property

    Public Shadows Property Order1 As Int32 Implements IOrganizationalUnit.Order1
        Get
            Return GetRowValue(Of Int32)("Order1", 0)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("Order1", Value)
        End Set
    End Property

    Public Shadows Property Order2 As Int32 Implements IOrganizationalUnit.Order2
        Get
            Return GetRowValue(Of Int32)("Order2", 0)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("Order2", Value)
        End Set
    End Property

    Public Shadows Property Order3 As Int32 Implements IOrganizationalUnit.Order3
        Get
            Return GetRowValue(Of Int32)("Order3", 0)
        End Get
        Set(ByVal Value As Int32)
            SetRowValue(Of Int32)("Order3", Value)
        End Set
    End Property

    Public Shadows Property CostCenterManager As String Implements IOrganizationalUnit.CostCenterManager
        Get
            Return GetRowValue(Of String)("CostCenterManager", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("CostCenterManager", Value)
        End Set
    End Property

    Public Shadows Property CostProfitCenter As String Implements IOrganizationalUnit.CostProfitCenter
        Get
            Return GetRowValue(Of String)("CostProfitCenter", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(Of String)("CostProfitCenter", Value)
        End Set
    End Property

    Public Shadows ReadOnly Property Application As Application Implements IOrganizationalUnit.Application
        Get
            Return Manager
        End Get
    End Property

#End Region

#Region " Myself "

    ''' <summary>
    ''' Exposes the unit itself as a visible, read-only property, so a bound view can show or select
    ''' the whole object.
    ''' </summary>
    <Browsable(True), [ReadOnly](True)>
    Public ReadOnly Property Myself As OrganizationalUnit
        Get
            Return Me
        End Get
    End Property

#End Region

End Class
