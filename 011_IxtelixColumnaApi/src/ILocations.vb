' Declares the COM-visible collection of location nodes from the anl_str table. It has the same
' lookup set as IGroups: default by Id, by name, by position, by primary key, and by Id and type.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("056C639D-85C0-4102-AC79-DD64B84FC013")>
<Description("Tabelle: anl_str")>
Public Interface ILocations

    <System.Runtime.CompilerServices.IndexerName("ItemById")>
    Default ReadOnly Property ItemById(ByVal id As Integer) As Location

    ''' <summary>
    ''' A single Location is returned, so duplicate names yield only one match.
    ''' </summary>
    Function FindByName(name As String) As Location

    <System.Runtime.CompilerServices.IndexerName("Item")>
    ReadOnly Property Item(ByVal index As Integer) As Location
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal location As Location)
    Sub Remove(ByVal location As Location)

    Function ItemByPk(ByVal pkValue As Integer) As Location
    ''' <summary>
    ''' Needs the Type along with the Id because the table also holds nodes of other kinds.
    ''' </summary>
    Function ItemByUk(ByVal id As Integer, ByVal type As Integer) As Location
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
