' Declares the COM-visible collection over anl_ere event records, with several ways to find one
' Booking and the calls that change, reload and save the set.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Ereignis-Datensatz (Abschreibungen, Zinsen, Mitteilungen)
''' </summary>
<ComVisible(True)>
<Guid("D5A12636-2A77-39EC-9BF7-BCC4820BCB79")>
<Description("Tabelle: anl_ere. Ereignisse")>
Public Interface IBookings

#Region "Properties"

    Default ReadOnly Property ItemByKey(key As String) As Booking

    ReadOnly Property ItemById(id As Integer) As Booking

    ReadOnly Property ItemByDocumentNumber(documentNumber As Integer) As Booking

    ''' <summary>
    ''' Item takes a position, while the default ItemByKey takes the string key, so bookings(x) with
    ''' a string is a key lookup.
    ''' </summary>
    ReadOnly Property Item(index As Integer) As Booking

    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region

#Region "Methods"

    Sub Add(booking As Booking)

    Sub Remove(booking As Booking)

    Function ItemByPk(pkValue As Integer) As Booking

    ''' <summary>
    ''' Four values together identify a booking. In the samples these are Id 2, EventType F, GroupNr
    ''' 45 and PlanningNr 9000.
    ''' </summary>
    Function ItemByUk(id As Integer, eventType As Api.BookingEventType, groupNr As Integer, planningNr As Integer) As Booking

    Sub Requery()

    Function Save() As Boolean

    ''' <summary>
    ''' The return type is the non-generic IEnumerator, so Current is typed Object during For Each.
    ''' </summary>
    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface
