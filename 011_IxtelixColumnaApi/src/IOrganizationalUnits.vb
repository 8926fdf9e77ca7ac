' Declares the COM-visible collection contract for OrganizationalUnit rows, with lookups by id,
' name, index, ItemByPk and ItemByUk, plus Add, Remove, Requery, a Boolean Save and an enumerator.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections

<Guid("b2b98e23-549c-4cf7-977b-224e3d71da9a")>
<Description("Tabelle: anl_str")>
<ComVisible(True)>
Public Interface IOrganizationalUnits

#Region " Properties "

    ''' <summary>
    ''' The default indexer takes an Integer id, so units(5) is a lookup by id; use Item for a
    ''' position.
    ''' </summary>
    Default ReadOnly Property ItemById(ByVal id As Integer) As OrganizationalUnit

    Function FindByName(ByVal name As String) As OrganizationalUnit

    ReadOnly Property Item(ByVal index As Integer) As OrganizationalUnit

    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Application

#End Region

#Region " Methods "

    ''' <summary>Add a New OrganizationalUnit To OrganizationalUnits.</summary>
    Sub Add(ByVal organizationalUnit As OrganizationalUnit)

    ''' <summary>Deletes a OrganizationalUnit.</summary>
    Sub Remove(ByVal organizationalUnit As OrganizationalUnit)

    Function ItemByPk(ByVal pkValue As Integer) As OrganizationalUnit

    ''' <summary>
    ''' Unlike ItemByPk, this lookup takes a type alongside the id.
    ''' </summary>
    Function ItemByUk(ByVal id As Integer, ByVal type As Integer) As OrganizationalUnit

    Sub Requery()

    Function Save() As Boolean

    Function GetEnumerator() As IEnumerator

#End Region

End Interface
