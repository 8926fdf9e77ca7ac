' Wraps a binding source of custom fields in a user control, so it can be bound through DataSource
' and DataMember like a standard data control, and lets the user add, edit and delete fields
' through a modal editor form. DataSource, DataMember and Position pass straight through to
' CustomFieldsBindingSource and raise this control's own change events. The add, edit and
' double-click handlers hand the field, the application object, the parent key and the shared
' binding source to the editor. They then save or cancel depending on the dialog result and
' refresh the bindings. App must be set before adding or removing, because those handlers use its
' collections directly.
Imports System.ComponentModel
Imports Ixtelix.Common
Imports Ixtelix.TextTranslation

<System.ComponentModel.ComplexBindingProperties("DataSource", "DataMember")> _
Partial Public Class ControlCustomFields
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.ISupportInitialize

#Region " Windows Form Designer generated code "

    
    ''' <summary>
    ''' The translation settings are assigned through the type name rather than an instance, so
    ''' every new instance of this control sets them again for all users of GetLabelsMessages.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        '; Projektschlüssel setzen
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = 25

        '; Sprachabhängige Dateiextension; z.B. suffix = _lang_ISO -> c:\xx\..\my.mdb -> c:\xx\..\my_lang_DE.mdb
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""

    End Sub


    ''' <summary>
    ''' Application object whose collections the button handlers read and save; it is stored as
    ''' given and not checked here.
    ''' </summary>
    Public Property App() As Ixtelix.Columna.Api.Application
        Get
            Return _app
        End Get
        Set(ByVal value As Ixtelix.Columna.Api.Application)
            _app = value
        End Set
    End Property

    ''' <summary>
    ''' Key copied onto each newly added field and passed to the editor on edit; it is stored as
    ''' given, Nothing included.
    ''' </summary>
    Public Property ParentKey() As String
        Get
            Return _parenKey
        End Get
        Set(ByVal value As String)
            _parenKey = value
        End Set
    End Property

    '''<exclude/>
    <Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
    AttributeProvider(GetType(System.ComponentModel.IListSource)), _
    RefreshProperties(RefreshProperties.Repaint)> _
    Public Property DataSource() As Object
        Get
            Return Me.CustomFieldsBindingSource.DataSource
        End Get
        Set(ByVal Value As Object)
            ' Comparing first means that assigning the same source again neither rebinds the
            ' binding source nor raises DataSourceChanged.
            If Not Object.Equals(Me.CustomFieldsBindingSource.DataSource, Value) Then
                Me.CustomFieldsBindingSource.DataSource = Value
                OnDataSourceChanged()
            End If
        End Set
    End Property


    '''<exclude/>
    <Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
    DefaultValue("")> _
    Public Property DataMember() As String
        Get
            Return Me.CustomFieldsBindingSource.DataMember
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so switching
            ' between them does not count as a change and raises no event.
            If Me.CustomFieldsBindingSource.DataMember <> Value Then
                Me.CustomFieldsBindingSource.DataMember = Value
                OnDataMemberChanged()
            End If
        End Set
    End Property

    '''<exclude/>
    <Browsable(False), Bindable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CustomFields() As Ixtelix.Columna.Api.CustomFields
        Get
            ' Each guard returns Nothing instead of throwing when no source, no data source or no
            ' list is available.
            If Me.CustomFieldsBindingSource Is Nothing Then
                Return Nothing
            End If

            If Me.CustomFieldsBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If

            If Me.CustomFieldsBindingSource.List Is Nothing Then
                Return Nothing
            End If

            ' Walks down chained binding sources: while the list is itself a BindingSource, the
            ' loop steps into it until it reaches a CustomFields list. It gives up at the first
            ' list of any other type; a source over another BindingSource that holds a
            ' CustomFields collection resolves after one step.
            Dim source As BindingSource = Me.CustomFieldsBindingSource
            Do Until TypeOf source.List Is Ixtelix.Columna.Api.CustomFields
                If Not TypeOf source.List Is BindingSource Then
                    Return Nothing
                End If
                source = CType(source.List, BindingSource)
            Loop

            If Not TypeOf source.List Is Ixtelix.Columna.Api.CustomFields Then
                Return Nothing
            End If

            Return CType(source.List, Ixtelix.Columna.Api.CustomFields)

        End Get
    End Property

    '''<exclude/>
    <Browsable(False), Bindable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CurrentCustomField() As Ixtelix.Columna.Api.CustomField
        Get

            ' Each guard returns Nothing instead of letting Current throw or yield an object of
            ' the wrong type.
            If Me.CustomFieldsBindingSource Is Nothing Then
                Return Nothing
            End If

            If Me.CustomFieldsBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If


            ' An empty list leaves Position at -1, so the method stops here.
            If Me.CustomFieldsBindingSource.Position < 0 Then
                Return Nothing
            End If

            ' A position past the last index, for example position 3 in a list of 3, yields
            ' Nothing.
            If Me.CustomFieldsBindingSource.List.Count - 1 < Me.CustomFieldsBindingSource.Position Then
                Return Nothing
            End If

            If Me.CustomFieldsBindingSource.Current Is Nothing Then
                Return Nothing
            End If

            If Not TypeOf (Me.CustomFieldsBindingSource.Current) Is Ixtelix.Columna.Api.CustomField Then
                Return Nothing
            End If

            Return CType(Me.CustomFieldsBindingSource.Current, Ixtelix.Columna.Api.CustomField)
        End Get
    End Property

    '''<exclude/>
    <Browsable(False), Bindable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    DefaultValue(0)> _
    Public Property Position() As Integer
        Get
            Return Me.CustomFieldsBindingSource.Position
        End Get
        Set(ByVal Value As Integer)
            Me.CustomFieldsBindingSource.Position = Value
        End Set
    End Property

    '''<exclude/>
    Protected Overridable Sub OnDataSourceChanged()
        RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub
    ''' <exclude/>
    Public Event DataSourceChanged As EventHandler

    '''<exclude/>
    Protected Overridable Sub OnDataMemberChanged()
        RaiseEvent DataMemberChanged(Me, EventArgs.Empty)
    End Sub
    '''<exclude/>
    Public Event DataMemberChanged As EventHandler

    '''<exclude/>
    Protected Overridable Sub OnPositionChanged()
        RaiseEvent PositionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Re-raises the inner binding source's position change as this control's PositionChanged
    ''' event, so hosts need not reach the private binding source.
    ''' </summary>
    Private Sub CustomFieldsBindingSource_PositionChanged(sender As Object, e As EventArgs) Handles CustomFieldsBindingSource.PositionChanged
        OnPositionChanged()
    End Sub
    ''' <exclude/>
    Public Event PositionChanged As EventHandler


