' Maps one row of the anl_str table to a node in a tree of groups that is exposed to COM through
' IGroup. It can also serve as a combo-box entry. Child groups and assets are built lazily as
' filtered views over the manager's full Groups and Assets lists, matched on ParentGroupKey. The
' file also derives flags: whether the group has a parent group, whether a depreciation plan
' references it, and whether an inventory definition does. Changes to the sort fields and the name
' are forwarded as extra change notifications for the derived properties.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
Imports Ixtelix.Data
Imports System.Text
Imports System.Collections.ObjectModel
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Core

' ***********************************************************************************************************************
' Group
' ***********************************************************************************************************************
''' <summary>        ''' Tabelle: anl_str   '''</summary>
<Guid("594C0581-1C88-4E39-9ABF-3C3B8B85AC67")>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IGroup))>
<EntityClassMetadata(TableName:="anl_str", DataTableName:="Groups", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
<GridEditable(False)>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
Public Class Group
    Inherits DataRowObject(Of Application)
    Implements IComboBoxSource
    Implements IGroup

    Private _parentNode As ITreeNode
    ''' <summary>
    ''' Created once in the constructor and declared ReadOnly, so the collection instance is never
    ''' replaced.
    ''' </summary>
    Private ReadOnly _nodes As ObservableCollection(Of ITreeNode)
    Private nodeLoaded As Boolean


    ''' <summary>
    ''' COM needs a public constructor without parameters. It also creates the node collection, so
    ''' that collection exists before any other member runs.
    ''' </summary>
    Public Sub New()
        ' -- Empty Constructor needed for COM Interop
        _nodes = New ObservableCollection(Of ITreeNode)
    End Sub


    ' ***********************************************************************************************************************
    ' Children
    ' ***********************************************************************************************************************

#Region "Sub-Groups"
    Public ReadOnly Property SubGroups As Groups
        Get
            ' A relation object is created only on first access and then cached under the property
            ' name, so later reads return the same Groups instance.
            If GetRelObject(Of Groups)(NameOf(SubGroups)) Is Nothing Then
                ' The lambda is stored rather than run here. Each time it runs, it scans
                ' Manager.Groups for entries whose ParentGroupKey equals this group's Key. For
                ' example, a group with Key "A10" collects the groups whose ParentGroupKey is
                ' "A10". VB's = operator on strings treats Nothing and "" as equal.
                SetRelObject(NameOf(SubGroups), New Groups(Manager, Function() From itm In Manager.Groups Where itm.ParentGroupKey = Key, Manager.Groups))
            End If
            ' Reads the cache again, so the caller gets whichever instance is stored under
            ' "SubGroups".
            Return GetRelObject(Of Groups)(NameOf(SubGroups))
        End Get
    End Property
#End Region

#Region "Assets"
    Public ReadOnly Property Assets As Assets
        Get
            ' The same lazy, cached pattern as SubGroups, but it draws from the manager's asset
            ' list.
            If GetRelObject(Of Assets)(NameOf(Assets)) Is Nothing Then
                ' An asset belongs to this group when its ParentGroupKey equals this Key.
                ' Manager.Assets is passed as the source list for the new view.
                SetRelObject(NameOf(Assets), New Assets(Manager, Function() From itm In Manager.Assets Where itm.ParentGroupKey = Key, Manager.Assets))
            End If
            Return GetRelObject(Of Assets)(NameOf(Assets))
        End Get
    End Property
#End Region


    ' ***********************************************************************************************************************
    ' Constraints
    ' ***********************************************************************************************************************
    ''' <summary>        ''' Gruppe hat Vater Gruppe?    '''</summary>
    Public ReadOnly Property IsSubGroup As Boolean
        Get
            ' A group whose parent key equals the selected client's key sits directly under the
            ' client, so the result is False. For example, with client key "M1", a ParentGroupKey
            ' of "M1" gives False and "A10" gives True. String.Equals compares with case
            ' sensitivity.
            Return Not String.Equals(ParentGroupKey, Manager.SelectedClient.Key)
        End Get
    End Property

    Public ReadOnly Property HasDepreciationPlan As Boolean
        Get
            ' Object.Equals matches only when AssetId holds the same value as the decimal text of
            ' Id. For example, Id 42 matches "42" but not a numeric 42. The count scans all plans
            ' on every read.
            Return Me.Manager.DepreciationPlans.Where(Function(itm) Object.Equals(itm.AssetId, Me.Id.ToString)).Count > 0
        End Get
    End Property

    ''' <summary>        ''' Prüft, ob die Gruppe zu {Inventuren} gehört        '''</summary>
    Public ReadOnly Property HasInventoryField As Boolean
        Get
            ' Every read sends a new query to the database. Doubling the single quotes keeps a key
            ' such as A'1 inside the literal as 'A''1'. A Nothing key becomes ''. The client
            ' number is inserted without quotes.
            Dim command As String = $"SELECT COUNT(*) FROM [anl_invdef] WHERE [ainvdef_vat] = '{If(Key, "").Replace("'", "''")}' AND [ainvdef_man] = {Manager.ClientNumber}"
            ' COUNT(*) always returns one number, so CInt receives a count, and any value above
            ' zero means at least one inventory definition refers to this group.
            Return CInt(Dal.AnlDataSet.GetInstance.ExecuteScalar(command)) > 0
        End Get
    End Property


#Region "UI Helper"
    Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
        Get
            ' Combo boxes show the group's Name as the item text.
            Return Name
        End Get
    End Property

    Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
        Get
            ' The object itself is the selected value, so a combo box hands back the whole Group
            ' rather than its key or Id.
            Return Me
        End Get
    End Property

#End Region


#Region "OnPropertyChanged"
    Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)

        ' The extra notifications call this method again, so each one cascades further, and every
        ' extra notification is raised before the one that was originally requested.
        Select Case propertyName
            Case NameOf(Order1), NameOf(Order2), NameOf(Order3)
                ' Tracing a change to Order2: this call raises SortValue first, then SortNr, and
                ' finally Order2 goes to the base class.
                OnPropertyChanged("SortNr")

            Case NameOf(Name)
                ' A change to Name raises SortValue, then DisplayName, then Name.
                OnPropertyChanged("DisplayName")

            ' SortValue matches no case, which stops the recursion after at most two nested calls.
            Case "DisplayName", "SortNr"
                OnPropertyChanged("SortValue")

        End Select

        ' The base class receives the original name last, after every derived name has been
        ' raised.
        MyBase.OnPropertyChanged(propertyName)
    End Sub
#End Region
#Region "Override"


    ''' <summary>        ''' Overriden ToString() Method. Returns a String as representation of the current Instance        '''</summary>
    Public Overrides Function ToString() As String
        ' For example, Name "Machines", SubType 3 and Type 1 give " - Machines (3) - 1". An empty
        ' name with SubType 0 gives just " - 1". The leading space is kept.
        Dim sb As New StringBuilder

        If String.IsNullOrWhiteSpace(Name) = False Then sb.Append($" - {Name}")
        ' For an Integer, <> Nothing means <> 0, so a SubType of 0 is left out.
        If SubType <> Nothing Then sb.Append($" ({SubType.ToString})")
        sb.Append($" - {Type.ToString}")

        Return sb.ToString
    End Function

