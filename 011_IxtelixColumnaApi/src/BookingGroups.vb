' Holds BookingGroup objects for the anl_egrp table as a table class of the data layer. It is
' created only inside this assembly, through Friend constructors that pass the manager, filter,
' sort or list source to the base. ItemByPk and ItemByUk search the loaded items in memory and
' return the first match. They return Nothing when the table is empty or nothing matches.
Imports Ixtelix.Data
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

<DisplayName("Ereignisgruppen")>
<Description("Tabelle: anl_egrp. " & NameOf(BookingGroups))>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_egrp", DataTableName:=NameOf(BookingGroups),
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class BookingGroups
    Inherits Ixtelix.Columna.Dal.Table(Of BookingGroup, Application)

#Region "Create"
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
    ''' Passes Nothing in the list-source position, so the base receives only the filter and the
    ''' sort.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal filterExpression As String,
                   ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Hands a delegate that yields groups, plus the source table, to the base without calling the
    ''' delegate.
    ''' </summary>
    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application,
                   ByVal getList As Func(Of IEnumerable(Of BookingGroup)),
                   ByVal sort As String,
                   ByVal sourceList As BookingGroups)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Ixtelix.Columna.Api.Application, ByVal getList As Func(Of IEnumerable(Of BookingGroup)),
                   ByVal sourceList As BookingGroups)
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
    ''' Compares keys with Object.Equals, which is case-sensitive for strings. If keys repeat, the
    ''' first item in enumeration order is returned.
    ''' </summary>
    Public Shadows Function ItemByPk(ByVal key As String) As BookingGroup
        If Me.Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Key, key)).FirstOrDefault
    End Function

    ''' <summary>
    ''' Unlike the profile table, the unique lookup here uses Number alone. For number 4, the first
    ''' group whose Number equals 4 is returned.
    ''' </summary>
    Public Shadows Function ItemByUk(ByVal number As Integer) As BookingGroup
        If Me.Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Number, number)).FirstOrDefault
    End Function

End Class
