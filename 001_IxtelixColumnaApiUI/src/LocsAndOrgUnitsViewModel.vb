' Backs a window that edits two two-level trees: locations with sub-locations, and organizational
' units with sub-units. It also offers a filtered list of cost and profit center accounts. Each
' selection property passes through OnPropertyChanging before its field changes. That step saves
' the outgoing item's pending edits if it has a name, or calls Cancel if it doesn't.
' OnPropertyChanged then clears the child selection when the parent becomes Nothing. Commands are
' built lazily and receive the DataGrid or Window as their parameter. Results reach listeners
' through the LocsListChanged, OrgUnitsListChanged and CloseWindowClick events.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Ixtelix.Data
Imports Ixtelix.Windows.Controls.Core
Imports Ixtelix.Columna.Api
Imports Ixtelix.Windows.Tools

Public Class LocsAndOrgUnitsViewModel

    Implements System.ComponentModel.INotifyPropertyChanged
    Implements INotifyPropertyChanging

#Region " Properties "

#Region " Fields "
    Private _selLocation As Location
    Private _selSubLocation As Location
    Private _selOrgUnit As OrganizationalUnit
    Private _selSubOrgUnit As OrganizationalUnit
    Private _costProfitCenters As ObjectModel.ObservableCollection(Of Account)
    ''' <summary>
    ''' Each flag is True only inside AddSubLocation or AddSubOrgUnit. While it is set, the matching
    ''' pair of selection setters ignores every assignment, so nothing that fires during AddNew can
    ''' move the selection or start a save or cancel in OnPropertyChanging.
    ''' </summary>
    Private isAddingSubLocInProgress, isAddingSubOrgUnitInProgress As Boolean
#End Region 'Fields

    ''' <summary>
    ''' Gets or sets the app.
    ''' </summary>
    ''' <value>The app.</value>
    Public Property App As Application

    ''' <summary>
    ''' Reads App.RootLocations on every access, so it fails while App is Nothing; the constructor
    ''' assigns App before touching any selection for that reason.
    ''' </summary>
    Public ReadOnly Property Locations As Locations
        Get
            Return App.RootLocations
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the sel location.
    ''' </summary>
    ''' <value>The sel location.</value>
    Public Property SelLocation As Location
        Get
            Return _selLocation
        End Get
        Set(ByVal value As Location)
            ' The order matters: OnPropertyChanging still sees the old selection and saves or
            ' cancels it, then the field changes, then OnPropertyChanged sees the new value. The
            ' equality test skips the whole cycle when the same object is assigned again.
            If Not Object.Equals(_selLocation, value) AndAlso Not isAddingSubLocInProgress Then
                OnPropertyChanging("SelLocation")
                _selLocation = value
                OnPropertyChanged("SelLocation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the sel sub location.
    ''' </summary>
    ''' <value>The sel sub location.</value>
    Public Property SelSubLocation As Location
        Get
            Return _selSubLocation
        End Get
        Set(ByVal value As Location)
            ' Ignored while a sub-location is being added. OnPropertyChanged also sets this to
            ' Nothing whenever SelLocation becomes Nothing.
            If Not Object.Equals(_selSubLocation, value) AndAlso Not isAddingSubLocInProgress Then
                OnPropertyChanging("SelSubLocation")
                _selSubLocation = value
                OnPropertyChanged("SelSubLocation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the organizational units.
    ''' </summary>
    ''' <value>The organizational units.</value>
    Public ReadOnly Property OrganizationalUnits As OrganizationalUnits
        Get
            Return App.RootOrgUnits
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the sel org unit.
    ''' </summary>
    ''' <value>The sel org unit.</value>
    Public Property SelOrgUnit As OrganizationalUnit
        Get
            Return _selOrgUnit
        End Get
        Set(ByVal value As OrganizationalUnit)
            ' Same save-or-cancel cycle as SelLocation, guarded instead by
            ' isAddingSubOrgUnitInProgress, which also guards SelSubOrgUnit.
            If Not Object.Equals(_selOrgUnit, value) AndAlso Not isAddingSubOrgUnitInProgress Then
                OnPropertyChanging("SelOrgUnit")
                _selOrgUnit = value
                OnPropertyChanged("SelOrgUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the sel sub org unit.
    ''' </summary>
    ''' <value>The sel sub org unit.</value>
    Public Property SelSubOrgUnit As OrganizationalUnit
        Get
            Return _selSubOrgUnit
        End Get
        Set(ByVal value As OrganizationalUnit)
            If Not Object.Equals(_selSubOrgUnit, value) AndAlso Not isAddingSubOrgUnitInProgress Then
                OnPropertyChanging("SelSubOrgUnit")
                _selSubOrgUnit = value
                OnPropertyChanged("SelSubOrgUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the cost profit centers.
    ''' </summary>
    ''' <value>The cost profit centers.</value>
    Public ReadOnly Property CostProfitCenters As ObjectModel.ObservableCollection(Of Account)
        Get
            ' Built once, on first access, as a new ObservableCollection copied from the query
            ' result. Accounts added to App.Accounts later do not appear here unless this
            ' collection is changed directly.
            If _costProfitCenters Is Nothing Then
                _costProfitCenters = New ObjectModel.ObservableCollection(Of Account)(
                    From itm As Account In App.Accounts Where itm.Type = AccountTypes.CostCenter OrElse itm.Type = AccountTypes.ProfitCenter)
            End If
            Return _costProfitCenters
        End Get
    End Property
#End Region 'Properties

#Region " Constructor "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="LocsAndOrgUnitsViewModel"/> class.
    ''' </summary>
    Public Sub New(ByVal app As Application)
        ' Checked first because Locations and the selection setters below dereference App.
        If app Is Nothing Then
            Throw New ArgumentNullException(NameOf(app))
        End If
        Me.App = app
        ' Assigns through the property so the normal events are raised. With an empty root list
        ' SelLocation stays Nothing, and the null-conditional then leaves SelSubLocation Nothing
        ' as well.
        SelLocation = Locations.FirstOrDefault
        SelSubLocation = SelLocation?.SubLocations.FirstOrDefault
    End Sub
