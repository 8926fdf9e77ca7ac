' Declares the COM-visible collection of attachments and notes from the FileStorage table. It
' defaults to lookup by Id and also allows lookup by name, by file type and by position.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("A2D529EE-6045-4195-ABB7-8EC4B5996AE7")>
<Description("Tabelle: FileStorage. Speichert Anhänge und/oder Bemerkungen.")>
Public Interface IFileStorage

    <System.Runtime.CompilerServices.IndexerName("ItemById")>
    Default ReadOnly Property ItemById(ByVal id As Integer) As FileAttachment
    <System.Runtime.CompilerServices.IndexerName("ItemByName")>
    ReadOnly Property ItemByName(ByVal name As String) As FileAttachment
    ''' <summary>
    ''' ItemByName and ItemByFileType each return one FileAttachment. When several attachments share
    ''' a name or file type, only one of them can come back.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("ItemByFileType")>
    ReadOnly Property ItemByFileType(ByVal fileType As String) As FileAttachment

    <System.Runtime.CompilerServices.IndexerName("Item")>
    ReadOnly Property Item(ByVal index As Integer) As FileAttachment
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Application

    Sub Add(ByVal fileAttachment As FileAttachment)
    Sub Remove(ByVal fileAttachment As FileAttachment)

    ''' <summary>
    ''' The primary-key lookup takes an Integer here, while the depreciation-plan and Fibu
    ''' collections use a String key.
    ''' </summary>
    Function ItemByPk(ByVal pkValue As Integer) As FileAttachment
    Function ItemByUk(ByVal id As Integer) As FileAttachment
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
