Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("459A9878-7C65-4D65-A0C4-57C577D80499")>
<Description("Tabelle: def_hau")>
Public Interface IFrequencies

    ''' <summary>
    ''' This default member takes a position, unlike the default members of Groups, Locations
    ''' and FileStorage, which take an Id.
    ''' </summary>
    Default ReadOnly Property Item(ByVal index As Integer) As Frequency
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal frequency As Frequency)
    Sub Remove(ByVal frequency As Frequency)

    ''' <summary>
    ''' A frequency exists per language (example Key 16_D is Id 16 with language D). That is why
    ''' ItemByUk needs both the number and the language code.
    ''' </summary>
    Function ItemByPk(ByVal pkValue As String) As Frequency
    ''' <summary>Returns an item from the collection by using the unique key from the database.</summary>
    ''' <param name="id">The frequency-key to be used e.g. 7 for monthly</param>
    ''' <param name="language">The Language D = German, V = French, F = English, O = Slovak</param>
    ''' <returns>Frequency</returns>
    Function ItemByUk(ByVal id As Integer, ByVal language As String) As Frequency
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