#End Region

    Protected Overrides Function Validating() As Boolean
        ' Has no checks of its own, so every group passes validation.
        Return True

    End Function

    Protected Overrides Function DeleteReferenceData() As Boolean
        ' Returns True without deleting any related rows.
        Return True

    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        ' Returns True without saving any related data.
        Return True

    End Function

    Protected Overrides Sub OnAfterSaving(hasItemAddedOrRemoved As Boolean)
        ' UpdateHasChildren runs before the base hook, so whatever it changes is already in place
        ' when the base hook runs.
        Me.UpdateHasChildren
        MyBase.OnAfterSaving(hasItemAddedOrRemoved)
    End Sub


#Region "Property Key"
    ''' <summary>        ''' Schlüssel [Key]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_key", Usage:=Usage.Key, MaxLength:=20, IsPrimaryKey:=True, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Key")>
    <Description("Feld: as_key.  16_D")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="16_D")>
    Public ReadOnly Property Key As String Implements IGroup.Key
        Get
            ' There is no setter, so the key can come only from the row. It is the value that
            ' SubGroups, Assets and the inventory query compare against.
            Return GetRowValue(Of String)(NameOf(Key), "")
        End Get
    End Property
#End Region

#Region "Property Id"
    ''' <summary>        ''' ID-Nummer [Id]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_num", Usage:=Usage.None, IsPrimaryKey:=False, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Nummer")>
    <Description("Feld: as_num. 16")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="16")>
    Public ReadOnly Property Id As Integer Implements IGroup.Id
        Get
            ' Nothing for an Integer is 0. ItemById and ItemByPk in Groups look groups up by this
            ' value, and HasDepreciationPlan converts it to text.
            Return GetRowValue(Of Integer)(NameOf(Id), Nothing)
        End Get
    End Property
#End Region

#Region "Property Name"
    ''' <summary>        ''' Bezeichnung [Name]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_bez", Usage:=Usage.None, MaxLength:=250)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Bezeichnung")>
    <Description("Feld: as_bez. 254_M* [A-Za-z\-')({}. ]*")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="254_M* [A-Za-z\-')({}. ]*")>
    Public Property Name As String Implements IGroup.Name
        Get
            Return GetRowValue(Of String)(NameOf(Name), "")
        End Get
        Set(ByVal Value As String)
            ' Name feeds the OnPropertyChanged cascade, because its name maps to DisplayName.
            SetRowValue(NameOf(Name), Value)
        End Set
    End Property
#End Region

#Region "Property Type"
    ''' <summary>        ''' Kategorie [Type]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_kat", Usage:=Usage.None)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Kategorie")>
    <Description("Feld: as_kat. 1_I")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1_I")>
    Public Property Type As Integer Implements IGroup.Type
        Get
            ' The fallback is AssetType.Group. Groups.InsertItem also sets this value on new
            ' items.
            Return GetRowValue(Of Integer)(NameOf(Type), AssetType.Group)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(Type), Value)
        End Set
    End Property
#End Region

#Region "Property SubType"
    ''' <summary>        ''' Kategorie-Gruppe [SubType]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ktg", Usage:=Usage.None)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Kategorie-Gruppe")>
    <Description("Feld: as_ktg. 1_I")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1_I")>
    Public Property SubType As Integer Implements IGroup.SubType
        Get
            ' Nothing gives a fallback of 0, the same value that Groups.InsertItem gives new items
            ' and that ToString leaves out.
            Return GetRowValue(Of Integer)(NameOf(SubType), Nothing)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(SubType), Value)
        End Set
    End Property
#End Region

#Region "Property Level"
    ''' <summary>        ''' Level [Level]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_lev", Usage:=Usage.None, AllowNull:=False, IsSystemField:=True)>
    <Browsable(False)>
    <Editable(False)>
    <DisplayName("Level")>
    <Description("Feld: as_lev. 1_I")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="1_I")>
    Public Property Level As Integer Implements IGroup.Level
        Get
            ' The fallback is 2.
            Return GetRowValue(Of Integer)(NameOf(Level), 2)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(Level), Value)
        End Set
    End Property
#End Region

#Region "Property ParentGroupKey"
    ''' <summary>        ''' Vater-Gruppe [ParentGroupKey]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ustkey", Usage:=Usage.ForeignKey, MaxLength:=20, IsPrimaryKey:=False, NavigationPropertyName:=NameOf(Myself), ForeignKeyTableName:="anl_str", FieldAlias:="P")>
    <DisplayName("Vater-Gruppe")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(0)>
    <Description("Feld: as_ustkey. 16_D")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="16_D")>
    Public Property ParentGroupKey As String Implements IGroup.ParentGroupKey
        Get
            ' Compared against the selected client's key in IsSubGroup and against another group's
            ' Key in SubGroups.
            Return GetRowValue(Of String)(NameOf(ParentGroupKey), "")
        End Get
        Set(ByVal Value As String)
            ' Changing this value moves the group under another parent the next time a parent's
            ' SubGroups filter runs.
            SetRowValue(NameOf(ParentGroupKey), Value)
        End Set
    End Property
#End Region

#Region "Property ParentPlaceKey"
    ''' <summary>        ''' Vater-Bezug [ParentPlaceKey]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ustbez", Usage:=Usage.ForeignKey, MaxLength:=20, IsPrimaryKey:=False, NavigationPropertyName:=NameOf(Assets), ForeignKeyTableName:="anl_str", FieldAlias:="P", IsSystemField:=True)>
    <DisplayName("Vater-Bezug")>
    <Browsable(False)>
    <DefaultValue(0)>
    <Description("Feld: as_ustbez. 16_D")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="16_D")>
    Public Property ParentPlaceKey As String Implements IGroup.ParentPlaceKey
        Get
            ' The attribute names Assets as the navigation property, which is not the same as the
            ' one named for ParentGroupKey.
            Return GetRowValue(Of String)(NameOf(ParentPlaceKey), "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(NameOf(ParentPlaceKey), Value)
        End Set
    End Property
#End Region

#Region "Property ParentOrgUnitKey"
    ''' <summary>        ''' Vater-Organisationseinheit [ParentOrgUnitKey]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_oekey", Usage:=Usage.ForeignKey, MaxLength:=20, IsPrimaryKey:=False, NavigationPropertyName:=NameOf(Assets), ForeignKeyTableName:="anl_str", FieldAlias:="P", IsSystemField:=True)>
    <DisplayName("Vater-Organisationseinheit")>
    <Browsable(False)>
    <DefaultValue(0)>
    <Description("Feld: as_oekey. 16_D")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="16_D")>
    Public Property ParentOrgUnitKey As String Implements IGroup.ParentOrgUnitKey
        Get
            ' The attribute names Assets as the navigation property, just as it does for
            ' ParentPlaceKey.
            Return GetRowValue(Of String)(NameOf(ParentOrgUnitKey), "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(NameOf(ParentOrgUnitKey), Value)
        End Set
    End Property
#End Region

#Region "Property Expanded"
    ''' <summary>        ''' Karteireiter [Expanded]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_expand", Usage:=Usage.None, AllowNull:=False, IsSystemField:=True)>
    <DisplayName("Expanded")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(False)>
    <Description("Feld: as_expand. TrueFalse")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="TrueFalse")>
    Public Property Expanded As Boolean Implements IGroup.Expanded
        Get
            ' The fallback False matches the DefaultValue attribute.
            Return GetRowValue(Of Boolean)(NameOf(Expanded), False)
        End Get
        Set(ByVal Value As Boolean)
            SetRowValue(NameOf(Expanded), Value)
        End Set
    End Property
