' Represents one row of the anl_egrp table as a typed object whose values are kept in an
' underlying data row, not in fields of its own. Each property getter calls GetRowValue and each
' setter calls SetRowValue with the property's own name, so that name must match the column the
' base class exposes. The attributes map each property to its database field and mark Key as the
' primary key and Number as unique. The validation and reference-data hooks only return True, so
' they never cancel a save or delete.
Imports Ixtelix.Data
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

''' <summary>
''' The data table name comes from NameOf(BookingGroups), so renaming the collection class also
''' changes it here. Conflicts use OverwriteChanges, and FilteringOnServer is False.
''' </summary>
<DisplayName("Ereignisgruppen")>
<Description("Tabelle: anl_egrp. " & NameOf(BookingGroups))>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_egrp", DataTableName:=NameOf(BookingGroups),
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class BookingGroup
    Inherits Ixtelix.Data.DataRowObject(Of Application)


    ''' <summary>
    ''' Leaves all setup to the base class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the primary-key text, so any display that calls ToString shows the Key value, not
    ''' the Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Key
    End Function


#Region "Validierung"
    ''' <summary>
    ''' Validates businessobject before saving. If it returns "False", the SAVE operation will be cancelled.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function Validating() As Boolean
        ' validate object here...
        Return True
    End Function

    ''' <summary>
    ''' Custom Delete logic after row was removed from DataTable
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function DeleteReferenceData() As Boolean
        ' execute Sub, Function or Query here that deletes additional data headed by reference
        ' e.g.: Me.SomeQuery.ExecuteIntegerSelect

        ' default logic:
        Return True
    End Function

    ''' <summary>
    ''' Custom Save logic in the event DataTable is set to Versioning Savemode
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function SaveReferenceData() As Boolean
        ' execute Sub, Function or Query here that saves additional data headed by reference
        ' e.g.: Me.SomeQuery.ExecuteIntegerSelect

        ' default logic:
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Key is the primary key and is limited to 50 characters by its metadata.
    ''' BookingGroups.ItemByPk looks groups up by this value.
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: aegrp_key. 12_45")>
    <Display(Description:="12_45", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_key", IsPrimaryKey:=True, Usage:=Usage.Input, MaxLength:=50)>
    <Browsable(True), Editable(True)>
    Public Property Key() As String
        Get
            Return GetRowValue(Of String)(NameOf(Key), String.Empty)
        End Get
        Set(ByVal value As String)
            SetRowValue(Of String)(NameOf(Key), value)
        End Set
    End Property

    ''' <summary>
    ''' Number carries IsUnique, and BookingGroups.ItemByUk searches on this value alone.
    ''' </summary>
    <DisplayName("Gruppe-Nummer")>
    <Description("Feld: aegrp_num. 4")>
    <Display(Description:="4", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_num", IsUnique:=True, Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property Number() As Integer
        Get
            Return GetRowValue(Of Integer)(NameOf(Number), 0)
        End Get
        Set(ByVal value As Integer)
            SetRowValue(Of Integer)(NameOf(Number), value)
        End Set
    End Property

    ''' <summary>
    ''' The getter passes NameOf(Name) and the setter passes the literal "Name". Both evaluate to
    ''' the same string, but renaming the property would change only the getter's argument.
    ''' </summary>
    <DisplayName("Bezeichnung der Gruppe")>
    <Description("Feld: aegrp_bez. Meldung")>
    <Display(Description:="Meldung", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_bez", Usage:=Usage.Input, MaxLength:=50)>
    <Browsable(True), Editable(True)>
    Public Property Name() As String
        Get
            Return GetRowValue(Of String)(NameOf(Name), String.Empty)
        End Get
        Set(ByVal value As String)
            SetRowValue(Of String)("Name", value)
        End Set
    End Property

    ''' <summary>
    ''' Type is a plain Integer. The description lists the codes 1, 2 and 3, but nothing in this
    ''' class limits the stored value to them.
    ''' </summary>
    <DisplayName("Typ der Gruppe")>
    <Description("Feld: aegrp_typ. 1=Anlageb., 2=Fibu, 3=Bebu")>
    <Display(Description:="1=Anlageb., 2=Fibu, 3=Bebu", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_typ", Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property Type() As Integer
        Get
            Return GetRowValue(Of Integer)(NameOf(Type), 0)
        End Get
        Set(ByVal value As Integer)
            SetRowValue(Of Integer)(NameOf(Type), value)
        End Set
    End Property

    <DisplayName("Sortierungsschlüssel")>
    <Description("Feld: aegrp_sort. 1")>
    <Display(Description:="1", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_sort", Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property SortNr() As Integer
        Get
            Return Me.GetRowValue(Of Integer)(NameOf(Me.SortNr), 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue(Of Integer)(NameOf(Me.SortNr), value)
        End Set
    End Property

    <DisplayName("Expanded")>
    <Description("Feld: aegrp_exp. ""1=true; 0=false""")>
    <Display(Description:="""1=true; 0=false""", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_exp", Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property Expanded() As Boolean
        Get
            ' Nothing converted to Boolean is False, so this passes the same second argument as
            ' the explicit False in the HasChildren getter.
            Return Me.GetRowValue(Of Boolean)(NameOf(Me.Expanded), Nothing)
        End Get
        Set(value As Boolean)
            Me.SetRowValue(Of Boolean)(NameOf(Me.Expanded), value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as text of up to 50 characters, like Key. Nothing here checks that the value equals
    ''' an existing group's Key.
    ''' </summary>
    <DisplayName("Key des Vaters")>
    <Description("Feld: aegrp_vat. 12_44")>
    <Display(Description:="12_44", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_vat", Usage:=Usage.Input, MaxLength:=50)>
    <Browsable(True), Editable(True)>
    Public Property VatKey() As String
        Get
            Return Me.GetRowValue(Of String)(NameOf(Me.VatKey), String.Empty)
        End Get
        Set(value As String)
            Me.SetRowValue(Of String)(NameOf(Me.VatKey), value)
        End Set
    End Property

    <DisplayName("Children")>
    <Description("Feld: aegrp_chi. ""1=true; 0=false""")>
    <Display(Description:="""1=true; 0=false""", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_chi", Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property HasChildren() As Boolean
        Get
            Return Me.GetRowValue(Of Boolean)(NameOf(Me.HasChildren), False)
        End Get
        Set(value As Boolean)
            Me.SetRowValue(Of Boolean)(NameOf(Me.HasChildren), value)
        End Set
    End Property

    <DisplayName("Modus")>
    <Description("Feld: aegrp_budget. 0 ~Normal 1~Budget")>
    <Display(Description:="0 ~Normal 1~Budget", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="aegrp_budget", Usage:=Usage.Input)>
    <Browsable(True), Editable(True)>
    Public Property IsBudget() As Boolean
        Get
            ' Nothing here is also False. The field description pairs 0 with normal mode and 1
            ' with budget mode.
            Return Me.GetRowValue(Of Boolean)(NameOf(Me.IsBudget), Nothing)
        End Get
        Set(value As Boolean)
            Me.SetRowValue(Of Boolean)(NameOf(Me.IsBudget), value)
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name. Obsolete makes the compiler warn callers and
    ''' point them to Manager, which this property simply returns.
    ''' </summary>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
              "Please use the ""Manager"" property from now on!")>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application As Ixtelix.Columna.Api.Application
        Get
            Return Me.Manager
        End Get
    End Property

    ''' <summary>
    ''' Returns the instance itself. It is marked Browsable and read-only, so it is listed alongside
    ''' the data properties.
    ''' </summary>
    <Browsable(True), [ReadOnly](True)>
    Public Shadows ReadOnly Property Myself() As BookingGroup
        Get
            Return Me
        End Get
    End Property

End Class
