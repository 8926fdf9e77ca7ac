' Implements a data-bound user control that lists locations and, beside them, the sub-locations of
' whichever location is current, with buttons to add, edit and delete at either level. Two binding
' sources carry the data. LocationsBindingSource gets its source from DataSource and DataMember,
' and every change of its current item pushes that location's SubLocations into
' SubLocationsBindingSource. The button handlers resolve the target Locations list and the
' selected Location, then open a FormLocation dialog or a confirmation message and save the list
' when the user accepts. App must be set before a main location is added, because its selected
' client supplies the new row's parent key.
#Region "Imports"

Imports System.ComponentModel
Imports Ixtelix.Columna.Api
Imports Ixtelix.Data
Imports Ixtelix.TextTranslation

#End Region

<ComplexBindingProperties("DataSource", "DataMember")> _
Partial Public Class ControlLocations
    Implements ISupportInitialize

#Region "Members"

    Private _type As AssetType
    ''' <summary>
    ''' Supplies SelectedClient, whose Key becomes the parent key of each new main location;
    ''' NewLocation reads it without a null check, so it must be assigned before cmdNew is used.
    ''' </summary>
    Private _app As Application
    ''' <summary>
    ''' NewLocation sets this to True just before the dialog opens, and SaveNew resets it to False;
    ''' SaveNew writes the list only while it is True.
    ''' </summary>
    Public newMode As Boolean

#End Region

#Region "Constructor"

    Public Sub New()

        InitializeComponent()

    End Sub

#End Region

#Region "Properties"

    Public Property Type() As AssetType
        Get
            Return _type
        End Get
        Set(ByVal value As AssetType)
            _type = value
        End Set
    End Property
    Public Property App() As Application
        Get
            Return _app
        End Get
        Set(ByVal value As Application)
            _app = value
        End Set
    End Property

#Region "Both"

    <Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
    AttributeProvider(GetType(IListSource)), RefreshProperties(RefreshProperties.Repaint)> _
    Public Property DataSource() As Object
        Get
            Return LocationsBindingSource.DataSource
        End Get
        Set(ByVal value As Object)
            ' The source is assigned, and DataSourceChanged raised, only when the value differs by
            ' Object.Equals, so setting the same source again neither rebinds nor fires the event.
            If Not (Object.Equals(Me.LocationsBindingSource.DataSource, value)) Then
                LocationsBindingSource.DataSource = value
                OnDataSourceChanged()
            End If
        End Set
    End Property
    <Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), DefaultValue("")> _
    Public Property DataMember() As String
        Get
            Return LocationsBindingSource.DataMember
        End Get
        Set(ByVal value As String)
            ' Uses the same guard as DataSource: a member name equal to the current one is
            ' ignored.
            If LocationsBindingSource.DataMember <> value Then
                LocationsBindingSource.DataMember = value
                OnDataMemberChanged()
            End If
        End Set
    End Property

#End Region
#Region "Location"

    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property Locations() As Locations
        Get
            ' Resolves the Locations collection behind the binding source, returning Nothing
            ' instead of throwing when the source is unset or has no list.
            If LocationsBindingSource Is Nothing Then Return Nothing
            If LocationsBindingSource.DataSource Is Nothing Then Return Nothing
            If LocationsBindingSource.List Is Nothing Then Return Nothing

            Dim tmp As BindingSource = LocationsBindingSource
            ' Follows a chain of binding sources whose List is itself a BindingSource until a
            ' Locations list is reached; any other list type ends the walk with Nothing, so a
            ' plain IList source is never accepted.
            While Not TypeOf tmp.List Is Locations
                If Not TypeOf tmp.List Is BindingSource Then
                    Return Nothing
                End If
                tmp = CType(tmp.List, BindingSource)
            End While

            If Not TypeOf tmp.List Is Locations Then Return Nothing

            Return CType(tmp.List, Locations)
        End Get
    End Property
    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CurrentLocation() As Location
        Get
            ' Returns Nothing for any position outside the list. With 3 items, Position 3 fails
            ' because 3 - 1 = 2 is less than 3, and an empty list gives Position -1.
            If LocationsBindingSource Is Nothing Then Return Nothing
            If LocationsBindingSource.DataSource Is Nothing Then Return Nothing
            If LocationsBindingSource.Position < 0 Then Return Nothing
            If LocationsBindingSource.List.Count - 1 < LocationsBindingSource.Position Then Return Nothing
            If LocationsBindingSource.Current Is Nothing Then Return Nothing
            ' A Current item of any other type is treated as no selection rather than cast.
            If Not TypeOf LocationsBindingSource.Current Is Location Then Return Nothing

            Return CType(LocationsBindingSource.Current, Location)
        End Get
    End Property
    <Browsable(False), Bindable(False), DefaultValue(0), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Position() As Integer
        Get
            Return Me.LocationsBindingSource.Position
        End Get
        Set(ByVal value As Integer)
            LocationsBindingSource.Position = value
        End Set
    End Property

