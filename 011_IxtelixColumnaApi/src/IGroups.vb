' Declares the COM-visible collection of group nodes from the anl_str table. It defaults to lookup
' by Id and also allows lookup by name, by position, by primary key or by Id and type.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("CC6D1FF3-3FB0-4C7D-B0F8-3F29404B7781")>
<Description("Tabelle: anl_str")>
Public Interface IGroups

    <System.Runtime.CompilerServices.IndexerName("ItemById")>
    Default ReadOnly Property ItemById(ByVal id As Integer) As Group

    ''' <summary>
    ''' Returns one Group, so when names repeat only one match can come back.
    ''' </summary>
    Function FindByName(name As String) As Group

    <System.Runtime.CompilerServices.IndexerName("Item")>
    ReadOnly Property Item(ByVal index As Integer) As Group
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal group As Group)
    Sub Remove(ByVal group As Group)

    Function ItemByPk(ByVal pkValue As Integer) As Group
    ''' <summary>
    ''' Takes the node Type with the Id, the same two parts that appear in the Key sample.
    ''' </summary>
    Function ItemByUk(ByVal id As Integer, ByVal type As Integer) As Group
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