#End Region 'Constructor

    ''' <summary>
    ''' Scans App.Locations rather than the root-only Locations list and removes every entry whose
    ''' name is null, empty or whitespace. The query is materialized with ToList first so that
    ''' removing items does not disturb the enumeration. It saves and raises LocsListChanged only if
    ''' at least one entry was removed.
    ''' </summary>
    Friend Sub CleanUpEmptyLocations()
        UIHelper.SetWaitCursor()
        Dim _changesFound As Boolean = False
        Dim _emptyLocs = (From _loc As Location In App.Locations Where String.IsNullOrWhiteSpace(_loc.Name)).ToList
        For Each _loc As Location In _emptyLocs
            App.Locations.Remove(_loc)
            _changesFound = True
        Next
        If _changesFound Then
            App.Locations.Save(False)
            OnLocsListChanged()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub

    ''' <summary>
    ''' With subItm True, only the selected sub-location is saved, and nothing at all happens if
    ''' none is selected. With False, the selected root location is saved if there is one, and then
    ''' the whole root collection. Every branch that saves raises LocsListChanged.
    ''' </summary>
    Friend Sub SaveLocation(ByVal subItm As Boolean)
        If subItm AndAlso SelSubLocation IsNot Nothing Then
            SelSubLocation.Save(False)
            OnLocsListChanged()
        ElseIf Not subItm Then
            If SelLocation IsNot Nothing Then
                SelLocation.Save(False)
            End If
            Locations.Save(False)
            OnLocsListChanged()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CleanUpEmptyLocations over App.OrganizationalUnits: drops unnamed units and saves
    ''' only when something was removed.
    ''' </summary>
    Friend Sub CleanUpEmptyOrgUnits()
        UIHelper.SetWaitCursor()
        Dim _changesFound As Boolean = False
        Dim _emptyOrgUnits = (From _ou As OrganizationalUnit In App.OrganizationalUnits Where String.IsNullOrWhiteSpace(_ou.Name)).ToList
        For Each _ou As OrganizationalUnit In _emptyOrgUnits
            App.OrganizationalUnits.Remove(_ou)
            _changesFound = True
        Next
        If _changesFound Then
            App.OrganizationalUnits.Save(False)
            OnOrgUnitsListChanged()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub

    ''' <summary>
    ''' Same two-way split as SaveLocation: a sub-unit only, or the selected root unit followed by
    ''' the whole root collection.
    ''' </summary>
    Friend Sub SaveOrgUnits(ByVal subItm As Boolean)
        If subItm AndAlso SelSubOrgUnit IsNot Nothing Then
            SelSubOrgUnit.Save(False)
            OnOrgUnitsListChanged()
        ElseIf Not subItm Then
            If SelOrgUnit IsNot Nothing Then
                SelOrgUnit.Save(False)
            End If
            OrganizationalUnits.Save(False)
            OnOrgUnitsListChanged()
        End If
    End Sub

#Region " Commands "
    Private _Close As ICommand
    Private _AddLocation As ICommand
    Private _AddSubLocation As ICommand
    Private _DeleteLocation As ICommand
    Private _DelSubLocation As ICommand
    Private _AddOrgUnit As ICommand
    Private _AddSubOrgUnit As ICommand
    Private _DeleteOrgUnit As ICommand
    Private _DelSubOrgunit As ICommand

#Region " Close Window Command "

    Public ReadOnly Property CloseCommand As ICommand
        Get
            ' The parameter is cast with CType, so Nothing passes through and only the event
            ' fires, while a non-Window object throws InvalidCastException.
            If _Close Is Nothing Then
                _Close = New RelayCommand(Of Object)(
                    Sub(win As Object)
                        Close(CType(win, Window))
                    End Sub,
                    Function() True)
            End If
            Return _Close
        End Get
    End Property

    Private Sub Close(ByVal win As Window)
        ' The event is raised before Close, so handlers run while the window is still open.
        OnCloseWindowClick()
        If win IsNot Nothing Then win.Close()
    End Sub
#End Region 'Close Window Command

#Region " Add Organizational Unit Command "

    Public ReadOnly Property AddOrgUnitCommand As ICommand
        Get
            If _AddOrgUnit Is Nothing Then
                _AddOrgUnit = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        AddOrgUnit(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object) True)
            End If
            Return _AddOrgUnit
        End Get
    End Property

    ''' <summary>
    ''' Does nothing without a grid. The new root unit is parented to the selected client's key and
    ''' gets icon 15 and a sort number from GetSortNr. Selecting it runs OnPropertyChanging first,
    ''' which saves or cancels the previous selection's edits before focus moves to the grid.
    ''' </summary>
    Private Sub AddOrgUnit(ByVal dg As DataGrid)
        If dg Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _newOrgUnit As OrganizationalUnit = App.RootOrgUnits.AddNew()
        _newOrgUnit.ParentOrgUnitKey = App.SelectedClient.Key
        _newOrgUnit.IconIndex = 15
        _newOrgUnit.Order3 = _newOrgUnit.GetSortNr()
        SelOrgUnit = _newOrgUnit
        dg.TrySetFocusAndSelectCell()
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'Add Organizational Unit Command

