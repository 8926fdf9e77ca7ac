' Declares the COM-visible collection of Fibu connections. It has three parameterized accessors
' (by string key, by Id and by position), primary- and unique-key lookups, and Add, Remove,
' Requery and Save.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("70163B89-122E-4575-BDFE-A1120A21A085")>
<Description("Tabelle: def_extd. Speichert Fibu Mandant und Geschäftsjahr")>
Public Interface IFibuConnections

    ''' <summary>
    ''' Only ItemByKey is marked Default, so in VB connections(x) resolves to the key lookup. Access
    ''' by Id or by position must name ItemById or Item explicitly.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("ItemByKey")> _
    Default ReadOnly Property ItemByKey(ByVal key As String) As FibuConnection

    <System.Runtime.CompilerServices.IndexerName("ItemById")> _
    ReadOnly Property ItemById(ByVal id As Integer) As FibuConnection

    <System.Runtime.CompilerServices.IndexerName("Item")> _
    ReadOnly Property Item(ByVal index As Integer) As FibuConnection
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal fibuConnection As FibuConnection)
    Sub Remove(ByVal fibuConnection As FibuConnection)

    Function ItemByPk(ByVal pkValue As String) As FibuConnection
    ''' <summary>
    ''' Takes only the Id, unlike the depreciation-plan lookup, which needs three values.
    ''' </summary>
    Function ItemByUk(ByVal id As Integer) As FibuConnection
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
