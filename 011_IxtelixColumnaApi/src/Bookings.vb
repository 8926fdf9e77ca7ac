' Wraps the bookings and other event rows of table anl_ere in a COM-visible collection. It
' inherits loading, filtering, saving and enumeration from Dal.Table and exposes them through
' IBookings. Every lookup here walks the items already loaded in memory and returns the first
' match or Nothing; none of them send a query. The constructors differ only in what they pass to
' the base class: a ready list, a filter expression and sort, or a delegate that yields items plus
' a source list. Several IBookings members are private explicit implementations that forward to
' the base, so they can be reached through the interface but not as public members of the class.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

'''<summary>
''' ViewModel für alle Drucke und Buchungen (Tabelle anl.ere)
'''</summary>
<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IBookings)),
 Guid("7E7CF850-C390-3FF9-A33C-E55FD1C959F1")>
<Data.GridEditable(False),  _
 Data.EntityClassMetadata(DataTableName:="Bookings", _
                          TableName:="anl_ere", _
                          ConflictOption:=ConflictOption.OverwriteChanges, _
                          FilteringOnServer:=False)>  _
<Description("Tabelle: anl_ere. Ereignisse")>  _
<DisplayName("Abschreibungsvorschl, Buchungen und Mitteilungen")>  _
Public Class Bookings
  Inherits Dal.Table(Of Booking, Application)
  Implements IBookings

#Region "Table-Konstruktor muss Implementiert werden"

  ''' <summary>
  ''' The caller supplies the bookings as a finished sequence, and it goes unchanged to the base
  ''' class.
  ''' </summary>
  Public Sub New(ByVal application As Application, ByVal list As IEnumerable(Of Booking))
    MyBase.New(application, list)
  End Sub

#End Region


#Region "IBookings"

#Region "6. Indexer + Eigenschaften"

  ''' <summary>
  ''' The three indexed properties forward to private finders, so a missing entry yields Nothing
  ''' rather than an exception.
  ''' </summary>
  ReadOnly Property ItemById(ByVal id As Integer) As Booking Implements IBookings.ItemById
    Get
      Return Me.FindById(id)
    End Get
  End Property

  ReadOnly Property ItemByKey(ByVal key As String) As Booking Implements IBookings.ItemByKey
    Get
      Return Me.FindByKey(key)
    End Get
  End Property

  ReadOnly Property ItemByDocumentNumber(ByVal documentNumber As Integer) As Booking Implements IBookings.ItemByDocumentNumber
    Get
      Return Me.FindByDocNum(documentNumber)
    End Get
  End Property

  Private Function FindByKey(ByVal key As String) As Booking
    ' Both sides are upper-cased with the invariant culture, so a key "ab1" finds an item whose
    ' Key is "AB1"; when several match, the first in collection order wins.
    Return Me.Where(Function(itm) String.Equals(itm.Key.ToUpperInvariant, key.ToUpperInvariant)).FirstOrDefault
  End Function

  Private Function FindById(ByVal id As Integer) As Booking
    Return Me.Where(Function(itm) itm.Id = id).FirstOrDefault
  End Function

  ''' <summary>
  ''' Returns the first booking in enumeration order that has this document number. Further bookings
  ''' with the same number cannot be reached here, which is why the two finders below narrow by
  ''' account.
  ''' </summary>
  Private Function FindByDocNum(ByVal docNum As Integer) As Booking
    For Each itm As Booking In Me
      If itm.DocNum = docNum Then
        Return itm
      End If
    Next
    Return Nothing
  End Function

#End Region

  ''' <summary>
  ''' Narrows a document number to one contra account. The account is compared ordinally with letter
  ''' case ignored, so every character other than case must match exactly.
  ''' </summary>
  Public Function FindByDocNrAndContraAccount(ByVal documentNumber As Integer, ByVal contraAcc As String) As Booking
    For Each itm As Booking In Me
      If itm.DocNum = documentNumber And itm.ContraAccount.Equals(contraAcc, StringComparison.OrdinalIgnoreCase) Then
        Return itm
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Same scan as the contra-account finder, but it matches on Account, again ordinal and
  ''' case-insensitive.
  ''' </summary>
  Public Function FindByDocNrAndAccountNr(ByVal documentNumber As Integer, ByVal acNumber As String) As Booking

    For Each itm As Booking In Me
      If itm.DocNum = documentNumber And itm.Account.Equals(acNumber, StringComparison.OrdinalIgnoreCase) Then
        Return itm
      End If
    Next
    Return Nothing

  End Function