#End Region

#Region "Property IconIndex"
    ''' <summary>        ''' Symbol-Index [IconIndex]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_symbol", Usage:=Usage.None, AllowNull:=False, IsSystemField:=True)>
    <DisplayName("Symbol-Index")>
    <Browsable(False)>
    <DefaultValue(11)>
    <Description("Feld: as_symbol. 1_I")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="1_I")>
    Public Property IconIndex As Integer Implements IGroup.IconIndex
        Get
            ' The fallback 11 matches the DefaultValue attribute.
            Return GetRowValue(Of Integer)(NameOf(IconIndex), 11)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(IconIndex), Value)
        End Set
    End Property
#End Region

#Region "Property HasChildren"
    ''' <summary>        ''' Unterpositionen [HasChildren]     ''' </summary>
    <EntityMemberMetadata(FieldName:="as_child", Usage:=Usage.None, AllowNull:=False, IsSystemField:=True)>
    <DisplayName("Unterpositionen")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(False)>
    <Description("Feld: as_child. TrueFalse")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="TrueFalse")>
    Public Property HasChildren As Boolean Implements IGroup.HasChildren
        Get
            ' Nothing for a Boolean is False, so that is the fallback.
            Return GetRowValue(Of Boolean)(NameOf(HasChildren), Nothing)
        End Get
        Set(ByVal Value As Boolean)
            SetRowValue(NameOf(HasChildren), Value)
        End Set
    End Property
#End Region

#Region "OrderField 1"
    ''' <summary>        ''' OrderFeld 1 [Order1]    ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ordfld1", Usage:=Usage.None, IsSystemField:=True)>
    <DisplayName("Sortierfeld 1")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(False)>
    <Description("Feld: as_ordfld1. ZI.YTNJ")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="ZI.YTNJ")>
    Public Property Order1 As Integer Implements IGroup.Order1
        Get
            ' The fallback is 0. Order1, Order2 and Order3 are the names that OnPropertyChanged
            ' turns into SortNr and then SortValue.
            Return GetRowValue(Of Integer)(NameOf(Order1), Nothing)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(Order1), Value)
        End Set
    End Property
#End Region

#Region "OrderField 2"
    ''' <summary>        ''' OrderFeld 2 [Order2]    ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ordfld2", Usage:=Usage.None, IsSystemField:=True)>
    <DisplayName("Sortierfeld 2")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(False)>
    <Description("Feld: as_ordfld2. ZI.YTNJ")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="ZI.YTNJ")>
    Public Property Order2 As Integer Implements IGroup.Order2
        Get
            Return GetRowValue(Of Integer)(NameOf(Order2), Nothing)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(Order2), Value)
        End Set
    End Property
#End Region

#Region "OrderField 3"
    ''' <summary>        ''' OrderFeld 3     [Order3]   ''' </summary>
    <EntityMemberMetadata(FieldName:="as_ordfld3", Usage:=Usage.None, IsSystemField:=True)>
    <DisplayName("Sortierfeld 3")>
    <Browsable(False)>
    <Editable(False)>
    <DefaultValue(False)>
    <Description("Feld: as_ordfld3. ZI.YTNJ")>
    <Display(AutoGenerateField:=False, AutoGenerateFilter:=False, Description:="ZI.YTNJ")>
    Public Property Order3 As Integer Implements IGroup.Order3
        Get
            Return GetRowValue(Of Integer)(NameOf(Order3), Nothing)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue(NameOf(Order3), Value)
        End Set
    End Property
#End Region

#Region "Property Application"
    Public ReadOnly Property Application As Application Implements IGroup.Application
        Get
            ' Unlike the Application property in Frequency and Groups, this one is not marked
            ' obsolete and simply returns Manager.
            Return MyBase.Manager
        End Get
    End Property
#End Region


#Region "Property Myself"
    <Browsable(True)>
    <[ReadOnly](True)>
    Public ReadOnly Property Myself As Group
        Get
            ' ParentGroupKey names this property in its attribute, so the instance itself is the
            ' navigation target of that foreign key.
            Return Me
        End Get
    End Property
#End Region


End Class