#End Region


#Region "Public Properties"


#End Region

    '''<exclude/>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        ' Forwarding lets designer-generated initialization of the host defer the inner binding
        ' source's binding until EndInit, while DataSource and DataMember are being assigned.
        CType(Me.CustomFieldsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    End Sub

    '''<exclude/>
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        CType(Me.CustomFieldsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

#Region "Private Methods"

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ' AddNew creates the entry in the bound collection before the dialog opens, so a result
        ' other than OK calls Cancel on the collection.
        Using FormCustomFieldData As FormCustomFieldData = New FormCustomFieldData
            FormCustomFieldData.Text = "Einfügen"
            FormCustomFieldData.ControlСustomFieldData1.App = _app
            FormCustomFieldData.ControlСustomFieldData1.CustomField = Me.CustomFields.AddNew
            ' The new order index is 100 above the highest existing one, or 100 when there are
            ' none: existing indexes 100 and 250 give 350.
            FormCustomFieldData.ControlСustomFieldData1.CustomField.OrderIndex = _app.CustomFields.Select(Function(f) f.OrderIndex).DefaultIfEmpty(0).Max + 100
            ' Preselects the first entry of the editor's combo box as the default for a new field.
            FormCustomFieldData.ControlСustomFieldData1.ComboBox1.SelectedIndex = 0
            FormCustomFieldData.ControlСustomFieldData1.CustomField.ParentKey = Me.ParentKey
            FormCustomFieldData.ControlСustomFieldData1.CustomFieldsBindingSource = Me.CustomFieldsBindingSource
            ' On OK the collection is saved. ResetBindings(False) refreshes the values only, since
            ' the list's schema is unchanged.
            If (FormCustomFieldData.ShowDialog() = DialogResult.OK) Then
                Me.CustomFields.Save(False)
                Me.CustomFieldsBindingSource.ResetBindings(False)
            Else
                Me.CustomFields.Cancel()
            End If
        End Using
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' Without a current row there is nothing to edit, so the editor is not opened.
        If (Me.CurrentCustomField Is Nothing) Then Return
        Using FormCustomFieldData As FormCustomFieldData = New FormCustomFieldData
            FormCustomFieldData.Text = "Aendern"
            FormCustomFieldData.ControlСustomFieldData1.App = _app
            ' The current field object itself is handed over, so edits in the dialog act on the
            ' same object that Save or Cancel then handles.
            FormCustomFieldData.ControlСustomFieldData1.CustomField = Me.CurrentCustomField
            FormCustomFieldData.ControlСustomFieldData1.CustomFieldsBindingSource = Me.CustomFieldsBindingSource
            FormCustomFieldData.ControlСustomFieldData1.ParentKey = Me.ParentKey
            If (FormCustomFieldData.ShowDialog() = DialogResult.OK) Then
                Me.CustomFields.Save(False)
                Me.CustomFieldsBindingSource.ResetBindings(False)
            Else
                Me.CustomFields.Cancel()
            End If
        End Using

    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If (Me.CurrentCustomField Is Nothing) Then Return
        ' Two numbered prompts guard deletion. The first always appears; the second appears only
        ' when the field still has stored values. Any answer other than Yes leaves everything
        ' unchanged.
        If Ixtelix.TextTranslation.GetLabelsMessages.GetMsg(890, "") <> DialogResult.Yes Then Exit Sub
        If (_app.CustomFieldValues.ItemsByCustomFieldId(Me.CurrentCustomField.Id).Count > 0) Then
            If Ixtelix.TextTranslation.GetLabelsMessages.GetMsg(889, "") <> DialogResult.Yes Then Exit Sub
            ' All values belonging to the field are removed, and their collection is saved, before
            ' the field itself is removed and saved.
            For Each value As CustomFieldValue In _app.CustomFieldValues.ItemsByCustomFieldId(Me.CurrentCustomField.Id)
                _app.CustomFieldValues.Remove(value)
            Next
            _app.CustomFieldValues.Save(False)
            Me.CustomFields.Remove(Me.CurrentCustomField)
            Me.CustomFields.Save(False)
            Me.CustomFieldsBindingSource.ResetBindings(False)
        Else
            ' With no stored values the field is removed and saved directly.
            Me.CustomFields.Remove(Me.CurrentCustomField)
            Me.CustomFields.Save(False)
            Me.CustomFieldsBindingSource.ResetBindings(False)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the grid opens the same editor for the current field as the edit button
    ''' does.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        If (Me.CurrentCustomField Is Nothing) Then Return
        Using FormCustomFieldData As FormCustomFieldData = New FormCustomFieldData
            FormCustomFieldData.Text = "Aendern"
            FormCustomFieldData.ControlСustomFieldData1.App = _app
            FormCustomFieldData.ControlСustomFieldData1.CustomField = Me.CurrentCustomField
            FormCustomFieldData.ControlСustomFieldData1.CustomFieldsBindingSource = Me.CustomFieldsBindingSource
            FormCustomFieldData.ControlСustomFieldData1.ParentKey = Me.ParentKey
            If (FormCustomFieldData.ShowDialog() = DialogResult.OK) Then
                _app.CustomFields.Save(False)
                Me.CustomFieldsBindingSource.ResetBindings(False)
            Else
                _app.CustomFields.Cancel()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Backing fields for ParentKey and App.
    ''' </summary>
    Private _parenKey As String
    Private _app As Ixtelix.Columna.Api.Application
#End Region
End Class