#End Region
#Region "SubLocation"

    <Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
AttributeProvider(GetType(IListSource)), RefreshProperties(RefreshProperties.Repaint)> _
    Public Property SubLocationsDataSource() As Object
        Get
            Return SubLocationsBindingSource.DataSource
        End Get
        Set(ByVal value As Object)
            ' Raises the same DataSourceChanged event as the main DataSource property, so
            ' listeners get one event for either source; it also fires whenever the current main
            ' location changes and swaps this source.
            If Not (Object.Equals(Me.SubLocationsBindingSource.DataSource, value)) Then
                SubLocationsBindingSource.DataSource = value
                OnDataSourceChanged()
            End If
        End Set
    End Property
    <Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), DefaultValue("")> _
    Public Property SubLocationsDataMember() As String
        Get
            Return SubLocationsBindingSource.DataMember
        End Get
        Set(ByVal value As String)
            If SubLocationsBindingSource.DataMember <> value Then
                SubLocationsBindingSource.DataMember = value
                OnDataMemberChanged()
            End If
        End Set
    End Property

    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property SubLocations() As Locations
        Get
            ' Walks the chain in the same way as Locations, but from the sub-location binding
            ' source.
            If SubLocationsBindingSource Is Nothing Then Return Nothing
            If SubLocationsBindingSource.DataSource Is Nothing Then Return Nothing
            If SubLocationsBindingSource.List Is Nothing Then Return Nothing

            Dim tmp As BindingSource = SubLocationsBindingSource
            While Not TypeOf tmp.List Is Locations
                If Not TypeOf tmp.List Is BindingSource Then Return Nothing
                tmp = CType(tmp.List, BindingSource)
            End While

            If Not TypeOf tmp.List Is Locations Then Return Nothing
            Return CType(tmp.List, Locations)
        End Get
    End Property
    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CurrentSubLocation() As Location
        Get
            ' Applies the same bounds and type checks as CurrentLocation to the sub-location list.
            If SubLocationsBindingSource Is Nothing Then Return Nothing
            If SubLocationsBindingSource.DataSource Is Nothing Then Return Nothing
            If SubLocationsBindingSource.Position < 0 Then Return Nothing
            If SubLocationsBindingSource.List.Count - 1 < SubLocationsBindingSource.Position Then Return Nothing
            If SubLocationsBindingSource.Current Is Nothing Then Return Nothing
            If Not TypeOf SubLocationsBindingSource.Current Is Location Then Return Nothing
            Return CType(SubLocationsBindingSource.Current, Location)
        End Get
    End Property

    <Browsable(False), Bindable(False), DefaultValue(0), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Public Property SupLocationsPosition() As Integer
        Get
            ' Moves within the sub-location list independently of Position on the main list.
            Return SubLocationsBindingSource.Position
        End Get
        Set(ByVal value As Integer)
            SubLocationsBindingSource.Position = value
        End Set
    End Property

#End Region

#End Region

#Region "Events Declarations"

    Protected Overridable Sub OnDataSourceChanged()
        RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub
    Public Event DataSourceChanged As EventHandler

    Protected Overridable Sub OnDataMemberChanged()
        RaiseEvent DataMemberChanged(Me, EventArgs.Empty)
    End Sub
    Public Event DataMemberChanged As EventHandler

    ''' <summary>
    ''' Raised only from the main binding source's PositionChanged, so moving within the
    ''' sub-locations does not fire it.
    ''' </summary>
    Protected Overridable Sub OnPositionChanged()
        RaiseEvent PositionChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub LocationsBindingSource_PositionChanged(sender As Object, e As EventArgs) Handles LocationsBindingSource.PositionChanged
        OnPositionChanged()
    End Sub
    Public Event PositionChanged As EventHandler

#End Region

