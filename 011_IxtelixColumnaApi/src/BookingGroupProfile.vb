' Maps rows of def_egrp to BookingGroupProfile objects and gathers them in the
' BookingGroupProfiles table class. That class can be searched by key, or by number and language
' together. Each profile property reads and writes its row through GetRowValue and SetRowValue
' using the property name, and the attributes tie each one to its database field. Both classes
' declare the same table and data table names, so the collection and its items refer to the same
' def_egrp data. Lookups walk the loaded items in memory with LINQ and return the first match or
' Nothing.
Imports Ixtelix.Data
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

''' <summary>
''' The data table name is the literal "BookingGroupProfile", not a NameOf expression. It must stay
''' equal to the same literal on BookingGroupProfiles.
''' </summary>
<DisplayName("Ereignisgruppenprofil")>
<Description("Tabelle: def_egrp. " & NameOf(BookingGroupProfiles))>
<GridEditable(False)>
<EntityClassMetadata(TableName:="def_egrp", DataTableName:="BookingGroupProfile",
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class BookingGroupProfile
    Inherits Ixtelix.Data.DataRowObject(Of Application)


    Public Sub New()
    End Sub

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
    ''' Key has only a getter, so code using this class cannot assign the primary key. Any value
    ''' must already be present in the row.
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: degrp_key. 2_D")>
    <Display(Description:="2_D", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="degrp_key", IsPrimaryKey:=True, Usage:=Usage.Input, MaxLength:=50)>
    <Browsable(True), Editable(True)>
    Public ReadOnly Property Key() As String
        Get
            Return GetRowValue(Of String)(NameOf(Key), String.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Number is marked IsUnique on its own, but BookingGroupProfiles.ItemByUk searches on the pair
    ''' of Number and Language.
    ''' </summary>
    <DisplayName("Nummer")>
    <Description("Feld: degrp_num. 2")>
    <Display(Description:="2", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="degrp_num", IsUnique:=True, Usage:=Usage.Input)>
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
    ''' Language is limited to 5 characters by its metadata and is also flagged IsUnique.
    ''' </summary>
    <DisplayName("Sprache")>
    <Description("Feld: degrp_spr. D")>
    <Display(Description:="D", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="degrp_spr", IsUnique:=True, Usage:=Usage.Input, MaxLength:=5)>
    <Browsable(True), Editable(True)>
    Public Property Language() As String
        Get
            Return Me.GetRowValue(Of String)(NameOf(Me.Language), String.Empty)
        End Get
        Set(value As String)
            Me.SetRowValue(Of String)(NameOf(Me.Language), value)
        End Set
    End Property

    <DisplayName("Bezeichnung")>
    <Description("Feld: degrp_bez. Obolus")>
    <Display(Description:="Obolus", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="degrp_bez", Usage:=Usage.Input, MaxLength:=50)>
    <Browsable(True), Editable(True)>
    Public Property Name() As String
        Get
            Return GetRowValue(Of String)(NameOf(Name), String.Empty)
        End Get
        Set(ByVal value As String)
            SetRowValue(Of String)(NameOf(Name), value)
        End Set
    End Property

    ''' <summary>
    ''' Type is an Integer. Its description names only 1 and 0, but the stored value is not checked
    ''' here.
    ''' </summary>
    <DisplayName("Typ")>
    <Description("Feld: degrp_typ. ""1=fest; 0=variabel""")>
    <Display(Description:="""1=fest; 0=variabel""", AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="degrp_typ", Usage:=Usage.Input, MaxLength:=5)>
    <Browsable(True), Editable(True)>
    Public Property Type() As Integer
        Get
            Return GetRowValue(Of Integer)(NameOf(Type), 0)
        End Get
        Set(ByVal value As Integer)
            SetRowValue(Of Integer)(NameOf(Type), value)
        End Set
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
              "Please use the ""Manager"" property from now on!")>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application As Ixtelix.Columna.Api.Application
        Get
            Return Me.Manager
        End Get
    End Property

    <Browsable(True), [ReadOnly](True)>
    Public Shadows ReadOnly Property Myself() As BookingGroupProfile
        Get
            Return Me
        End Get
    End Property

End Class

''' <summary>
''' Table class for def_egrp profiles. Its description is a literal string rather than a NameOf
''' expression as in BookingGroups.
''' </summary>
<DisplayName("Ereignisgruppenprofil")>
<Description("Tabelle: def_egrp. BookingGroupProfiles")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="def_egrp", DataTableName:="BookingGroupProfile",
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class BookingGroupProfiles
    Inherits Ixtelix.Columna.Dal.Table(Of BookingGroupProfile, Application)

#Region "Create"
    ''' <summary>
    ''' The Friend constructors keep creation inside this assembly. This one hands only the manager
    ''' to the base table.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application)
        MyBase.New(manager)
    End Sub

    ''' <summary>
    ''' this constructor is intended for object cloning only. Use 
    ''' </summary>
    ''' <param name="manager"></param>
    ''' <param name="noLoadData"></param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    ''' <summary>
    ''' Passes Nothing in the list-source position, so only the filter expression and the sort
    ''' string go on to the base.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal filterExpression As String,
                   ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    ''' <summary>
    ''' Same as the filter-and-sort overload, but with an empty sort string.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Hands a delegate that yields profiles, plus the source table, to the base. The delegate is
    ''' passed along here, not called.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application,
                   ByVal getList As Func(Of IEnumerable(Of BookingGroupProfile)),
                   ByVal sort As String,
                   ByVal sourceList As BookingGroupProfiles)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Same as the delegate overload above, but with an empty sort string.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal getList As Func(Of IEnumerable(Of BookingGroupProfile)),
                   ByVal sourceList As BookingGroupProfiles)
        MyBase.New(manager, getList, "", sourceList)
    End Sub
#End Region

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
              "Please use the ""Manager"" property from now on!")>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application As Ixtelix.Columna.Api.Application
        Get
            Return Me.Manager
        End Get
    End Property

    ''' <summary>
    ''' Linear search over the loaded items. Object.Equals on two strings compares their values
    ''' case-sensitively, so key "a1" does not find an item keyed "A1". If keys repeat, the first
    ''' item in enumeration order is returned.
    ''' </summary>
    Public Shadows Function ItemByPk(ByVal key As String) As BookingGroupProfile
        ' An empty table returns Nothing at once. FirstOrDefault would also return Nothing, so
        ' this only skips the search.
        If Me.Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Key, key)).FirstOrDefault
    End Function

    Public Shadows Function ItemByUk(ByVal number As Integer, language As String) As BookingGroupProfile
        If Me.Count <= 0 Then Return Nothing
        ' And evaluates both comparisons for every item, and Object.Equals still compares the
        ' boxed integers by value. An item matches only when both parts are equal: (2, "D") does
        ' not match an item with number 2 and language "E".
        Return Me.Where(Function(itm) Object.Equals(itm.Number, number) And
                            Object.Equals(itm.Language, language)).FirstOrDefault
    End Function
End Class
