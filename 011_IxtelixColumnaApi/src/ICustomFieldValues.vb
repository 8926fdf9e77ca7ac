' Declares the COM-visible collection of custom field values, which callers can search by
' position, by string key, or by structure and field number.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Die Eingabefelder für Anlagestrukturen
''' Tabelle: anl_inv
''' </summary>
<ComVisible(True)>
<Guid("6EFF0C86-E8EA-4C94-9D62-10706FB98C5C")>
<Description("Tabelle: anl_inv")>
Public Interface ICustomFieldValues

#Region "Properties"

    ''' <summary>
    ''' Unlike most of the other collections here, the default property is positional, so values(n)
    ''' selects by position, not by id.
    ''' </summary>
    Default ReadOnly Property Item(index As Integer) As CustomFieldValue

    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region

#Region "Methods"

    Sub Add(customFieldValue As CustomFieldValue)

    Sub Remove(customFieldValue As CustomFieldValue)

    Function ItemByPk(pkValue As String) As CustomFieldValue

    ''' <summary>
    ''' This takes the structure number and the field number, the same pair stored in AttachmentId
    ''' and CustomFieldId.
    ''' </summary>
    Function ItemByUk(attachmentId As Integer, customFieldId As Integer) As CustomFieldValue

    Sub Requery()

    Function Save() As Boolean

    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface
