' Declares the COM-visible record for one attachment or note linked to an asset by AssetId, with
' Key and Id read-only. The file is described by Name, FilePath and FileType. StoredInDatabase
' flags whether its content is kept in the database. AddedOn and CustomDate are two separate
' dates.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing

<ComVisible(True)>
<Guid("37E4DCC7-1F78-4738-BDCA-65358465505E")>
Public Interface IFileAttachment

    <DisplayName("Key")>
    <Description("Feld: fst_key")>
    ReadOnly Property Key As String

    <DisplayName("ID")>
    <Description("Feld: fst_id")>
    ReadOnly Property Id As Integer

    <DisplayName("Anlagennummer")>
    <Description("Feld: fst_anlId")>
    Property AssetId As Integer

    <DisplayName("Title")>
    <Description("Feld: fst_title. Titel / Beschriftung")>
    Property Title As String

    <DisplayName("Description")>
    <Description("Feld: fst_desc. Kommentar / Bemerkung")>
    Property Description As String

    <DisplayName("FileName")>
    <Description("Feld: fst_filename")>
    Property Name As String

    <DisplayName("FilePath")>
    <Description("Feld: fst_filepath")>
    Property FilePath As String

    <DisplayName("Dateityp")>
    <Description("Feld: fst_filetype")>
    Property FileType As String

    ''' <summary>
    ''' Bitmap is the System.Drawing type, which is why System.Drawing is imported. The property
    ''' carries the icon of the application associated with the file type.
    ''' </summary>
    <DisplayName("AppIcon")>
    <Description("Feld: fst_filetypeicon. Icon der zugeordneten Anwendung")>
    Property FileTypeBitmap As Bitmap

    <DisplayName("Hinzugefügt am")>
    <Description("Feld: fst_addedon")>
    Property AddedOn As Date

    ''' <summary>
    ''' Kept separate from AddedOn, so a caller can attach its own date without changing when the
    ''' attachment was added.
    ''' </summary>
    <DisplayName("CustomDate")>
    <Description("Feld: fst_customdate")>
    Property CustomDate As Date

    ''' <summary>
    ''' An Integer flag, not a Boolean: 1 means the attachment is stored in the database and 0 means
    ''' it is not. The description defines no other values.
    ''' </summary>
    <DisplayName("StoredInDatabase")>
    <Description("Feld: fst_StoredInDatabase. 1 (True), wenn der Anhang in der Datenbank gespeichert ist, sonst 0 (False).")>
    Property StoredInDatabase As Integer

#Region "Object Properties"
    ReadOnly Property Application() As Columna.Api.Application
#End Region

End Interface
