' Asset is one row of the table anl_str, wrapped as an entity whose typed properties read and
' write row columns through GetRowValue and SetRowValue, each with a fallback default. Related
' objects are resolved on demand from collections owned by Manager. Groups, locations and
' organizational units are found by key. Child assets, file attachments and active depreciation
' plans are built as filtered collections and cached after first use. OnPropertyChanged keeps
' ParentGroupKey, ParentPlaceKey and ParentOrgUnitKey derived from their key and sub-key pairs.
' Validating then requires ParentGroupKey, and OnAfterSaving refreshes the owning group's child
' flag.
Imports Ixtelix.Core
Imports Ixtelix.Data
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections.ObjectModel

''' <summary>
''' COM clients see only IAsset as the default interface, because ClassInterfaceType.None generates
''' no class interface. The metadata maps the class to table anl_str with
''' ConflictOption.OverwriteChanges, so updates do not compare original values, and filtering is not
''' done on the server.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IAsset))>
<Guid("D3B17ACB-8E5E-4CA9-9CDD-8F653D056604")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_str", DataTableName:="Assets", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class Asset
    Inherits DataRowObject(Of Application)
    Implements IComboBoxSource, IAsset

    Private _parentNode As ITreeNode

    Private ReadOnly _nodes As New ObservableCollection(Of ITreeNode)
    Private nodeLoaded As Boolean

    'Subklassen
    Public ReadOnly Property Assets() As Assets
        Get
            ' The child collection is created once and stored as a relation object under "Assets".
            ' Its query lambda selects every asset in Manager.Assets whose ParentGroupKey equals
            ' this asset's Key, which is how sub-assets point at their parent.
            If GetRelObject(Of Assets)("Assets") Is Nothing Then
                SetRelObject("Assets", New Assets(Me.Manager, Function() From itm In Me.Manager.Assets
                                                              Where itm.ParentGroupKey = Me.Key,
                Me.Manager.Assets))
            End If
            Return GetRelObject(Of Assets)("Assets")
        End Get
    End Property

    Public ReadOnly Property IsSubAsset As Boolean
        Get
            ' ParentGroupKey holds either a group key or, once ParentAssetKey is set, an asset
            ' key. This property tells the two apart by asking whether an asset with that key
            ' exists in Manager.Assets.
            If Me.Manager.Assets.Exist(Me.ParentGroupKey) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property Status As AssetStatus Implements IAsset.Status
        Get
            ' Status is not stored in a column of its own. It is translated to and from IconIndex
            ' by Utilities.ConvertAssetStatus, so writing Status overwrites IconIndex and the
            ' reverse.
            Return Utilities.ConvertAssetStatus(IconIndex)
        End Get
        Set(value As AssetStatus)
            IconIndex = CInt(Utilities.ConvertAssetStatus(CInt(value)))
        End Set
    End Property

    Public ReadOnly Property Group As Group
        Get
            ' A blank GroupKey short-circuits to Nothing without touching Manager.Groups.
            If String.IsNullOrWhiteSpace(GroupKey) Then
                Return Nothing
            Else
                Return Me.Manager.Groups.FindByKey(GroupKey)
            End If
        End Get
    End Property

    Public ReadOnly Property SubGroup As Group
        Get
            ' A sub-group is searched only inside the resolved group's SubGroups. If GroupKey does
            ' not resolve, a valid SubGroupKey still yields Nothing.
            If Me.Group Is Nothing Then
                Return Nothing
            ElseIf String.IsNullOrWhiteSpace(SubGroupKey) Then
                Return Nothing
            Else
                Return Me.Group.SubGroups.FindByKey(SubGroupKey)
            End If
        End Get
    End Property

    Public ReadOnly Property Location As Location
        Get
            If String.IsNullOrWhiteSpace(PlaceKey) Then
                Return Nothing
            Else
                Return Me.Manager.Locations.FindByKey(PlaceKey)
            End If
        End Get
    End Property

    Public ReadOnly Property SubLocation As Location
        Get
            ' As with SubGroup, the sub-location lookup depends on Location resolving first and
            ' searches only that location's SubLocations.
            If Me.Location Is Nothing Then
                Return Nothing
            ElseIf String.IsNullOrWhiteSpace(SubPlaceKey) Then
                Return Nothing
            Else
                Return Me.Location.SubLocations.FindByKey(SubPlaceKey)
            End If
        End Get
    End Property

    Public ReadOnly Property OrgUnit As OrganizationalUnit
        Get
            If String.IsNullOrWhiteSpace(OrgUnitKey) Then
                Return Nothing
            Else
                Return Me.Manager.OrganizationalUnits.FindByKey(OrgUnitKey)
            End If
        End Get
    End Property

    Public ReadOnly Property SubOrgUnit As OrganizationalUnit
        Get
            ' The sub-unit lookup depends on OrgUnit resolving first and searches only its
            ' SubOrganizationalUnits.
            If OrgUnit Is Nothing Then
                Return Nothing
            ElseIf String.IsNullOrWhiteSpace(SubOrgUnitKey) Then
                Return Nothing
            Else
                Return OrgUnit.SubOrganizationalUnits.FindByKey(SubOrgUnitKey)
            End If
        End Get
    End Property

    Private _parentAssetKey As String
    ''' <summary>
    ''' Unlike the other columns, ParentAssetKey lives in a private field rather than the row. It
    ''' raises its own change notification only when the value actually differs, and the
    ''' ParentAssetKey case in OnPropertyChanged then copies it into ParentGroupKey.
    ''' </summary>
    Public Property ParentAssetKey As String
        Get
            Return _parentAssetKey
        End Get
        Set(value As String)
            If Not String.Equals(_parentAssetKey, value) Then
                _parentAssetKey = value
                OnPropertyChanged("ParentAssetKey")
            End If
        End Set
    End Property

    Public ReadOnly Property AttachmentsCount As Integer
        Get
            ' Reading the count forces the FileStorage collection to be built if it does not yet
            ' exist.
            Return Me.FileStorage.Count
        End Get
    End Property

    Public ReadOnly Property FileStorage() As FileStorage
        Get
            If GetRelObject(Of FileStorage)("FileStorage") Is Nothing Then
                ' The collection is built once, cached under "FileStorage", and fed by
                ' GetFileStorage, which selects attachments from Manager.FileStorage whose AssetId
                ' equals this asset's Id.
                SetRelObject("FileStorage", New FileStorage(Me.Manager, AddressOf GetFileStorage, "", Me.Manager.FileStorage))
            End If
            Return GetRelObject(Of FileStorage)("FileStorage")
        End Get
    End Property

    Private Function GetFileStorage() As IEnumerable(Of FileAttachment)
        Return From itm In Me.Manager.FileStorage
               Where itm.AssetId = Id
    End Function


    ''' <summary>
    ''' This is the default indexed property, so asset(type) returns the active plans for one
    ''' booking event type. The enum value indexes the five-slot cache _DepreciationPlans, and a
    ''' value outside 0 to 4 throws IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property ActiveDepreciationPlans(type As BookingEventType) As DepreciationPlans
        Get
            ' A slot left empty because GetDepreciationPlans returned Nothing (no Manager) is
            ' retried on the next access. Once filled, the slot is reused from then on.
            If _DepreciationPlans(type) Is Nothing Then
                _DepreciationPlans(type) = GetDepreciationPlans(type)
            End If
            Return _DepreciationPlans(type)
        End Get
    End Property

    Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
        Get
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' The combo box value is the asset object itself, while Name is shown as the display text.
    ''' </summary>
    Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
        Get
            Return Me
        End Get
    End Property


    ''' <summary>
    ''' This is the cache behind ActiveDepreciationPlans. Its upper bound of 4 gives indices 0
    ''' through 4.
    ''' </summary>
    Private _DepreciationPlans(4) As DepreciationPlans

    Public Function GetDepreciationPlans(type As BookingEventType) As DepreciationPlans
        If Manager Is Nothing Then Return Nothing
        ' The lambda captures type and Me. The resulting collection holds only plans from
        ' Manager.DepreciationPlans that match all three conditions: the same type, this asset's
        ' Id and the active state.
        Return New DepreciationPlans(Me.Manager, Function() From itm In Me.Manager.DepreciationPlans
                                                             Where itm.Type = type AndAlso
                                                             itm.AssetId = Me.Id AndAlso
                                                             itm.State = DepreciationPlanState.active,
                                                             Me.Manager.DepreciationPlans)
    End Function

    ''' <summary>
    ''' Copy creates a new asset in Manager.Assets and copies every writable property by reflection,
    ''' public and non-public. It then fixes up the name, the parent keys and the icon, and saves
    ''' the whole Assets collection.
    ''' </summary>
    Public Function Copy() As Asset

        Dim copyItem As Asset = Manager.Assets.AddNew()
        ' NonPublic is included so that properties with non-public accessors are enumerated as
        ' well as public ones.
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim orgItem As Asset = Me
        For Each prop In orgItem.GetType().GetProperties(flags)
            ' Identity and inventory-numbering properties are excluded so that the copy keeps its
            ' own key, id and inventory number. The comparison ignores case under the current
            ' culture.
            If Not prop.Name.Equals("Key", StringComparison.CurrentCultureIgnoreCase) AndAlso
                Not prop.Name.Equals("Id", StringComparison.CurrentCultureIgnoreCase) AndAlso
                Not prop.Name.Equals("InventoryNrKey", StringComparison.CurrentCultureIgnoreCase) AndAlso
                Not prop.Name.Equals("InventoryNumber", StringComparison.CurrentCultureIgnoreCase) AndAlso
                Not prop.Name.Equals("InventoryNrMode", StringComparison.CurrentCultureIgnoreCase) Then
                Dim prop2 As System.Reflection.PropertyInfo = copyItem.GetType().GetProperty(prop.Name, flags)
                ' Only writable targets are touched, and GetValue runs only after that check.
                ' Read-only members such as Key, Id, Assets, FileStorage and the indexed
                ' ActiveDepreciationPlans are therefore never read or written here.
                If prop2 IsNot Nothing AndAlso prop2.CanWrite Then
                    prop2.SetValue(copyItem, prop.GetValue(orgItem))
                End If
            End If
        Next
        ' The parent keys are assigned explicitly after the loop because reflection gives no fixed
        ' property order. Copying GroupKey, SubGroupKey or ParentAssetKey in the loop can rewrite
        ' ParentGroupKey as a side effect, and these lines settle the final values.
        copyItem.Name = Me.Name & " (Copy)"
        copyItem.ParentGroupKey = Me.ParentGroupKey
        copyItem.ParentPlaceKey = Me.ParentPlaceKey
        copyItem.ParentOrgUnitKey = Me.ParentOrgUnitKey
        ' The icon is 5 when the source is a sub-asset and 3 otherwise. 3 is also IconIndex's
        ' default when the column is empty, and this assignment overrides any Status value copied
        ' in the loop.
        copyItem.IconIndex = If(Me.IsSubAsset, 5, 3)

        ' Save is called on the whole Assets collection, not just on the copy, so other pending
        ' asset changes are saved too.
        Manager.Assets.Save(False)
        Return copyItem
    End Function


    ''' <summary>
    ''' Each part is prefixed with " - ", so the result starts with a separator. For example, Name
    ''' "Pump", SubType 2 and Type 1 give " - Pump (2) - 1". A blank Name gives " (2) - 1", and
    ''' SubType 0 drops the bracket.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim stb As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(Name) Then
            stb.Append(" - " & Name)
        End If
        If SubType <> 0 Then
            stb.Append(" (" & SubType.ToString & ")")
        End If
        stb.Append(" - " & Type.ToString)
        Return stb.ToString
    End Function

    'IDataTableObject
    'Validating
    Protected Overrides Function Validating() As Boolean
        Dim rtn As Boolean = True
        ' The only rule checked is a non-blank ParentGroupKey. Because OnPropertyChanged derives
        ' it, setting GroupKey, SubGroupKey or a non-blank ParentAssetKey is what satisfies the
        ' rule.
        If String.IsNullOrWhiteSpace(ParentGroupKey) Then
            rtn = False
            ' The error is attached to the ParentGroupKey column, so the message is reported
            ' against that column rather than against the whole row.
            SetColumnError("Keine Gruppe zugeordnet!", "ParentGroupKey")
        End If
        Return rtn
    End Function

    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        ' Each key/sub-key pair resolves the same way: a non-blank sub-key wins, otherwise the
        ' main key is used. For example, GroupKey "G1" with SubGroupKey "" gives ParentGroupKey
        ' "G1", and setting SubGroupKey to "S7" changes it to "S7". Both cases of a pair compute
        ' the same result, so the order in which key and sub-key are set does not matter.
        Select Case propertyName
            Case "GroupKey"
                If String.IsNullOrWhiteSpace(Me.SubGroupKey) Then
                    Me.ParentGroupKey = Me.GroupKey
                Else
                    Me.ParentGroupKey = Me.SubGroupKey
                End If
            Case "SubGroupKey"
                If String.IsNullOrWhiteSpace(Me.SubGroupKey) Then
                    Me.ParentGroupKey = Me.GroupKey
                Else
                    Me.ParentGroupKey = Me.SubGroupKey
                End If
            Case "PlaceKey"
                If String.IsNullOrWhiteSpace(SubPlaceKey) Then
                    Me.ParentPlaceKey = Me.PlaceKey
                Else
                    Me.ParentPlaceKey = Me.SubPlaceKey
                End If
                ' A notification for Location is raised so that bindings on the resolved object
                ' refresh. That nested call passes through this Select without matching any case.
                OnPropertyChanged("Location")
            Case "SubPlaceKey"
                If String.IsNullOrWhiteSpace(Me.SubPlaceKey) Then
                    Me.ParentPlaceKey = Me.PlaceKey
                Else
                    Me.ParentPlaceKey = Me.SubPlaceKey
                End If
                ' Changing the sub-key can change both resolved objects, so both are notified.
                OnPropertyChanged("Location")
                OnPropertyChanged("SubLocation")
            Case "OrgUnitKey"
                If String.IsNullOrWhiteSpace(Me.SubOrgUnitKey) Then
                    Me.ParentOrgUnitKey = Me.OrgUnitKey
                Else
                    Me.ParentOrgUnitKey = Me.SubOrgUnitKey
                End If
                OnPropertyChanged("OrgUnit")
            Case "SubOrgUnitKey"
                If String.IsNullOrWhiteSpace(Me.SubOrgUnitKey) Then
                    Me.ParentOrgUnitKey = Me.OrgUnitKey
                Else
                    Me.ParentOrgUnitKey = Me.SubOrgUnitKey
                End If
                OnPropertyChanged("OrgUnit")
                OnPropertyChanged("SubOrgUnit")
            Case "ParentAssetKey"
                ' A blank ParentAssetKey leaves ParentGroupKey unchanged, so clearing the parent
                ' asset does not restore the group-derived key.
                If Not String.IsNullOrWhiteSpace(Me.ParentAssetKey) Then
                    Me.ParentGroupKey = Me.ParentAssetKey
                End If
        End Select
        ' The base notification is raised last, after the derived parent keys have already been
        ' updated.
        MyBase.OnPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' This follows the same lookup order as Group and SubGroup: the group first, then the
    ''' sub-group inside it when SubGroupKey is non-blank. It returns Nothing when there is no
    ''' Manager or when the group is missing.
    ''' </summary>
    Private Function FindParentGroup() As Group
        If Manager Is Nothing Then Return Nothing
        If String.IsNullOrWhiteSpace(SubGroupKey) Then
            Return Manager.Groups.FindByKey(GroupKey)
        Else
            Dim grp As Group = Manager.Groups.FindByKey(GroupKey)
            If grp Is Nothing Then Return Nothing
            Return grp.SubGroups.FindByKey(SubGroupKey)
        End If
    End Function

    ''' <summary>
    ''' Only 1 maps to True. Every other stored value, including 0 and 2, maps to False.
    ''' </summary>
    Private Shared Function ConvertInsured(value As Integer) As Boolean
        If value = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' False is encoded as 2, not 0. Round trips therefore give True to 1 to True and False to 2 to
    ''' False.
    ''' </summary>
    Private Shared Function ConvertInsured(value As Boolean) As Integer
        If value Then
            Return 1
        Else
            Return 2
        End If
    End Function

    ' Fremdschlüssel löschen
    Protected Overrides Function DeleteReferenceData() As Boolean
        ' Kein Relationen existieren --> Dürfte eigentlich nur dann vorkommen,
        ' wenn man die interne Validierung umgeht.
        Return True
    End Function

    ' Fremdschlüssel speichern
    Protected Overrides Function SaveReferenceData() As Boolean
        ' Anlagegüter haben keine Relationen, die gespeichert werden müssen.
        Return True
    End Function

    Protected Overrides Sub OnAfterSaving(hasItemAddedOrRemoved As Boolean)
        ' The group resolved from GroupKey, not the sub-group, is asked to recompute its child
        ' flag before the base after-save processing runs.
        Dim grp As Group = Group
        If grp IsNot Nothing Then
            grp.UpdateHasChildren()
        End If
        MyBase.OnAfterSaving(hasItemAddedOrRemoved)
    End Sub

    Public ReadOnly Property Key As String Implements IAsset.Key
        Get
            ' Key has no setter here. It comes from the row, and an empty string is returned when
            ' the column has no value.
            Return Me.GetRowValue(Of String)("Key", "")
        End Get
    End Property

    Public Property AnbuDate As Date Implements IAsset.AnbuDate
        Get
            ' Every Date column in this class falls back to 1900-01-01 00:00 when the row has no
            ' value.
            Return Me.GetRowValue(Of Date)("AnbuDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("AnbuDate", Value)
        End Set
    End Property

    Public Property FibuDate As Date Implements IAsset.FibuDate
        Get
            Return Me.GetRowValue(Of Date)("FibuDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("FibuDate", Value)
        End Set
    End Property

    Public Property BebuDate As Date Implements IAsset.BebuDate
        Get
            Return Me.GetRowValue(Of Date)("BebuDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("BebuDate", Value)
        End Set
    End Property

    Public Property AnbuHistKey As String Implements IAsset.AnbuHistKey
        Get
            Return Me.GetRowValue(Of String)("AnbuHistKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("AnbuHistKey", Value)
        End Set
    End Property

    Public Property FibuHistKey As String Implements IAsset.FibuHistKey
        Get
            Return Me.GetRowValue(Of String)("FibuHistKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("FibuHistKey", Value)
        End Set
    End Property

    Public Property BebuHistKey As String Implements IAsset.BebuHistKey
        Get
            Return Me.GetRowValue(Of String)("BebuHistKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("BebuHistKey", Value)
        End Set
    End Property

    Public Property InventoryNrKey As String Implements IAsset.InventoryNrKey
        Get
            Return Me.GetRowValue(Of String)("InventoryNrKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("InventoryNrKey", Value)
        End Set
    End Property

    Public Property InventoryNrMode As Integer Implements IAsset.InventoryNrMode
        Get
            Return Me.GetRowValue(Of Integer)("InventoryNrMode", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("InventoryNrMode", Value)
        End Set
    End Property

    Public ReadOnly Property Id As Integer Implements IAsset.Id
        Get
            Return Me.GetRowValue(Of Integer)("Id", 0)
        End Get
    End Property

    Public Property Name As String Implements IAsset.Name
        Get
            Return Me.GetRowValue(Of String)("Name", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("Name", Value)
        End Set
    End Property

    Public Property Description As String Implements IAsset.Description
        Get
            Return Me.GetRowValue(Of String)("Description", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("Description", Value)
        End Set
    End Property

    Public Property Expanded As Boolean Implements IAsset.Expanded
        Get
            Return Me.GetRowValue(Of Boolean)("Expanded", False)
        End Get
        Set(Value As Boolean)
            SetRowValue(Of Boolean)("Expanded", Value)
        End Set
    End Property

    Public Property IconIndex As Integer Implements IAsset.IconIndex
        Get
            ' The default 3 matches the icon that Copy gives to an asset that is not a sub-asset.
            Return Me.GetRowValue(Of Integer)("IconIndex", 3)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("IconIndex", Value)
        End Set
    End Property

    Public Property HasChildren As Boolean Implements IAsset.HasChildren
        Get
            Return Me.GetRowValue(Of Boolean)("HasChildren", False)
        End Get
        Set(Value As Boolean)
            SetRowValue(Of Boolean)("HasChildren", Value)
        End Set
    End Property

    Public Property Type As Integer Implements IAsset.Type
        Get
            Return Me.GetRowValue(Of Integer)("Type", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("Type", Value)
        End Set
    End Property

    Public Property SubType As Integer Implements IAsset.SubType
        Get
            ' SubType defaults to 3, so a missing value still shows as "(3)" in ToString, because
            ' only 0 is omitted there.
            Return Me.GetRowValue(Of Integer)("SubType", 3)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("SubType", Value)
        End Set
    End Property

    Public Property GroupKey As String Implements IAsset.GroupKey
        Get
            Return Me.GetRowValue(Of String)("GroupKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("GroupKey", Value)
        End Set
    End Property

    Public Property SubGroupKey As String Implements IAsset.SubGroupKey
        Get
            Return Me.GetRowValue(Of String)("SubGroupKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("SubGroupKey", Value)
        End Set
    End Property

    Public Property PlaceKey As String Implements IAsset.PlaceKey
        Get
            Return Me.GetRowValue(Of String)("PlaceKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("PlaceKey", Value)
        End Set
    End Property

    Public Property SubPlaceKey As String Implements IAsset.SubPlaceKey
        Get
            Return Me.GetRowValue(Of String)("SubPlaceKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("SubPlaceKey", Value)
        End Set
    End Property

    Public Property OrgUnitKey As String Implements IAsset.OrgUnitKey
        Get
            Return Me.GetRowValue(Of String)("OrgUnitKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("OrgUnitKey", Value)
        End Set
    End Property

    Public Property SubOrgUnitKey As String Implements IAsset.SubOrgUnitKey
        Get
            Return Me.GetRowValue(Of String)("SubOrgUnitKey", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("SubOrgUnitKey", Value)
        End Set
    End Property

    Public Property InventoryNumber As String Implements IAsset.InventoryNumber
        Get
            Return Me.GetRowValue(Of String)("InventoryNumber", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("InventoryNumber", Value)
        End Set
    End Property

    Public Property PolicyNumber As String Implements IAsset.PolicyNumber
        Get
            Return Me.GetRowValue(Of String)("PolicyNumber", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("PolicyNumber", Value)
        End Set
    End Property

    Public Property Insured As Boolean Implements IAsset.Insured
        Get
            Return Me.GetRowValue(Of Boolean)("Insured", False)
        End Get
        Set(Value As Boolean)
            SetRowValue(Of Boolean)("Insured", Value)
        End Set
    End Property

    Public Property SerialNumber As String Implements IAsset.SerialNumber
        Get
            Return Me.GetRowValue(Of String)("SerialNumber", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("SerialNumber", Value)
        End Set
    End Property

    Public Property UserDefined As String Implements IAsset.UserDefined
        Get
            Return Me.GetRowValue(Of String)("UserDefined", "")
        End Get
        Set(Value As String)
            SetRowValue(Of String)("UserDefined", Value)
        End Set
    End Property

    Public Property PurchaseDate As Date Implements IAsset.PurchaseDate
        Get
            Return Me.GetRowValue(Of Date)("PurchaseDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("PurchaseDate", Value)
        End Set
    End Property

    Public Property PurchaseDateLong As Integer Implements IAsset.PurchaseDateLong
        Get
            Return Me.GetRowValue(Of Integer)("PurchaseDateLong", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("PurchaseDateLong", Value)
        End Set
    End Property

    Public Property DateOfStartValue As Date Implements IAsset.DateOfStartValue
        Get
            Return Me.GetRowValue(Of Date)("DateOfStartValue", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("DateOfStartValue", Value)
        End Set
    End Property

    Public Property AnbuInitialValue As Double Implements IAsset.AnbuInitialValue
        Get
            Return Me.GetRowValue(Of Double)("AnbuInitialValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("AnbuInitialValue", Value)
        End Set
    End Property

    Public Property FibuInitialValue As Double Implements IAsset.FibuInitialValue
        Get
            Return Me.GetRowValue(Of Double)("FibuInitialValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("FibuInitialValue", Value)
        End Set
    End Property

    Public Property BebuInitialValue As Double Implements IAsset.BebuInitialValue
        Get
            Return Me.GetRowValue(Of Double)("BebuInitialValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("BebuInitialValue", Value)
        End Set
    End Property

    Public Property PurchasePrice As Double Implements IAsset.PurchasePrice
        Get
            Return Me.GetRowValue(Of Double)("PurchasePrice", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("PurchasePrice", Value)
        End Set
    End Property

    Public Property MarketValue As Double Implements IAsset.MarketValue
        Get
            Return Me.GetRowValue(Of Double)("MarketValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("MarketValue", Value)
        End Set
    End Property

    Public Property InsuranceValue As Double Implements IAsset.InsuranceValue
        Get
            Return Me.GetRowValue(Of Double)("InsuranceValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("InsuranceValue", Value)
        End Set
    End Property

    Public Property DateOfResidualValue As Date Implements IAsset.DateOfResidualValue
        Get
            Return Me.GetRowValue(Of Date)("DateOfResidualValue", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(Value As Date)
            SetRowValue(Of Date)("DateOfResidualValue", Value)
        End Set
    End Property

    Public Property AnbuResidualValue As Double Implements IAsset.AnbuResidualValue
        Get
            Return Me.GetRowValue(Of Double)("AnbuResidualValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("AnbuResidualValue", Value)
        End Set
    End Property

    Public Property AnbuImpairmentStartValue As Double Implements IAsset.AnbuImpairmentStartValue
        Get
            Return Me.GetRowValue(Of Double)("AnbuImpairmentStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("AnbuImpairmentStartValue", Value)
        End Set
    End Property

    Public Property AnbuHistoricalStartValue As Double Implements IAsset.AnbuHistoricalStartValue
        Get
            Return Me.GetRowValue(Of Double)("AnbuHistoricalStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("AnbuHistoricalStartValue", Value)
        End Set
    End Property

    Public Property FibuResidualValue As Double Implements IAsset.FibuResidualValue
        Get
            Return Me.GetRowValue(Of Double)("FibuResidualValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("FibuResidualValue", Value)
        End Set
    End Property

    Public Property FibuImpairmentStartValue As Double Implements IAsset.FibuImpairmentStartValue
        Get
            Return Me.GetRowValue(Of Double)("FibuImpairmentStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("FibuImpairmentStartValue", Value)
        End Set
    End Property

    Public Property FibuHistoricalStartValue As Double Implements IAsset.FibuHistoricalStartValue
        Get
            Return Me.GetRowValue(Of Double)("FibuHistoricalStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("FibuHistoricalStartValue", Value)
        End Set
    End Property

    Public Property BebuResidualValue As Double Implements IAsset.BebuResidualValue
        Get
            Return Me.GetRowValue(Of Double)("BebuResidualValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("BebuResidualValue", Value)
        End Set
    End Property

    Public Property BebuImpairmentStartValue As Double Implements IAsset.BebuImpairmentStartValue
        Get
            Return Me.GetRowValue(Of Double)("BebuImpairmentStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("BebuImpairmentStartValue", Value)
        End Set
    End Property

    Public Property BebuHistoricalStartValue As Double Implements IAsset.BebuHistoricalStartValue
        Get
            Return Me.GetRowValue(Of Double)("BebuHistoricalStartValue", 0.0)
        End Get
        Set(Value As Double)
            SetRowValue(Of Double)("BebuHistoricalStartValue", Value)
        End Set
    End Property

    Public Property DepreciationActive As Boolean Implements IAsset.DepreciationActive
        Get
            Return Me.GetRowValue(Of Boolean)("DepreciationActive", False)
        End Get
        Set(Value As Boolean)
            SetRowValue(Of Boolean)("DepreciationActive", Value)
        End Set
    End Property

    Public Property Level As Integer Implements IAsset.Level
        Get
            Return Me.GetRowValue(Of Integer)("Level", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("Level", Value)
        End Set
    End Property

    Public Property Order1 As Integer Implements IAsset.Order1
        Get
            Return Me.GetRowValue(Of Integer)("Order1", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("Order1", Value)
        End Set
    End Property

    Public Property Order2 As Integer Implements IAsset.Order2
        Get
            Return Me.GetRowValue(Of Integer)("Order2", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("Order2", Value)
        End Set
    End Property

    Public Property Order3 As Integer Implements IAsset.Order3
        Get
            Return Me.GetRowValue(Of Integer)("Order3", 0)
        End Get
        Set(Value As Integer)
            SetRowValue(Of Integer)("Order3", Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter is private, so outside code cannot assign ParentGroupKey directly. It is written
    ''' only by OnPropertyChanged and Copy, which keeps it consistent with the key fields.
    ''' </summary>
    Public Property ParentGroupKey As String Implements IAsset.ParentGroupKey
        Get
            Return Me.GetRowValue(Of String)("ParentGroupKey", "")
        End Get
        Private Set(Value As String)
            SetRowValue(Of String)("ParentGroupKey", Value)
        End Set
    End Property

    ''' <summary>
    ''' This is private for the same reason as ParentGroupKey: it is derived from PlaceKey and
    ''' SubPlaceKey.
    ''' </summary>
    Public Property ParentPlaceKey As String Implements IAsset.ParentPlaceKey
        Get
            Return Me.GetRowValue(Of String)("ParentPlaceKey", "")
        End Get
        Private Set(Value As String)
            SetRowValue(Of String)("ParentPlaceKey", Value)
        End Set
    End Property

    ''' <summary>
    ''' This is private for the same reason as ParentGroupKey: it is derived from OrgUnitKey and
    ''' SubOrgUnitKey.
    ''' </summary>
    Public Property ParentOrgUnitKey As String Implements IAsset.ParentOrgUnitKey
        Get
            Return Me.GetRowValue(Of String)("ParentOrgUnitKey", "")
        End Get
        Private Set(Value As String)
            SetRowValue(Of String)("ParentOrgUnitKey", Value)
        End Set
    End Property

    Public ReadOnly Property Application As Application Implements IAsset.Application
        Get
            ' This exposes the base class's Manager, typed as Application, through the IAsset
            ' interface.
            Return MyBase.Manager
        End Get
    End Property

    ''' <summary>
    ''' Returning the instance itself as a browsable, read-only property lets grids and bindings
    ''' reach the whole asset object through a property path.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    Public ReadOnly Property Myself As Asset
        Get
            Return Me
        End Get
    End Property

End Class
