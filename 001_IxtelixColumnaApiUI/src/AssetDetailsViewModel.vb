' Backs an asset detail view: it holds one asset, four combo lists (locations, sub-locations, org
' units, sub-org units) with a selected index for each, and commands to open a booking window and
' to save. Top-level lists come from the application's items whose parent key equals the selected
' client's key. Sub-lists are rebuilt from the asset's current location or org unit. Assigning a
' new asset resets all indices and reloads the lists. A PlaceKey or OrgUnitKey change raised by
' the asset reloads only the matching sub-list.
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports Ixtelix.Core
Imports Ixtelix.Windows.Controls.Core

Public Class AssetDetailsViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Field initializers have already created the four collections, so the wrappers can take them
    ''' here. LoadCboItems runs with no asset, which leaves both sub-lists empty and their indices
    ''' at 0.
    ''' </summary>
    Public Sub New(ByVal app As Application)
        If app Is Nothing Then Throw New ArgumentNullException("app")
        Me._App = app
        _Locations = New CboItems(Of Location)(locationList, Nothing, "[keiner]")
        _SubLocations = New CboItems(Of Location)(subLocationList, Nothing, "[keiner]")
        _OrgUnits = New CboItems(Of OrganizationalUnit)(orgUnitList, Nothing, "[keine]")
        _SubOrgUnits = New CboItems(Of OrganizationalUnit)(subOrgUnitList, Nothing, "[keine]")
        LoadCboItems()
    End Sub
    ''' <summary>
    ''' WithEvents moves the PropertyChanged handler to each newly assigned asset and detaches it
    ''' from the previous one.
    ''' </summary>
    Private WithEvents _asset As Asset
    ''' <summary>
    ''' Holds at most one booking window; OpenBooking closes the old one before creating another.
    ''' </summary>
    Private BookingWin As BookingWindow
    Private _selLocIndx As Integer
    Private _selSubLocIndx As Integer
    Private _selOrgUnitIndx As Integer
    Private _selSubOrgUnitIndx As Integer
    ''' <summary>
    ''' These collections are cleared and refilled in place, never replaced, so the wrappers built
    ''' in the constructor keep pointing at the live data.
    ''' </summary>
    Private ReadOnly locationList As New ObservableCollection(Of Location)
    Private ReadOnly subLocationList As New ObservableCollection(Of Location)
    Private ReadOnly orgUnitList As New ObservableCollection(Of OrganizationalUnit)
    Private ReadOnly subOrgUnitList As New ObservableCollection(Of OrganizationalUnit)
    Private _App As Application
    Private _Locations As CboItems
    Private _SubLocations As CboItems
    Private _OrgUnits As CboItems
    Private _SubOrgUnits As CboItems
    Public ReadOnly Property App As Application
        Get
            Return _App
        End Get
    End Property
    Public Property Asset As Asset
        Get
            Return _asset
        End Get
        Set(ByVal value As Asset)
            ' This is a reference comparison, so assigning the same asset again does not trigger a
            ' reload.
            If Not (_asset Is value) Then
                _asset = value
                OnPropertyChanged("Asset")
            End If
        End Set
    End Property


    Public ReadOnly Property Locations As CboItems
        Get
            Return _Locations
        End Get
    End Property
    Public ReadOnly Property SubLocations As CboItems
        Get
            Return _SubLocations
        End Get
    End Property
    Public ReadOnly Property OrgUnits As CboItems
        Get
            Return _OrgUnits
        End Get
    End Property
    Public ReadOnly Property SubOrgUnits As CboItems
        Get
            Return _SubOrgUnits
        End Get
    End Property
    Public Property SelLocIndx As Integer
        Get
            Return Me._selLocIndx
        End Get
        Set
            ' Equal values are ignored, so callers set -1 and then 0 to raise two notifications
            ' even when the index was already 0.
            If Me._selLocIndx = Value Then Return
            Me._selLocIndx = Value
            OnPropertyChanged("SelLocIndx")
        End Set
    End Property

    Public Property SelSubLocIndx As Integer
        Get
            Return Me._selSubLocIndx
        End Get
        Set
            If Me._selSubLocIndx = Value Then Return
            Me._selSubLocIndx = Value
            OnPropertyChanged("SelSubLocIndx")
        End Set
    End Property

    Public Property SelOrgUnitIndx As Integer
        Get
            Return Me._selOrgUnitIndx
        End Get
        Set
            If Me._selOrgUnitIndx = Value Then Return
            Me._selOrgUnitIndx = Value
            OnPropertyChanged("SelOrgUnitIndx")
        End Set
    End Property

    Public Property SelSubOrgUnitIndx As Integer
        Get
            Return Me._selSubOrgUnitIndx
        End Get
        Set
            If Me._selSubOrgUnitIndx = Value Then Return
            Me._selSubOrgUnitIndx = Value
            OnPropertyChanged("SelSubOrgUnitIndx")
        End Set
    End Property
    Private Sub LoadCboItems()
        Me.locationList.Clear()
        ' Shared String.Equals also matches two null keys. SelectedClient must be set, or reading
        ' its Key throws.
        For Each item In Me.App.Locations.Where(Function(itm) String.Equals(itm.ParentPlaceKey, Me.App.SelectedClient.Key))
            Me.locationList.Add(item)
        Next
        Me.orgUnitList.Clear()
        For Each item In Me.App.OrganizationalUnits.Where(Function(itm) String.Equals(itm.ParentOrgUnitKey, Me.App.SelectedClient.Key))
            Me.orgUnitList.Add(item)
        Next
        ReloadSubLocations()
        ReloadSubOrgUnits()
    End Sub
    Private Sub ReloadSubLocations()
        subLocationList.Clear()
        ' When the list is filled, the index is left for the caller to set. With no asset or
        ' location, the list stays empty and the index is 0.
        If Not (Asset Is Nothing) AndAlso Not (Asset.Location Is Nothing) Then
            For Each item In Asset.Location.SubLocations.Select(Function(itm) itm)
                subLocationList.Add(item)
            Next

        Else
            SelSubLocIndx = 0
        End If
    End Sub
    Private Sub ReloadSubOrgUnits()
        subOrgUnitList.Clear()
        If Not (Asset Is Nothing) AndAlso Not (Asset.OrgUnit Is Nothing) Then
            For Each item In Asset.OrgUnit.SubOrganizationalUnits.Select(Function(itm) itm)
                subOrgUnitList.Add(item)
            Next

        Else
            SelSubOrgUnitIndx = 0
        End If
    End Sub
    Private _OpenBooking As ICommand
    Public ReadOnly Property OpenBookingCommand As ICommand
        Get
            ' Created once and cached; it can always execute.
            If _OpenBooking Is Nothing Then
                _OpenBooking = New RelayCommand(Sub() OpenBooking(), Function() True)
            End If
            Return _OpenBooking
        End Get
    End Property
    Private Sub OpenBooking()
        If Not (Asset Is Nothing) Then
            ' In a single-line If, both colon-separated statements run only when a window exists.
            If Not (BookingWin Is Nothing) Then BookingWin.Close() : BookingWin = Nothing
            BookingWin = New BookingWindow() With {.DataContext = New BookingViewModel(Me.App, Me.Asset)}
            ' Lets the WPF window receive keyboard input when it is hosted alongside Windows
            ' Forms.
            System.Windows.Forms.Integration.ElementHost.EnableModelessKeyboardInterop(BookingWin)
            BookingWin.Show()
        End If
    End Sub
    Private _SaveAsset As ICommand
    Public ReadOnly Property SaveAssetCommand As ICommand
        Get
            If _SaveAsset Is Nothing Then
                _SaveAsset = New RelayCommand(Sub() SaveAsset(), Function() True)
            End If
            Return _SaveAsset
        End Get
    End Property
    Private Sub SaveAsset()
        Ixtelix.Windows.Tools.UIHelper.SetWaitCursor()
        If Not (Me.Asset Is Nothing) Then
            Me.Asset.Save(False)
            ' After saving, the client's nodes are reset and RefreshTree is flagged so the tree is
            ' rebuilt.
            Me.App.SelectedClient.ResetNodes()
            Me.App.RefreshTree = True
        End If
        Ixtelix.Windows.Tools.UIHelper.RemoveWaitCursor()
    End Sub

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            Case "Asset"
                ' Example: an asset with a blank PlaceKey and no Location. After this line all
                ' four indices are -1. LoadCboItems then sets SelSubLocIndx to 0, and the check
                ' below sets SelLocIndx to 0. Indices for keys that are set stay at -1.
                SelLocIndx = -1 : SelSubLocIndx = -1 : SelOrgUnitIndx = -1 : SelSubOrgUnitIndx = -1
                LoadCboItems()
                If Not (Me.Asset Is Nothing) Then
                    If String.IsNullOrWhiteSpace(Me.Asset.PlaceKey) Then SelLocIndx = 0 : SelSubLocIndx = 0
                    If String.IsNullOrWhiteSpace(Me.Asset.SubPlaceKey) Then SelSubLocIndx = 0
                    If String.IsNullOrWhiteSpace(Me.Asset.OrgUnitKey) Then SelOrgUnitIndx = 0 : SelSubOrgUnitIndx = 0
                    If String.IsNullOrWhiteSpace(Me.Asset.SubOrgUnitKey) Then SelSubOrgUnitIndx = 0
                End If
        End Select

        ' Raised after the lists are reloaded, so listeners see the new contents.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Sub _asset_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles _asset.PropertyChanged
        Select Case e.PropertyName
            Case "PlaceKey"
                SelSubLocIndx = -1
                ReloadSubLocations()
                ' This name matches no case, so it only raises PropertyChanged.
                OnPropertyChanged("SubLocations")
                SelSubLocIndx = 0
            Case "OrgUnitKey"
                SelSubOrgUnitIndx = -1
                ReloadSubOrgUnits()
                OnPropertyChanged("SubOrgUnits")
                SelSubOrgUnitIndx = 0
        End Select

    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