#Region " Add Sub Organizational Unit Command "

    Public ReadOnly Property AddSubOrgUnitCommand As ICommand
        Get
            If _AddSubOrgUnit Is Nothing Then
                _AddSubOrgUnit = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        AddSubOrgUnit(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object) True)
            End If
            Return _AddSubOrgUnit
        End Get
    End Property

    ''' <summary>
    ''' Needs both a grid and a selected parent unit. Sub-units are created at Level 3 with icon 15,
    ''' as children of the selected unit's key.
    ''' </summary>
    Private Sub AddSubOrgUnit(ByVal dg As DataGrid)
        If dg Is Nothing OrElse SelOrgUnit Is Nothing Then Return
        UIHelper.SetWaitCursor()
        ' Set before AddNew so that any selection change triggered while the new row is being
        ' built is ignored by both org-unit setters.
        isAddingSubOrgUnitInProgress = True
        Dim _newSubOrgUnit As OrganizationalUnit = SelOrgUnit.SubOrganizationalUnits.AddNew
        _newSubOrgUnit.ParentOrgUnitKey = SelOrgUnit.Key
        _newSubOrgUnit.Level = 3
        _newSubOrgUnit.IconIndex = 15
        ' Finds the sibling with the highest Order3, excluding the new item itself by key.
        ' Example: siblings at 5 and 7 give the new unit 8. With no siblings, a parent at 4 gives
        ' 5.
        Dim _lastSubOrg As OrganizationalUnit = (From itm As OrganizationalUnit In SelOrgUnit.SubOrganizationalUnits Where (Not String.Equals(itm.Key, _newSubOrgUnit.Key)) Order By itm.Order3).LastOrDefault
        If _lastSubOrg Is Nothing Then
            _newSubOrgUnit.Order3 = SelOrgUnit.Order3 + 1
        Else
            _newSubOrgUnit.Order3 = _lastSubOrg.Order3 + 1
        End If
        ' Must be cleared before the assignment below; otherwise the setter would silently drop
        ' the new selection.
        isAddingSubOrgUnitInProgress = False
        SelSubOrgUnit = _newSubOrgUnit
        dg.TrySetFocusAndSelectCell()
        UIHelper.RemoveWaitCursor()
    End Sub

#End Region 'Add Sub Organizational Unit Command

#Region " Add Location Command "

    Public ReadOnly Property AddLocationCommand As ICommand
        Get
            If _AddLocation Is Nothing Then
                _AddLocation = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        AddLocation(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object) True)
            End If
            Return _AddLocation
        End Get
    End Property

    ''' <summary>
    ''' Root counterpart for locations: parented to the selected client's key, with icon 13 and
    ''' Order2 from GetSortNr. Assigning SelLocation saves or cancels the previous location first.
    ''' </summary>
    Private Sub AddLocation(ByVal dg As DataGrid)
        If dg Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _newLocation As Location = App.RootLocations.AddNew()
        _newLocation.ParentPlaceKey = App.SelectedClient.Key
        _newLocation.IconIndex = 13
        _newLocation.Order2 = _newLocation.GetSortNr()
        SelLocation = _newLocation
        dg.TrySetFocusAndSelectCell()
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'Add Location Command

#Region " Add Sub Location Command "

    Public ReadOnly Property AddSubLocationCommand As ICommand
        Get
            If _AddSubLocation Is Nothing Then
                _AddSubLocation = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        AddSubLocation(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object) True)
            End If
            Return _AddSubLocation
        End Get
    End Property

    ''' <summary>
    ''' Same shape as AddSubOrgUnit but for locations, using Order2 and icon 13. The flag blocks
    ''' both location setters until the new row is complete.
    ''' </summary>
    Private Sub AddSubLocation(ByVal dg As DataGrid)
        If dg Is Nothing OrElse SelLocation Is Nothing Then Return
        UIHelper.SetWaitCursor()
        isAddingSubLocInProgress = True
        Dim _newSubLoc As Location = SelLocation.SubLocations.AddNew
        _newSubLoc.ParentPlaceKey = SelLocation.Key
        _newSubLoc.Level = 3
        _newSubLoc.IconIndex = 13
        ' Example: siblings with Order2 2 and 6 give the new sub-location 7. With no siblings, it
        ' takes the parent's Order2 plus 1.
        Dim _lastSubLoc As Location = (From itm As Location In SelLocation.SubLocations Where (Not String.Equals(itm.Key, _newSubLoc.Key)) Order By itm.Order2).LastOrDefault
        If _lastSubLoc Is Nothing Then
            _newSubLoc.Order2 = SelLocation.Order2 + 1
        Else
            _newSubLoc.Order2 = _lastSubLoc.Order2 + 1
        End If
        ' Cleared before selecting, or the SelSubLocation setter would ignore the new row.
        isAddingSubLocInProgress = False
        SelSubLocation = _newSubLoc
        dg.TrySetFocusAndSelectCell()
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'AddSubLocation

