' Declares the COM-visible collection of custom field definitions, with lookup by id, name,
' position, string key or unique id.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Erfasste Eingabefelder (Zusatzfelder)
''' Tabelle: anl_invdef
''' </summary>
<ComVisible(True)>
<Guid("6515292F-0630-4F7E-BA46-9871A63A08BC")>
<Description("Tabelle: anl_invdef")>
Public Interface ICustomFields

#Region "Properties"

    ''' <summary>
    ''' The default lookup takes the id, so fields(23) asks for the definition with Id 23, while
    ''' Item takes a position. ItemByPk takes a string key such as 1_23.
    ''' </summary>
    Default ReadOnly Property ItemById(id As Integer) As CustomField
    ReadOnly Property ItemByName(name As String) As CustomField
    ReadOnly Property Item(index As Integer) As CustomField
    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region

#Region "Methods"

    Sub Add(customField As CustomField)
    Sub Remove(customField As CustomField)
    Function ItemByPk(pkValue As String) As CustomField
    Function ItemByUk(id As Integer) As CustomField

    Sub Requery()
    Function Save() As Boolean

    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface
