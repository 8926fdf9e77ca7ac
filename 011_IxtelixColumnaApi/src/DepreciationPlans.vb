Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data

''' <summary>
''' Enthält die Liste aller Planungsbuchungen (Vorgänge).
''' Klasse für die Datenliste.
''' </summary>
<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IDepreciationPlans)), Guid("064AB849-EBBB-4476-92BC-1D06A5193D58")>
<DisplayName("Abschreibungs- und Mitteilungsplanungen"), Description("Tabelle: anl_auf")>
<GridEditableAttribute(False)>
<EntityClassMetadata(TableName:="anl_auf", DataTableName:="DepreciationPlans", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)> _
Public Class DepreciationPlans
    Inherits [Dal].Table(Of DepreciationPlan, Application)
    Implements IDepreciationPlans

    ''' <summary>
    ''' Erzeugt eine neue Liste mit Planungsbuchungen.
    ''' </summary>
    ''' <param name="application">Application.</param>
    ''' <param name="list">Enthält ein Array mit Planungsbuchungen.</param>
    Friend Sub New(ByVal application As Application, ByVal list As IEnumerable(Of DepreciationPlan))
        ' Wraps the given sequence of bookings for this manager; the base class takes
        ' ownership of how it is stored.
        MyBase.New(application, list)
    End Sub

    ''' <summary>
    ''' Gibt eine Buchung ab einer Anlagen-ID und Buchungsart zurück.
    ''' </summary>
    ''' <param name="id">Wert der Id.</param>
    ''' <param name="type">Wert der Buchungsart.</param>
    Public Function ItemByAssetIdAndType(ByVal id As String, ByVal type As String) As DepreciationPlan
        ' Returns the first match in enumeration order, or Nothing. Both are compared as text:
        ' the asset id in digits and the booking type as its stored letter (C, F, B or M).
        Return Me.Where(Function(itm) String.Equals(CStr(itm.AssetId), id) AndAlso String.Equals(Booking.ConvertEventType(itm.Type), type)).FirstOrDefault
    End Function


#Region "Überladene Konstruktoren (Ctor)"

    ''' <summary>
    ''' Erzeugt eine neue nichtinitialisierte Liste.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    Friend Sub New(ByVal manager As Application)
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
    Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationPlan)), ByVal sort As String, ByVal sourceList As DepreciationPlans)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Erzeugt aus einer Liste ein neue Liste gefiltert und sortiert.
    ''' Die sourceList muss nicht geladen sein. Es wird sich ggf. selbst geladen.
    ''' </summary>
    ''' <param name="manager">Manager.</param>
    ''' <param name="getList">Methode zum Aufbau der Liste.</param>
    ''' <param name="sourceList">Quelliste</param>
    Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationPlan)), ByVal sourceList As DepreciationPlans)
        ' Same as the four-argument overload with an empty sort expression.
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#End Region

#Region "Interface IDepreciationPlans - Methoden und Funktionen"

    ''' <summary>
    ''' Private members that implement the interface are reachable only through
    ''' IDepreciationPlans, which is the COM default interface. .NET callers use the inherited
    ''' members instead.
    ''' </summary>
    Private ReadOnly Property Item(ByVal index As Integer) As DepreciationPlan Implements IDepreciationPlans.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property Count() As Integer Implements IDepreciationPlans.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' Passing False to Obsolete gives a compiler warning, not an error, so existing callers
    ''' still build. This returns the same object as Manager.
    ''' </summary>
    <Browsable(False), [ReadOnly](True), Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & _
                                                "Please use the ""Manager"" property from now on!", False)>
    Public ReadOnly Property Application() As Ixtelix.Columna.Api.Application Implements IDepreciationPlans.Application
        Get

            Return Manager
        End Get
    End Property

    Private Sub Add(ByVal DepreciationPlan As DepreciationPlan) Implements IDepreciationPlans.Add
        MyBase.Add(DepreciationPlan)
    End Sub

    Private Sub Remove(ByVal DepreciationPlan As DepreciationPlan) Implements IDepreciationPlans.Remove
        MyBase.Remove(DepreciationPlan)
    End Sub

    ''' <summary>
    ''' Gibt eine Buchung ab einer angegebenen Planungsbuchungsnummer zurück.
    ''' </summary>
    ''' <param name="key">Schlüssel der Planungsbuchungsdatensatzes.</param>
    Public Function ItemByPk(ByVal key As String) As [DepreciationPlan] Implements IDepreciationPlans.ItemByPk
        ' An empty list returns Nothing without building the query. Keys are compared exactly
        ' and case-sensitively, and a Nothing key matches only a row whose Key is Nothing.
        Return If(Me.Count > 0, Me.Where(Function(itm) Object.Equals(itm.Key, key)).FirstOrDefault, Nothing)
    End Function

    ''' <summary>
    ''' Gibt eine Buchung ab einer angegebenen Planungsbuchungsnummer zurück.
    ''' </summary>
    ''' <param name="type">Buchungsartkey der Planungsbuchungsdatensatzes.</param>
    ''' <param name="assetId">AssetId der Planungsbuchungsdatensatzes.</param>
    ''' <param name="id">Id der Planungsbuchungsdatensatzes.</param>
    ''' <remarks>Die Komponenten suchen einen DepreciationPlan über Type, AssetId und Id hiermit,
    ''' nicht jede selbst.</remarks>
    Public Function ItemByUk(ByVal type As BookingEventType, ByVal assetId As Integer, ByVal  id As Integer) As [DepreciationPlan] Implements IDepreciationPlans.ItemByUk
        ' A row matches only when type, asset id and id all agree. Object.Equals compares
        ' boxed values, so the properties must hold a BookingEventType and two Integers to
        ' match. When several rows match, the first in list order wins.
        Return If(Me.Count > 0, Me.Where(Function(itm) Object.Equals(itm.Type, type) And Object.Equals(itm.AssetId, assetId) And Object.Equals(itm.Id, id)).FirstOrDefault, Nothing)
    End Function

    Private Sub Requery() Implements IDepreciationPlans.Requery
        MyBase.Requery()
    End Sub

    ''' <summary>
    ''' Alle DepreciationPlan speichern.
    ''' </summary>
    Private Function Save() As Boolean Implements IDepreciationPlans.Save
        ' The interface result is the base result of Save(False), passed through unchanged.
        Return MyBase.Save(False)
    End Function

    ''' <summary>
    ''' Benötigt für Datenbindungen.
    ''' </summary>
    ''' <remarks>Hiding the obsolete method with the covariant type 'IDepreciationPlans.GetEnumerator()'.
    ''' Verborgen der veralteten Methode mit dem kovarianten Typ "IDepreciationPlans.IEnumerator()".</remarks>
    Private Function Iterator() As IEnumerator Implements IDepreciationPlans.GetEnumerator
        ' This is named Iterator so it does not clash with the inherited GetEnumerator. It
        ' hands COM clients the non-generic IEnumerator they need for For Each enumeration and
        ' data binding.
        Return MyBase.GetEnumerator()
    End Function

#End Region

End Class