#Region "8. Konstruktor für SQL-Filter"

  Friend Sub New(ByVal manager As Application)
    MyBase.New(manager)
  End Sub

  Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
    MyBase.New(manager, noLoadData)
  End Sub

  ''' <summary>
  ''' Passes Nothing in the slot where BusinessYears passes the client id array, so only the filter
  ''' expression and the sort shape the selection.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
    MyBase.New(manager, Nothing, filterExpression, sort)
  End Sub

  ''' <summary>
  ''' Same as the overload above with an empty sort string, so no sort order is given to the base.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
    MyBase.New(manager, Nothing, filterExpression, "")
  End Sub

#End Region

#Region "9. Konstruktor für Gefilterte oder Sortierte Liste"

  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of Booking)), ByVal sort As String, ByVal sourceList As Bookings)
    MyBase.New(manager, getList, sort, sourceList)
  End Sub

  ''' <summary>
  ''' Passes an empty sort string; the base uses getList and sourceList just as in the overload
  ''' above.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of Booking)), ByVal sourceList As Bookings)
    MyBase.New(manager, getList, "", sourceList)
  End Sub

#End Region

#Region "11. Eigenschaften"
#Region "11.19. Eigenschaften für Datenbankfilter"

  ''' <summary>
  ''' Item and Count are reimplemented privately only to satisfy IBookings; both read straight from
  ''' the base list.
  ''' </summary>
  Private ReadOnly Property IBookings_Item(ByVal index As Integer) As Booking Implements IBookings.Item
    Get
      Return MyBase.Item(index)
    End Get
  End Property

  Private ReadOnly Property IBookings_Count As Integer Implements IBookings.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  ''' <summary>
  ''' Returns the same object as Manager. Shadows hides the base member of the same name, and the
  ''' attributes keep it out of property grids and mark it obsolete.
  ''' </summary>
  <Browsable(False),  _
   [ReadOnly](True),  _
   Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!")>  _
  Public Shadows ReadOnly Property Application() As Application Implements IBookings.Application
    Get
      Return Me.Manager
    End Get
  End Property

#End Region
#End Region

#Region "12. Daten Hinzufügen/Entfernen"

  ''' <summary>
  ''' Add and Remove are private, so callers outside the class reach them only through IBookings;
  ''' the base class performs the list change.
  ''' </summary>
  Private Overloads Sub Add(ByVal booking As Booking) Implements IBookings.Add
    MyBase.Add(booking)
  End Sub

  Private Overloads Sub Remove(ByVal booking As Booking) Implements IBookings.Remove
    MyBase.Remove(booking)
  End Sub

#End Region

#Region "13. Suchfunktionen + Gliederung"
#Region "13.11. Nach Können suchen"

  ''' <summary>
  ''' Performs the same search as ItemById; the Count check only returns early on an empty list.
  ''' </summary>
  Public Function ItemByPk(ByVal id As Integer) As Booking Implements IBookings.ItemByPk
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) itm.Id = id).FirstOrDefault
  End Function

  ''' <summary>
  ''' The unique key combines id, event type, group number and planning number; all four must be
  ''' equal for a booking to match.
  ''' </summary>
  Public Function ItemByUk(ByVal id As Integer, ByVal eventType As BookingEventType, ByVal groupNr As Integer, ByVal planningNr As Integer) As Booking Implements IBookings.ItemByUk
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) itm.Id = id And itm.EventType = eventType And itm.GroupNr = groupNr And itm.PlanningNr = planningNr).FirstOrDefault
  End Function

#End Region
#End Region

#Region "14. Daten-Aktualisierung"

  Private Overloads Sub Requery() Implements IBookings.Requery
    MyBase.Requery()
  End Sub

  ''' <summary>
  ''' The interface Save always passes False to the base Save; Dal.Table decides what that flag
  ''' controls.
  ''' </summary>
  Private Overloads Function Save() As Boolean Implements IBookings.Save
    Return MyBase.Save(False)
  End Function

#End Region

#Region "15. Enumerator"

  ''' <summary>
  ''' Supplies the non-generic enumerator that IBookings requires, taken directly from the base
  ''' list.
  ''' </summary>
  Private Function IBookings_GetEnumerator() As IEnumerator Implements IBookings.GetEnumerator
    Return MyBase.GetEnumerator
  End Function

#End Region
#End Region

End Class
