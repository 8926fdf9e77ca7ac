' Shows organizational units in two levels through two binding sources: the top-level collection
' comes in through DataSource and DataMember, and the current top-level unit's
' SubOrganizationalUnits are bound to the second source each time the current item changes. Each
' level has New, Edit and Delete buttons. New and Edit open a FormOrganizationalUnit dialog, and
' Delete asks for confirmation. Each action then saves the affected collection and refreshes both
' bindings. App is passed to every dialog, and new top-level units take their parent key from
' App.SelectedClient, so App has to be set before the buttons are used.
Imports Ixtelix.Core
Imports Ixtelix.Data
Imports Ixtelix.Data.DataTable.DataTableObject
Imports Ixtelix.Windows.Tools
Imports Ixtelix.TextTranslation
Imports Ixtelix.Columna.Dal
''' <summary>
''' Lets the designer treat DataSource and DataMember as the pair for complex data binding, so the
''' control can be bound like a grid.
''' </summary>
<ComponentModel.ComplexBindingProperties("DataSource", "DataMember")>
Public Class ControlOrganizationalUnits
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.ISupportInitialize 'hinzugefügt

    ''' <summary>
    ''' Set to True by NewOU just before the dialog opens. SaveNew reads it to decide whether to
    ''' save the pending unit and then sets it back to False.
    ''' </summary>
    Public newMode As Boolean
    ''' <summary>
    ''' Backing field for App. It is handed to each dialog's inner control, and NewOU reads
    ''' SelectedClient from it.
    ''' </summary>
    Private _app As Application

    ''' <summary>
    ''' InitializeComponent has to run first because it creates both binding sources and the buttons
    ''' that the handlers below use.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        '
        ' productnumber für die Abfrage
        ' von Txt-Labels oder Fehlermeldungen
        '
        GetLabelsMessages.ProductNumber = 25
        GetLabelsMessages.FileNameSuffix = ""
    End Sub

    Property App() As Application
        Get
            App = _app
        End Get
        Set(ByVal value As Application)
            _app = value
        End Set
    End Property


    ''' <summary>
    ''' The binding source used with this control.
    ''' </summary>
    <ComponentModel.Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    <ComponentModel.AttributeProvider(GetType(ComponentModel.IListSource))>
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property DataSource As Object
        Get
            Return OrganizationalUnitsBindingSource.DataSource
        End Get
        Set(value As Object)
            ' Object.Equals handles Nothing on either side. Assigning the same instance again
            ' therefore neither rebinds nor raises DataSourceChanged.
            If Not Object.Equals(OrganizationalUnitsBindingSource.DataSource, value) Then
                OrganizationalUnitsBindingSource.DataSource = value
                OnDataSourceChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises the DataSourceChanged event.
    ''' </summary>
    Protected Overridable Sub OnDataSourceChanged()
        RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Event raised when the data source changes.
    ''' </summary>
    Public Event DataSourceChanged As EventHandler

    ''' <summary>
    ''' The binding source data member.
    ''' </summary>
    <ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    <ComponentModel.DefaultValue("")>
    Public Property DataMember() As String
        Get
            Return OrganizationalUnitsBindingSource.DataMember
        End Get
        Set(value As String)
            ' VB string inequality treats Nothing and "" as equal, so moving between those two
            ' values does not raise DataMemberChanged.
            If OrganizationalUnitsBindingSource.DataMember <> value Then
                OrganizationalUnitsBindingSource.DataMember = value
                OnDataMemberChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises the DataMemberChanged event.
    ''' </summary>
    Protected Overridable Sub OnDataMemberChanged()
        RaiseEvent DataMemberChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Event raised when the data member changes.
    ''' </summary>
    Public Event DataMemberChanged As EventHandler

    ''' <summary>
    ''' Hidden from the designer and from binding. It is only used by the button handlers to reach
    ''' the collection behind the binding source.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private ReadOnly Property OrganizationalUnits As OrganizationalUnits
        Get
            If OrganizationalUnitsBindingSource Is Nothing Then Return Nothing
            If OrganizationalUnitsBindingSource.DataSource Is Nothing Then Return Nothing
            If OrganizationalUnitsBindingSource.List Is Nothing Then Return Nothing
            Dim b As BindingSource = OrganizationalUnitsBindingSource
            ' Walks down through nested binding sources until it reaches an OrganizationalUnits
            ' list. For example, if the source's List is another BindingSource whose List is
            ' OrganizationalUnits, the loop steps once and returns that collection. Any other list
            ' type ends the walk with Nothing.
            While TypeOf b.List IsNot OrganizationalUnits
                If TypeOf b.List IsNot BindingSource Then Return Nothing
                b = DirectCast(b.List, BindingSource)
            End While
            If TypeOf b.List IsNot OrganizationalUnits Then Return Nothing
            Return DirectCast(b.List, OrganizationalUnits)
        End Get
    End Property

    ''' <summary>
    ''' Return the OrganizationalUnit currently selected
    ''' in the data source.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CurrentOrganizationalUnit As OrganizationalUnit
        Get
            If OrganizationalUnitsBindingSource Is Nothing Then Return Nothing
            If OrganizationalUnitsBindingSource.DataSource Is Nothing Then Return Nothing
            ' Position is -1 when the list is empty, so that case returns Nothing here.
            If OrganizationalUnitsBindingSource.Position < 0 Then Return Nothing
            ' Guards against a stale position. For example, with Count 3 and Position 3, 2 < 3 is
            ' true and the property returns Nothing instead of reading past the end.
            If OrganizationalUnitsBindingSource.List.Count - 1 < OrganizationalUnitsBindingSource.Position Then Return Nothing
            If OrganizationalUnitsBindingSource.Current Is Nothing Then Return Nothing
            ' Returns Nothing for current items of any other type, such as a row from an unrelated
            ' data source, instead of throwing on the cast.
            If TypeOf OrganizationalUnitsBindingSource.Current IsNot OrganizationalUnit Then Return Nothing
            Return CType(OrganizationalUnitsBindingSource.Current, OrganizationalUnit)
        End Get
    End Property

    ''' <summary>
    ''' The index of the current item in the <see cref="DataSource"/>.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <System.ComponentModel.DefaultValue(0)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Position As Integer
        Get
            Return OrganizationalUnitsBindingSource.Position
        End Get
        Set(value As Integer)
            ' Setting the position moves the current item. The handlers below then raise
            ' PositionChanged and refresh the sub-unit binding.
            OrganizationalUnitsBindingSource.Position = value
        End Set
    End Property

    ''' <summary>
    ''' Raises the PositionChanged event.
    ''' </summary>
    Protected Overridable Sub OnPositionChanged()
        RaiseEvent PositionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Passes the binding source's own PositionChanged on as this control's PositionChanged event,
    ''' so callers never need access to the inner BindingSource.
    ''' </summary>
    Private Sub OrganizationalUnitsBindingSource_PositionChanged(sender As Object, e As EventArgs) Handles OrganizationalUnitsBindingSource.PositionChanged
        OnPositionChanged()
    End Sub
    ''' <summary>
    ''' Event raised when the position changes.
    ''' </summary>
    Public Event PositionChanged As EventHandler

    ''' <summary>
    ''' The designer calls BeginInit and later EndInit around property assignment. Forwarding both
    ''' calls to the two binding sources holds back their binding until everything is set.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        CType(OrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SubOrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        CType(OrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SubOrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' This keeps the second level in step with the selection. If no unit is current, the sub-unit
    ''' source stays bound to whatever it had before.
    ''' </summary>
    Private Sub OrganizationalUnitsBindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles OrganizationalUnitsBindingSource.CurrentChanged
        '
        ' if CurrentOrganizationalUnit changed, then CurrentSubOrganizationalUnit.
        '
        If Not CurrentOrganizationalUnit Is Nothing Then

            SubOrganizationalUnitsDataSource = CurrentOrganizationalUnit.SubOrganizationalUnits
        End If

    End Sub
    ''' <summary>
    ''' Neue Bezeichnung anlegen/erstellen
    ''' </summary>
    ''' <param name="organizationalUnitsParam"></param>
    Private Sub NewOU(organizationalUnitsParam As OrganizationalUnits)
        ' The Using block disposes the dialog once it is closed, on both the OK and the Cancel
        ' path.
        Dim u As New FormOrganizationalUnit
        Using u
            newMode = True
            u.ControlOrganizationalUnit1.App = App
            u.ControlOrganizationalUnit1.LoadComboboxData()
            ' AddNew puts a new item into the collection that was passed in, and that item becomes
            ' the dialog's subject. On Cancel, the collection's Cancel is called; on OK, SaveNew
            ' decides what to keep.
            u.ControlOrganizationalUnit1.CurrentOrganizationalUnit = organizationalUnitsParam.AddNew
            ' Placed under its parent by key, as in the locations dialog.
            u.ControlOrganizationalUnit1.CurrentOrganizationalUnit.ParentOrgUnitKey = If(organizationalUnitsParam Is OrganizationalUnits, App.SelectedClient.Key, CurrentOrganizationalUnit.Key)

            If u.ShowDialog = DialogResult.OK Then
                SaveNew(organizationalUnitsParam, u.ControlOrganizationalUnit1.CurrentOrganizationalUnit)
            Else
                'wenn Abbrechen geklickt wird:
                organizationalUnitsParam.Cancel()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Bezeichnungen korrigieren
    ''' </summary>
    ''' <param name="organizationalUnitsParam"></param>
    ''' <param name="currentOUParam"></param>
    Private Sub EditOU(organizationalUnitsParam As OrganizationalUnits, currentOUParam As OrganizationalUnit)
        ' Both arguments have to be present. Otherwise the method does nothing, so the Edit
        ' buttons are harmless when nothing is selected.
        If currentOUParam IsNot Nothing And organizationalUnitsParam IsNot Nothing Then
            Dim u As New FormOrganizationalUnit
            Using u
                u.ControlOrganizationalUnit1.App = App
                u.ControlOrganizationalUnit1.LoadComboboxData()

                ' The dialog edits the existing object in place, not a copy. Its changes are
                ' therefore already in the collection when UpdateValues saves it.
                u.ControlOrganizationalUnit1.CurrentOrganizationalUnit = currentOUParam
                If u.ShowDialog = DialogResult.OK Then
                    'Korrekturen speichern und anzeigen...
                    UpdateValues(organizationalUnitsParam)
                Else
                    'wenn Abbrechen geklickt wird:
                    organizationalUnitsParam.Cancel()
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Bezeichnungen löschen
    ''' </summary>
    ''' <param name="organizationalUnitsParam"></param>
    ''' <param name="currentOUParam"></param>
    Private Sub DeleteOU(organizationalUnitsParam As OrganizationalUnits, currentOUParam As OrganizationalUnit)
        If currentOUParam IsNot Nothing And organizationalUnitsParam IsNot Nothing Then
            ' A unit reported as in use is never removed. In that case only message 103 is shown.
            If currentOUParam.IsInUse Then
                GetLabelsMessages.GetMsg(103, Nothing)
            ElseIf GetLabelsMessages.GetMsg(502, Nothing) = DialogResult.Yes Then
                ' Removal is saved at once with Save(False), so the deletion does not wait for a
                ' later save.
                organizationalUnitsParam.Remove(currentOUParam)
                organizationalUnitsParam.Save(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called only after the dialog returned OK. A unit with errors is not saved: its Error text is
    ''' shown with the hosting form's caption as title, the collection's Cancel is called, and the
    ''' method returns early.
    ''' </summary>
    Private Sub SaveNew(ousParam As OrganizationalUnits, currentOUParam As OrganizationalUnit)

        Dim isInErrorState As Boolean = False
        'newMode ist dann true, wenn die neue OU geskribbert wurde und DialogResult.OK
        If currentOUParam.HasErrors Then
            System.Windows.Forms.MessageBox.Show(currentOUParam.Error,
                                                 FindForm.Text,
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Exclamation)
            ousParam.Cancel()
            Return
        ElseIf newMode And Not isInErrorState Then
            ' Saving only while newMode is set means the unit added by NewOU is stored just once.
            UpdateValues(ousParam)
        End If
        newMode = False
    End Sub

    ''' <summary>
    ''' Saves the collection first. ResetBindings(False) on both sources then makes bound controls
    ''' re-read their values without rebuilding their schema, so edits show up at both levels.
    ''' </summary>
    Private Sub UpdateValues(ousParam As OrganizationalUnits)
        ousParam.Save(False)
        OrganizationalUnitsBindingSource.ResetBindings(False)
        SubOrganizationalUnitsBindingSource.ResetBindings(False)
    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        ' If the data source does not resolve to an OrganizationalUnits collection, no dialog
        ' opens, because NewOU would call AddNew on it.
        If OrganizationalUnits Is Nothing Then Return
        NewOU(OrganizationalUnits)
    End Sub
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        ' No guard is needed here, because EditOU and DeleteOU themselves ignore a missing
        ' collection or selection.
        EditOU(OrganizationalUnits, Me.CurrentOrganizationalUnit)
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        DeleteOU(OrganizationalUnits, Me.CurrentOrganizationalUnit)
    End Sub
    Private Sub cmdSubNew_Click(sender As Object, e As EventArgs) Handles cmdSubNew.Click
        ' The sub-level buttons work on the current top-level unit's SubOrganizationalUnits, so
        ' they do nothing while no top-level unit is selected.
        If Me.CurrentOrganizationalUnit Is Nothing Then Return
        NewOU(Me.CurrentOrganizationalUnit.SubOrganizationalUnits)
    End Sub
    Private Sub cmdSubEdit_Click(sender As Object, e As EventArgs) Handles cmdSubEdit.Click
        If Me.CurrentOrganizationalUnit Is Nothing Then Return
        ' The edited item comes from the second binding source, while the collection that is saved
        ' belongs to the current top-level unit.
        EditOU(Me.CurrentOrganizationalUnit.SubOrganizationalUnits, Me.CurrentSubOrganizationalUnit)
    End Sub
    Private Sub cmdSubDelete_Click(sender As Object, e As EventArgs) Handles cmdSubDelete.Click
        If Me.CurrentOrganizationalUnit Is Nothing Then Return
        DeleteOU(Me.CurrentOrganizationalUnit.SubOrganizationalUnits, Me.CurrentSubOrganizationalUnit)
    End Sub

    ''' <summary>
    ''' The binding source used for the sub organizational units.
    ''' </summary>
    <ComponentModel.Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    <ComponentModel.AttributeProvider(GetType(ComponentModel.IListSource))>
    <ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property SubOrganizationalUnitsDataSource As Object
        Get
            Return SubOrganizationalUnitsBindingSource.DataSource
        End Get
        Set(value As Object)
            ' Same guard as DataSource, but for the second source. It raises the shared
            ' DataSourceChanged event, so listeners get that event for a change at either level.
            If Not Object.Equals(SubOrganizationalUnitsBindingSource.DataSource, value) Then
                SubOrganizationalUnitsBindingSource.DataSource = value
                OnDataSourceChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The binding source data member.
    ''' </summary>
    <ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")>
    <ComponentModel.DefaultValue("")>
    Public Property SubOrganizationalUnitsDataMember() As String
        Get
            Return SubOrganizationalUnitsBindingSource.DataMember
        End Get
        Set(value As String)
            ' A change here raises the same DataMemberChanged event as the top-level DataMember.
            If SubOrganizationalUnitsBindingSource.DataMember <> value Then
                SubOrganizationalUnitsBindingSource.DataMember = value
                OnDataMemberChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Resolves the collection behind the second binding source with the same nested walk as
    ''' OrganizationalUnits.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private ReadOnly Property SubOrganizationalUnits As OrganizationalUnits
        Get
            If SubOrganizationalUnitsBindingSource Is Nothing Then Return Nothing
            If SubOrganizationalUnitsBindingSource.DataSource Is Nothing Then Return Nothing
            If SubOrganizationalUnitsBindingSource.List Is Nothing Then Return Nothing

            Dim b As BindingSource = SubOrganizationalUnitsBindingSource
            While TypeOf b.List IsNot OrganizationalUnits
                If TypeOf b.List IsNot BindingSource Then Return Nothing
                b = DirectCast(b.List, BindingSource)
            End While
            If TypeOf b.List IsNot OrganizationalUnits Then Return Nothing
            Return DirectCast(b.List, OrganizationalUnits)
        End Get
    End Property

    ''' <summary>
    ''' Return the OrganizationalUnit currently selected
    ''' in the data source.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CurrentSubOrganizationalUnit As OrganizationalUnit
        Get
            If SubOrganizationalUnitsBindingSource Is Nothing Then Return Nothing
            If SubOrganizationalUnitsBindingSource.DataSource Is Nothing Then Return Nothing
            If SubOrganizationalUnitsBindingSource.Position < 0 Then Return Nothing
            ' Same stale-position guard as above, applied to the sub-unit list. For example, Count
            ' 0 with Position 0 gives -1 < 0 and returns Nothing.
            If SubOrganizationalUnitsBindingSource.List.Count - 1 < SubOrganizationalUnitsBindingSource.Position Then Return Nothing
            If SubOrganizationalUnitsBindingSource.Current Is Nothing Then Return Nothing
            If TypeOf SubOrganizationalUnitsBindingSource.Current IsNot OrganizationalUnit Then Return Nothing
            Return CType(SubOrganizationalUnitsBindingSource.Current, OrganizationalUnit)
        End Get
    End Property

    ''' <summary>
    ''' The index of the current item in the <see cref="DataSource"/>.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(False)>
    <System.ComponentModel.DefaultValue(0)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SupOrganizationalUnitsPosition As Integer
        Get
            ' Reads and writes the position in the sub-unit list. Unlike Position, this one has no
            ' change event that is passed on.
            Return SubOrganizationalUnitsBindingSource.Position
        End Get
        Set(value As Integer)
            SubOrganizationalUnitsBindingSource.Position = value
        End Set
    End Property

End Class