#Region " Delete Location Command "

    Public ReadOnly Property DeleteLocationCommand As ICommand
        Get
            If _DeleteLocation Is Nothing Then
                _DeleteLocation = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        DeleteLocation(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object)
                        ' Disabled when nothing is selected or the application is view-only. The
                        ' same rule guards each of the other delete commands.
                        If SelLocation Is Nothing Then
                            Return False
                        ElseIf App IsNot Nothing AndAlso App.IsViewOnly Then
                            Return False
                        Else
                            Return True
                        End If
                    End Function)
            End If
            Return _DeleteLocation
        End Get
    End Property

    ''' <summary>
    ''' The dialog defaults to No. The list event and the refocus happen only after Yes, and they
    ''' run even when DeleteLocWithSubLoc refuses because of assets.
    ''' </summary>
    Private Sub DeleteLocation(ByVal dg As DataGrid)
        If dg Is Nothing OrElse SelLocation Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _meldung As String = String.Format(UIStrings.msgDeleteEntity, SelLocation.Name)
        Dim _result = MessageBox.Show(_meldung, UIStrings.txtLocations, MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
        If _result = MessageBoxResult.Yes Then
            DeleteLocWithSubLoc()
            OnLocsListChanged()
            dg.TrySetFocusCell()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub

    ''' <summary>
    ''' Refuses if the location itself holds assets, or if any direct sub-location does. Otherwise
    ''' it removes each sub-location from the flat App.Locations, then the location from both
    ''' App.Locations and the root list, and saves App.Locations only.
    ''' </summary>
    Private Sub DeleteLocWithSubLoc()
        If SelLocation.Assets.Count > 0 Then
            MessageBox.Show(UIStrings.msgCannotDelete, UIStrings.txtCnotDel, MessageBoxButton.OK, MessageBoxImage.Information)
            Exit Sub
        End If
        If SelLocation.SubLocations.Count <> 0 Then
            ' The selected location was checked above. Here the sub-locations are checked for assets.
            If CanDelete(SelLocation.SubLocations) Then
                For Each Sub_Loc As Location In SelLocation.SubLocations
                    App.Locations.Remove(Sub_Loc)
                Next
                OnLocsListChanged()
            Else
                MessageBox.Show(UIStrings.msgCannotDelete, UIStrings.txtCnotDel, MessageBoxButton.OK, MessageBoxImage.Information)
                Exit Sub
            End If
        End If
        App.Locations.Remove(SelLocation)
        Locations.Remove(SelLocation)
        App.Locations.Save(False)
    End Sub

    ''' <summary>
    ''' Checks a single level and stops at the first location with assets. An empty collection
    ''' returns True.
    ''' </summary>
    Private Function CanDelete(ByVal locations As Locations) As Boolean
        For Each _loc As Location In locations
            If _loc.Assets.Count > 0 Then Return False
        Next
        Return True
    End Function
#End Region 'Delete Location Command

#Region " Delete SubLocation Command "

    Public ReadOnly Property DelSubLocationCommand As ICommand
        Get
            If _DelSubLocation Is Nothing Then
                _DelSubLocation = New RelayCommand(Of Object)(
                    Sub(dg As Object)
                        DelSubLocation(TryCast(dg, DataGrid))
                    End Sub,
                    Function(dg As Object)
                        If SelSubLocation Is Nothing Then
                            Return False
                        ElseIf App IsNot Nothing AndAlso App.IsViewOnly Then
                            Return False
                        Else
                            Return True
                        End If
                    End Function)
            End If
            Return _DelSubLocation
        End Get
    End Property

    ''' <summary>
    ''' Removes the selected sub-location from its parent's collection and saves that collection
    ''' only, then refocuses the grid.
    ''' </summary>
    Private Sub DelSubLocation(ByVal dg As DataGrid)
        If dg Is Nothing OrElse SelSubLocation Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _meldung As String = String.Format(UIStrings.msgDeleteEntity, SelSubLocation.Name)
        Dim _result = MessageBox.Show(_meldung, UIStrings.txtSubLocations, MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
        If _result = MessageBoxResult.Yes Then
            ' The parent is captured before removal. If SelLocation is still the same object
            ' afterwards, the reassignment below is a no-op because of the setter's equality
            ' check; it takes effect only if the removal changed SelLocation.
            Dim _SelLocation As Location = SelLocation
            SelLocation.SubLocations.Remove(SelSubLocation)
            SelLocation.SubLocations.Save(False)
            SelLocation = _SelLocation
            OnLocsListChanged()
            dg.TrySetFocusCell()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'Delete SubLocation Command

#Region " Delete Organizational Unit Command "

    ''' <summary>
    ''' Uses the parameterless RelayCommand, so this command neither needs nor refocuses a grid.
    ''' </summary>
    Public ReadOnly Property DeleteOrgUnitCommand As ICommand
        Get
            If _DeleteOrgUnit Is Nothing Then
                _DeleteOrgUnit = New RelayCommand(
                    Sub() DeleteOrgUnit(),
                    Function()
                        If SelOrgUnit Is Nothing Then
                            Return False
                        ElseIf App IsNot Nothing AndAlso App.IsViewOnly Then
                            Return False
                        Else
                            Return True
                        End If
                    End Function)
            End If
            Return _DeleteOrgUnit
        End Get
    End Property

    ''' <summary>
    ''' After confirmation, removes the selected unit from the root collection only and saves that
    ''' collection.
    ''' </summary>
    Private Sub DeleteOrgUnit()
        If SelOrgUnit Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _meldung As String = String.Format(UIStrings.msgDeleteEntity, SelOrgUnit.Name)
        Dim _result = MessageBox.Show(_meldung, UIStrings.txtOrgUnits, MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
        If _result = MessageBoxResult.Yes Then
            OrganizationalUnits.Remove(SelOrgUnit)
            OrganizationalUnits.Save(False)
            OnOrgUnitsListChanged()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'Delete Organizational Unit Command

#Region " Delete SubOrganizational Unit Command "

    Public ReadOnly Property DelSubOrgunitCommand As ICommand
        Get
            If _DelSubOrgunit Is Nothing Then
                _DelSubOrgunit = New RelayCommand(
                    Sub() DelSubOrgunit(),
                    Function()
                        If SelSubOrgUnit Is Nothing Then
                            Return False
                        ElseIf App IsNot Nothing AndAlso App.IsViewOnly Then
                            Return False
                        Else
                            Return True
                        End If
                    End Function)
            End If
            Return _DelSubOrgunit
        End Get
    End Property

    ''' <summary>
    ''' Same capture-remove-save-restore sequence as DelSubLocation, applied to the selected unit's
    ''' SubOrganizationalUnits.
    ''' </summary>
    Private Sub DelSubOrgunit()
        If SelSubOrgUnit Is Nothing Then Return
        UIHelper.SetWaitCursor()
        Dim _meldung As String = String.Format(UIStrings.msgDeleteEntity, SelSubOrgUnit.Name)
        Dim _result = MessageBox.Show(_meldung, UIStrings.txtSubOrgUnits, MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
        If _result = MessageBoxResult.Yes Then
            Dim _SelOrgUnit As OrganizationalUnit = SelOrgUnit
            SelOrgUnit.SubOrganizationalUnits.Remove(SelSubOrgUnit)
            SelOrgUnit.SubOrganizationalUnits.Save(False)
            SelOrgUnit = _SelOrgUnit
            OnOrgUnitsListChanged()
        End If
        UIHelper.RemoveWaitCursor()
    End Sub
#End Region 'Delete SubOrganizational Unit Command

#End Region 'Commands

#Region " Events "

    ''' <summary>
    ''' These parameterless events tell listeners that the lists were saved or changed. The raisers
    ''' are Public, so code outside this class can fire them too.
    ''' </summary>
    Public Event LocsListChanged()
    Public Sub OnLocsListChanged()
        RaiseEvent LocsListChanged()
    End Sub

    Public Event OrgUnitsListChanged()
    Public Sub OnOrgUnitsListChanged()
        RaiseEvent OrgUnitsListChanged()
    End Sub

    Public Event CloseWindowClick()
    Public Sub OnCloseWindowClick()
        RaiseEvent CloseWindowClick()
    End Sub
#End Region 'Events

#Region " INotifyPropertyChanged Members "

    ''' <summary>
    ''' When a parent selection becomes Nothing, the child is cleared first. That nested assignment
    ''' runs its own save-or-cancel cycle, so listeners receive the child's PropertyChanged before
    ''' the parent's. While an add flag is set, the nested assignment is ignored.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        Select Case propertyName
            Case "SelLocation"
                If SelLocation Is Nothing Then SelSubLocation = Nothing
            Case "SelOrgUnit"
                If SelOrgUnit Is Nothing Then SelSubOrgUnit = Nothing
        End Select
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region 'INotifyPropertyChanged Members

#Region " INotifyPropertyChanging Members "

    ''' <summary>
    ''' Runs while the old selection is still in place. An item with changes and a non-blank name
    ''' causes a save of the whole root collection and a list event. An item with changes but a
    ''' blank name, such as a new row left empty, is given Cancel instead of being saved.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanging(ByVal propertyName As String)
        Select Case propertyName
            Case "SelLocation"
                If SelLocation IsNot Nothing AndAlso SelLocation.HasChanges Then
                    If Not String.IsNullOrWhiteSpace(SelLocation.Name) Then
                        Locations.Save(False)
                        OnLocsListChanged()
                    Else
                        SelLocation.Cancel()
                    End If
                End If
            Case "SelSubLocation"
                ' For a sub-item, a named one is saved through its parent and then the root
                ' collection, while a blank one cancels the parent's whole sub-collection rather
                ' than just the item.
                If SelLocation IsNot Nothing AndAlso SelSubLocation IsNot Nothing AndAlso SelSubLocation.HasChanges Then
                    If Not String.IsNullOrWhiteSpace(SelSubLocation.Name) Then
                        SelLocation.Save(False)
                        Locations.Save(False)
                        OnLocsListChanged()
                    Else
                        SelLocation.SubLocations.Cancel()
                    End If
                End If
            Case "SelOrgUnit"
                If SelOrgUnit IsNot Nothing AndAlso SelOrgUnit.HasChanges Then
                    If Not String.IsNullOrWhiteSpace(SelOrgUnit.Name) Then
                        OrganizationalUnits.Save(False)
                        OnOrgUnitsListChanged()
                    Else
                        SelOrgUnit.Cancel()
                    End If
                End If
            Case "SelSubOrgUnit"
                If SelOrgUnit IsNot Nothing AndAlso SelSubOrgUnit IsNot Nothing AndAlso SelSubOrgUnit.HasChanges Then
                    If Not String.IsNullOrWhiteSpace(SelSubOrgUnit.Name) Then
                        SelOrgUnit.Save(False)
                        OrganizationalUnits.Save(False)
                        OnOrgUnitsListChanged()
                    Else
                        SelOrgUnit.SubOrganizationalUnits.Cancel()
                    End If
                End If
        End Select
        RaiseEvent PropertyChanging(Me, New System.ComponentModel.PropertyChangingEventArgs(propertyName))
    End Sub

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

#End Region

End Class