#Region "ISupportInitialize Implementation"

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        ' Forwards designer initialization to both binding sources so they defer binding until
        ' EndInit, after DataSource and DataMember have both been assigned.
        CType(LocationsBindingSource, ISupportInitialize).BeginInit()
        CType(SubLocationsBindingSource, ISupportInitialize).BeginInit()
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        CType(LocationsBindingSource, ISupportInitialize).EndInit()
        CType(Me.SubLocationsBindingSource, ISupportInitialize).EndInit()
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Each move to another main location replaces the sub-location source with that location's
    ''' SubLocations; when there is no current location, the previous sub-list stays bound.
    ''' </summary>
    Private Sub LocationsBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocationsBindingSource.CurrentChanged
        If Not CurrentLocation Is Nothing Then
            SubLocationsDataSource = CurrentLocation.SubLocations
        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ' Unlike edit and delete, adding needs only a resolved main list, not a selection.
        If Locations Is Nothing Then Exit Sub
        NewLocation(Locations)
    End Sub
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' EditLocation and DeleteLocation check both arguments themselves, so a missing list or
        ' selection makes them do nothing.
        EditLocation(Locations, CurrentLocation)
    End Sub
    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        DeleteLocation(Locations, CurrentLocation)
    End Sub
    Private Sub cmdNewSub_Click(sender As System.Object, e As System.EventArgs) Handles cmdNewSub.Click
        ' Sub-location commands work on the current main location's SubLocations collection, so
        ' they do nothing without a current main location.
        If CurrentLocation Is Nothing Then Exit Sub
        NewLocation(CurrentLocation.SubLocations)
    End Sub
    Private Sub cmdEditSub_Click(sender As System.Object, e As System.EventArgs) Handles cmdEditSub.Click
        If CurrentLocation Is Nothing Then Exit Sub
        EditLocation(CurrentLocation.SubLocations, CurrentSubLocation)
    End Sub
    Private Sub cmdDeleteSub_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeleteSub.Click
        If CurrentLocation Is Nothing Then Exit Sub
        DeleteLocation(CurrentLocation.SubLocations, CurrentSubLocation)
    End Sub

    Private Sub NewLocation(ByVal locationsParam As Locations)

        Using loc As New FormLocation
            newMode = True
            ' AddNew puts a pending item into the list. On OK that item goes through SaveNew;
            ' otherwise the list's Cancel is called.
            loc.ControlLocation1.CurrentLocation = locationsParam.AddNew
            ' The lists are filtered views, so the new row is placed under its parent by key: the
            ' client for a main location, the current location for a sub-location.
            loc.ControlLocation1.CurrentLocation.ParentPlaceKey = If(locationsParam Is Locations, App.SelectedClient.Key, CurrentLocation.Key)

            If loc.ShowDialog = DialogResult.OK Then
                SaveNew(locationsParam, loc.ControlLocation1.CurrentLocation)
            Else
                locationsParam.Cancel()
            End If
        End Using
    End Sub
    Private Sub EditLocation(ByVal locationsParam As Locations, ByVal currentLocParam As Location)

        If Not currentLocParam Is Nothing And Not locationsParam Is Nothing Then
            Using loc As New FormLocation
                ' The dialog is given the selected object itself, not a copy made here, so on OK
                ' the list only needs saving.
                loc.ControlLocation1.CurrentLocation = currentLocParam
                If loc.ShowDialog = DialogResult.OK Then
                    UpdateValues(locationsParam)
                Else
                    locationsParam.Cancel()
                End If
            End Using
        End If
    End Sub
    Private Sub DeleteLocation(ByVal locationsParam As Locations, ByVal currentLocParam As Location)

        If Not currentLocParam Is Nothing And Not locationsParam Is Nothing Then

            ' A location that is in use is never removed: message 102 is shown and the method
            ' stops before any confirmation.
            If currentLocParam.IsInUse Then
                GetLabelsMessages.GetMsg(102, Nothing)
                Exit Sub
            End If

            ' The confirmation's result is converted to Integer and compared with vbNo and vbYes;
            ' only vbYes removes the item and saves, and any other value leaves the list
            ' unchanged.
            Dim result As Integer = CInt(GetLabelsMessages.GetMsg(502, Nothing))
            If result = vbNo Then
                Exit Sub
            End If

            If result = vbYes Then
                locationsParam.Remove(currentLocParam)
                locationsParam.Save(False)
            End If

        End If

    End Sub

    Private Sub SaveNew(ByVal locationsParam As Locations, ByVal currentLocParam As Location)

        Dim cancel As Boolean = False

        ' A new item with validation errors is not saved: its Error text is shown with the parent
        ' form's caption as title, and Cancel is called on the list.
        If currentLocParam.HasErrors Then
            MessageBox.Show(currentLocParam.Error, FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            locationsParam.Cancel()
            Exit Sub
        End If

        ' Saves only when NewLocation opened the dialog in new mode, then clears the flag.
        If newMode And cancel = False Then
            UpdateValues(locationsParam)
        End If
        newMode = False

    End Sub

    Private Sub UpdateValues(ByVal locationsParam As Locations)

        ' Saves the list, then calls ResetBindings(False) on both binding sources so bound
        ' controls re-read item values; False tells them the list's schema has not changed.
        locationsParam.Save(False)
        LocationsBindingSource.ResetBindings(False)
        SubLocationsBindingSource.ResetBindings(False)

    End Sub

#End Region

End Class
