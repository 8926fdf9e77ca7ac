' Declares the COM-visible collection of client records, with lookup, adding, removing, reloading
' and saving.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Tabelleninhalt Mandantenstammdaten
''' Tabelle: anl_man. 
''' </summary>
<ComVisible(True)>
<Guid("D18A39FA-70DC-4F87-A8F7-57E38FDD9288")>
<Description("Tabelle: anl_man")>
Public Interface IClients


#Region "Properties"

    ''' <summary>
    ''' The default property looks up by id and Item looks up by position, and both take an Integer,
    ''' so clients(12) means the client with Id 12, not an entry by position.
    ''' </summary>
    Default ReadOnly Property ItemById(id As Integer) As Client


    Function FindByName(name As String) As Client


    ReadOnly Property Item(index As Integer) As Client


    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region


#Region "Methods"


    Sub Add(client As Client)


    Sub Remove(client As Client)


    Function ItemByPk(pkValue As Integer) As Client


    Sub Requery()


    Function Save() As Boolean

    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface
