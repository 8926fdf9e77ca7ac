Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data
Imports Ixtelix.Common.UI


''' <summary>
''' Enthält die Liste aller FibuConnection Daten vom Server.
''' Klasse für die Datenliste.
''' </summary>
<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IFibuConnections)), Guid("CFE2D13E-B60D-4294-96F0-88451F1BE832")>
<[DisplayName]("Fibuverzeichnis"), [Description]("Tabelle: def_extd. Speichert Fibu Mandant und Geschäftsjahr")>
<GridEditableAttribute(False)>
<EntityClassMetadata(TableName:="def_extd", DataTableName:="FibuConnections", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)> _
Public Class FibuConnections
    Inherits [Dal].Table(Of FibuConnection, Application)
    Implements IFibuConnections

    Private _busYear As BusinessYear

#Region "Indexed Finder"

    ''' <summary>
    ''' This and the private index property both implement IFibuConnections.Item. A string
    ''' argument finds by key and an integer argument finds by position.
    ''' </summary>
    Public ReadOnly Property ItemByKey(key As String) As FibuConnection Implements IFibuConnections.ItemByKey
        Get
            Return Me.FindByKey(key)
        End Get
    End Property

    Public ReadOnly Property ItemById(id As Integer) As FibuConnection Implements IFibuConnections.ItemById
        Get
            Return Me.FindById(id)
        End Get
    End Property

    Private Function FindByKey(ByVal key As String) As FibuConnection
        ' A blank or whitespace key returns Nothing without scanning, so a row with an empty
        ' Key is never found here.
        If String.IsNullOrWhiteSpace(key) Then
            Return Nothing
        Else
            For Each item As Ixtelix.Columna.Api.FibuConnection In Me
                ' The match is ordinal and ignores case, so "ab" finds a row keyed "AB".
                ' ItemByPk compares exactly and would not find it.
                If item.Key IsNot Nothing AndAlso item.Key.Equals(key, StringComparison.OrdinalIgnoreCase) Then Return item
            Next
            Return Nothing
        End If
    End Function

    Private Function FindById(ByVal id As Integer) As FibuConnection
        ' Ids of zero or less return Nothing. ItemByUk(0), by contrast, can return a row whose
        ' Id is 0.
        If id <= 0 Then
            Return Nothing
        Else
            For Each item As Ixtelix.Columna.Api.FibuConnection In Me
                ' The first row in list order with this Id is returned.
                If item.Id = id Then Return item
            Next
            Return Nothing
        End If
    End Function

#End Region

#Region "Überladene Konstruktoren (Ctor)"

    ''' <summary>
    ''' Erzeugt eine neue nichtinitialisierte Liste.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    Friend Sub New(ByVal manager As Application)
        ' Creates an uninitialised list for the manager.
        MyBase.New(manager)
    End Sub

    ''' <summary>
    ''' Erzeugt eine neue Liste.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="noLoadData">NoLoad = Nicht laden.</param>
    Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    ''' <summary>
    ''' Erzeugt eine neue Liste gefiltert und sortiert.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="filterExpression">Filterausdruck.</param>
    ''' <param name="sort">Sortierausdruck.</param>
    Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub
    Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
        ' Same as the three-argument overload with an empty sort expression.
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Erzeugt aus einer Liste ein neue Liste gefiltert und sortiert.
    ''' Die sourceList muss nicht geladen sein. Es wird sich ggf. selbst geladen.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="getList">Methode zum Aufbau der Liste.</param>
    ''' <param name="sort">Sortierausdruck.</param>
    ''' <param name="sourceList">Quelliste</param>
    Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of FibuConnection)), ByVal sort As String, ByVal sourceList As FibuConnections)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Erzeugt aus einer Liste ein neue Liste gefiltert und sortiert.
    ''' Die sourceList muss nicht geladen sein. Es wird sich ggf. selbst geladen.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="getList">Methode zum Aufbau der Liste.</param>
    ''' <param name="sourceList">Quelliste</param>
    Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of FibuConnection)), ByVal sourceList As FibuConnections)
        ' Same as the four-argument overload with an empty sort expression.
        MyBase.New(manager, getList, "", sourceList)
    End Sub
    ''' <summary>
    ''' Erzeugt eine neue Liste mit Fibuverbindungen für ein Geschäftsjahr.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="businessYear">Das Geschäftsjahr, dem die Fibuverbindungen zugeordnet sind.</param>
    ''' <remarks>Stellt die Verbindung zwischen einem übergebenen Geschäftsjahr
    ''' und den zugehörigen Fibuverbindungen her.</remarks>
    Friend Sub New(ByVal manager As Application, ByVal businessYear As BusinessYear)
        MyBase.New(manager, Nothing, "", "")
        ' The parent is stored under the name "BusinessYear". The BusinessYear property reads
        ' it back by the same name, so the two strings must stay identical.
        Me.SetParentObj(Of BusinessYear)("BusinessYear", businessYear)
    End Sub
    ''' <summary>
    ''' Stellt die Referenz zum aktuellen Geschäftsjahr für das gültige Sachgebiet bereit.
    ''' </summary>
    Friend ReadOnly Property BusinessYear As Ixtelix.Columna.Api.BusinessYear
        Get
            ' Returns the business year given to the business-year constructor.
            Return Me.GetParentObj(Of BusinessYear)("BusinessYear")
        End Get
    End Property
#End Region


#Region "Interface IFibuConnections - Methoden und Funktionen"

    ''' <summary>
    ''' Private, so it is reachable only through IFibuConnections. .NET code uses the base
    ''' indexer.
    ''' </summary>
    Private ReadOnly Property Item(ByVal index As Integer) As FibuConnection Implements IFibuConnections.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property Count() As Integer Implements IFibuConnections.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <Browsable(False), [ReadOnly](True), Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & _
                                                "Please use the ""Manager"" property from now on!", False)>
    Public ReadOnly Property Application() As Ixtelix.Columna.Api.Application Implements IFibuConnections.Application
        Get
            ' The compiler warns on use of this property. It returns the same object as
            ' Manager.
            Return Manager
        End Get
    End Property

    Private Sub Add(ByVal fibuConnection As FibuConnection) Implements IFibuConnections.Add
        MyBase.Add(fibuConnection)
    End Sub

    Private Sub Remove(ByVal fibuConnection As FibuConnection) Implements IFibuConnections.Remove
        MyBase.Remove(fibuConnection)
    End Sub

    ''' <summary>
    ''' Gibt eine FibuConnection ab einer angegebenen technischer Nummer zurück.
    ''' </summary>
    ''' <param name="key">Schlüssel des Datensatzes.</param>
    Public Function ItemByPk(ByVal key As String) As [FibuConnection] Implements IFibuConnections.ItemByPk
        ' An empty list returns Nothing. Otherwise this is an exact, case-sensitive key match,
        ' unlike ItemByKey.
        Return If(Me.Count > 0, Me.Where(Function(itm) Object.Equals(itm.Key, key)).FirstOrDefault, Nothing)
    End Function

    ''' <summary>
    ''' Gibt eine FibuConnection ab einer angegebenen Id zurück.
    ''' </summary>
    ''' <param name="id">Nummer der Fibu.</param>
    Public Function ItemByUk(ByVal id As Integer) As [FibuConnection] Implements IFibuConnections.ItemByUk
        ' Unlike ItemById, there is no lower bound on the id, so 0 or negative ids are matched
        ' literally.
        Return If(Me.Count > 0, Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault, Nothing)
    End Function

    Private Sub Requery() Implements IFibuConnections.Requery
        MyBase.Requery()
    End Sub

    ''' <summary>
    ''' Alle FibuConnections speichern.
    ''' </summary>
    Private Function Save() As Boolean Implements IFibuConnections.Save
        ' The interface result is the base result of Save(False), passed through unchanged.
        Return MyBase.Save(False)
    End Function

    ''' <summary>
    ''' Benötigt für Datenbindungen.
    ''' </summary>
    ''' <remarks>Hiding the obsolete method with the covariant type 'IFibuConnections.GetEnumerator()'.
    ''' Verborgen der veralteten Methode mit dem kovarianten Typ "IFibuConnections.IEnumerator()".</remarks>
    Private Function Iterator() As IEnumerator Implements IFibuConnections.GetEnumerator
        ' This is named Iterator so it does not clash with the inherited GetEnumerator. It
        ' gives COM clients a non-generic enumerator.
        Return MyBase.GetEnumerator()
    End Function

#End Region

End Class
