' Maps rows of the FileStorage table to FileAttachment objects and groups them in the FileStorage
' collection, with both types exposed to COM through their interfaces. Each attachment keeps its
' metadata in row fields through GetRowValue and SetRowValue. It keeps the file bytes in
' fst_imagedata through ReadBinaryData and WriteBinaryData, and the application icon as encoded
' bytes in fst_filetypeicon. ImportFile and UpdateFileFromZip pull a file from disk into a row.
' HasBinData and ImagePreview read the bytes back lazily into a cached array that ImageDataWrite
' resets, and ExportFileData on the collection writes each row's bytes out to a folder.
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.IO
Imports System.Runtime.InteropServices
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal

#End Region

#Region " FileAttachment "

''' <summary>
''' One stored attachment or remark. The class metadata binds it to the FileStorage table with the
''' OverwriteChanges conflict option and client-side filtering, and the row is not editable in a
''' grid.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IFileAttachment))>
<Guid("A7BB49DE-2225-416F-88C6-CEC04521BCB1")>
<DisplayName("Dateiablage")>
<Description("Tabelle: FileStorage. Speichert Anhänge und/oder Bemerkungen.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="FileStorage", DataTableName:="FileStorage", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class FileAttachment : Inherits DataRowObject(Of Application) : Implements IComparable(Of FileAttachment), IFileAttachment

    ''' <summary>
    ''' Cached copy of fst_imagedata, filled on first use by HasBinData or ImagePreview.
    ''' ImageDataWrite sets it back to Nothing so the next read fetches fresh bytes.
    ''' </summary>
    Private imageData As Byte()

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For a value of True, there is image data.
    ''' </summary>
    Public ReadOnly Property HasBinData As Boolean
        Get
            ' A new row has nothing stored yet, and a row with pending changes also reports False;
            ' in both cases ImageDataRead is never called.
            If Me.IsNew Then
                Return False
            End If

            If Me.HasChanges Then
                Return False
            End If

            ' The bytes are read only once and later calls use the cache. If ImageDataRead returns
            ' Nothing, the cache stays empty and the read is repeated on the next call.
            If imageData Is Nothing Then imageData = ImageDataRead()
            If imageData Is Nothing OrElse imageData.Length < 1 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Preview oder Icon
    ''' </summary>
    Public ReadOnly Property ImagePreview As System.Windows.Media.Imaging.BitmapImage
        Get
            ' Without a file type there is neither an image nor an icon to show.
            If String.IsNullOrWhiteSpace(Me.FileType) Then Return Nothing
            ' Fills the cache for both branches, though only the Image branch uses the bytes.
            If imageData Is Nothing Then imageData = ImageDataRead()
            ' Exact, case-sensitive match: a type of "image" falls through to the icon branch.
            If Me.FileType = "Image" Then
                If imageData Is Nothing OrElse imageData.Length < 1 Then Return Nothing
                Using ms = New MemoryStream(imageData, 0, imageData.Length)
                    ms.Write(imageData, 0, imageData.Length)
                    ms.Seek(0, SeekOrigin.Begin)
                    ms.Position = 0
                    Dim bmp = New System.Windows.Media.Imaging.BitmapImage()
                    bmp.BeginInit()
                    ' OnLoad makes EndInit decode the whole stream at once, which is what lets the
                    ' Using block dispose the stream while the returned bitmap stays usable.
                    bmp.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                    bmp.StreamSource = ms
                    bmp.EndInit()
                    Return bmp
                End Using
            Else
                ' Other types show the application icon: the stored icon bytes are decoded to a
                ' System.Drawing bitmap, re-encoded as PNG and loaded into a WPF BitmapImage.
                Using ms = New MemoryStream()
                    ' FileTypeBitmap decodes a new Bitmap on each get, so this copy is disposed
                    ' here; a row without icon bytes yields Nothing.
                    Using ftBmp = Me.FileTypeBitmap
                        If ftBmp Is Nothing Then Return Nothing
                        ftBmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        ms.Position = 0
                        Dim bmp = New System.Windows.Media.Imaging.BitmapImage()
                        bmp.BeginInit()
                        bmp.StreamSource = ms
                        ' Set before EndInit as in the image branch, so decoding finishes while
                        ' both streams are still open.
                        bmp.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                        bmp.EndInit()
                        Return bmp
                    End Using
                End Using
            End If
        End Get
    End Property


#Region "Overrides / Private / Workers"

    ''' <summary>
    ''' Nothing beyond the row itself is deleted or saved; both hooks just report success.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Clears earlier errors and accepts every row, since no field checks are made.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        ClearErrors()
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Datei importieren aus zip oder rar
    ''' </summary>
    Public Function UpdateFileFromZip(oldkey As String, extractPath As String) As Boolean
        ' Looks in extractPath for the first file whose name begins with oldkey, ignoring case,
        ' and imports it with ImportFile. For example, oldkey "A1" matches both "a1.pdf" and
        ' "A10.txt", and whichever GetFiles lists first is taken. A blank key throws. A blank or
        ' absent folder, or no match, returns True with nothing imported.
        If String.IsNullOrWhiteSpace(oldkey) Then Throw New ArgumentNullException(NameOf(oldKey))
        If String.IsNullOrWhiteSpace(extractPath) Then Return True
        If Not Directory.Exists(extractPath) Then Return True
        Try
            Dim dirInfo As New DirectoryInfo(extractPath)
            Dim fileExists As Boolean = False
            Dim flinfo As FileInfo = Nothing
            For Each flinfo In dirInfo.GetFiles
                If flinfo.Name.StartsWith(oldkey, StringComparison.OrdinalIgnoreCase) Then
                    fileExists = True
                    Exit For
                End If
            Next
            ' When nothing matched, flinfo still holds the last file looked at, so the flag and
            ' not flinfo decides whether to import.
            If fileExists = True Then ImportFile(flinfo.FullName)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>Import the given file to basetable</summary>
    Public Function ImportFile(ByVal filePath As String) As Boolean
        ' The path must name an existing file; both checks throw before any data is touched.
        If String.IsNullOrWhiteSpace(filePath) Then Throw New ArgumentNullException(NameOf(filePath))
        If Not File.Exists(filePath) Then Throw New ArgumentException(NameOf(filePath))
        ' The bytes are written before the edit and clear the cached copy; inside the
        ' BeginEdit/EndEdit pair only the icon is replaced, while Name, FilePath and FileType keep
        ' their values.
        ImageDataWrite(File.ReadAllBytes(filePath))
        BeginEdit()
        FileTypeBitmap = GetFileTypeBitmap(filePath)
        EndEdit()
        Return True
    End Function

    ''' <summary>
    ''' Orders Nothing before any attachment, then compares the Ids as text. So Id 10 sorts before
    ''' Id 9, because "1" precedes "9".
    ''' </summary>
    Public Shared Function Compare(ByVal a As FileAttachment, ByVal b As FileAttachment) As Integer
        If a Is Nothing Then
            If b Is Nothing Then Return 0
            Return -1
        Else
            If b Is Nothing Then Return 1
        End If
        Return String.Compare(CStr(a.Id), CStr(b.Id))
    End Function

    ''' <summary>
    ''' Asks FindExecutable for the application associated with the file and turns that
    ''' application's icon into a bitmap whose black pixels become transparent. Returns Nothing when
    ''' no path comes back. The caller owns the returned bitmap, while the icon itself is disposed
    ''' once copied.
    ''' </summary>
    Public Shared Function GetFileTypeBitmap(filePath As String) As System.Drawing.Bitmap
        Dim appPath = Ixtelix.Utilities.APICalls.FindExecutable(filePath)
        If Not String.IsNullOrWhiteSpace(appPath) Then
            Using iIcon = System.Drawing.Icon.ExtractAssociatedIcon(appPath)
                If iIcon IsNot Nothing Then
                    Dim bmp = iIcon.ToBitmap()
                    bmp.MakeTransparent(System.Drawing.Color.Black)
                    Return bmp
                End If
            End Using
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Encodes a bitmap for storage in fst_filetypeicon; Nothing stays Nothing, so setting
    ''' FileTypeBitmap to Nothing clears the field.
    ''' </summary>
    Private Shared Function ConvertBitmap(bmp As System.Drawing.Bitmap) As Byte()
        If bmp Is Nothing Then
            Return Nothing
        Else
            Return ImageToBytes(bmp)
        End If
    End Function

    ''' <summary>
    ''' Decodes stored icon bytes, treating both Nothing and a zero-length array as no icon; each
    ''' call returns a new Bitmap.
    ''' </summary>
    Private Shared Function ConvertBitmap(bytes As Byte()) As System.Drawing.Bitmap
        If bytes Is Nothing Then
            Return Nothing
        ElseIf bytes.Length <= 0 Then
            Return Nothing
        Else
            Return DirectCast(BytesToImage(bytes), System.Drawing.Bitmap)
        End If
    End Function

    ''' <summary>
    ''' ImageConverter writes the image into a byte array, and BytesToImage below reverses the step
    ''' for the FileTypeBitmap getter.
    ''' </summary>
    Private Shared Function ImageToBytes(ByVal img As System.Drawing.Image) As Byte()
        Dim converter As New System.Drawing.ImageConverter
        Return CType(converter.ConvertTo(img, GetType(Byte())), Byte())
    End Function

    Private Shared Function BytesToImage(ByVal byteArray As Byte()) As System.Drawing.Image
        Dim converter As New System.Drawing.ImageConverter
        Return CType(converter.ConvertFrom(byteArray), System.Drawing.Image)
    End Function

#Region " IComparable "

    ''' <summary>
    ''' Delegates to Compare, so sorting a list of attachments orders them by Id as text.
    ''' </summary>
    Public Function CompareTo(ByVal other As FileAttachment) As Integer Implements IComparable(Of FileAttachment).CompareTo
        Return FileAttachment.Compare(Me, other)
    End Function

#End Region

#Region " --- Properties --- "


    ''' <summary>
    ''' Each label_/descr_ pair feeds the DisplayName and Description attributes of the property
    ''' below it; the description names the table field.
    ''' </summary>
    Private Const label_key = "Key"
    Private Const descr_key = "Feld: fst_key"

    ''' <summary>Key</summary>
    <DisplayName(label_key)>
    <Description(descr_key)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_key", Usage:=Usage.Default, MaxLength:=50)>
    <Editable(True)>
    <Browsable(True)>
    Public ReadOnly Property Key As String Implements IFileAttachment.Key
        Get
            ' Key has no setter in this class; an unset value reads as an empty string.
            Return GetRowValue(Of String)(NameOf(Key), "")
        End Get
    End Property

    Private Const label_id = "ID"
    Private Const descr_id = "Feld: fst_id"

    ''' <summary>ID</summary>
    <DisplayName(label_id)>
    <Description(descr_id)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_id", Usage:=Usage.Default, IsPrimaryKey:=True, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    Public ReadOnly Property Id As Integer Implements IFileAttachment.Id
        Get
            ' Primary key with 0 as the fallback, a value that FileStorage.ItemById refuses to
            ' search for.
            Return GetRowValue(Of Integer)(NameOf(Id), 0)
        End Get
    End Property

    Private Const label_assetId = "Anlagennummer"
    Private Const descr_assetId = "Feld: fst_anlId"

    ''' <summary>Anlagennummer</summary>
    <DisplayName(label_assetId)>
    <Description(descr_assetId)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_anlId", Usage:=Usage.Default)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AssetId As Integer Implements IFileAttachment.AssetId
        Get
            ' Asset number the attachment belongs to; FileStorage.GetFilesByAssetId filters on
            ' this property.
            Return GetRowValue(Of Integer)(NameOf(AssetId), 0)
        End Get
        Set(value As Integer)
            SetRowValue(Of Integer)(NameOf(AssetId), value)
        End Set
    End Property

    Private Const label_title = "Title"
    Private Const descr_title = "Feld: fst_title. Titel / Beschriftung"

    ''' <summary>Title; Titel / Beschriftung</summary>
    <DisplayName(label_title)>
    <Description(descr_title)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_title", Usage:=Usage.Default, MaxLength:=50)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Title As String Implements IFileAttachment.Title
        Get
            Return GetRowValue(Of String)(NameOf(Title), "")
        End Get
        Set(value As String)
            SetRowValue(Of String)(NameOf(Title), value)
        End Set
    End Property

    Private Const label_descr = "Description"
    Private Const descr_descr = "Feld: fst_desc. Kommentar / Bemerkung"

    ''' <summary>Kommentar / Bemerkung</summary>
    <DisplayName(label_descr)>
    <Description(descr_descr)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_desc", Usage:=Usage.Default, MaxLength:=1000)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Description As String Implements IFileAttachment.Description
        Get
            Return GetRowValue(Of String)(NameOf(Description), "")
        End Get
        Set(value As String)
            SetRowValue(Of String)(NameOf(Description), value)
        End Set
    End Property

    Private Const label_name = "FileName"
    Private Const descr_name = "Feld: fst_filename"

    ''' <summary>Name der zugeordneten Datei</summary>
    <DisplayName(label_name)>
    <Description(descr_name)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_filename", Usage:=Usage.Default, MaxLength:=255)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Name As String Implements IFileAttachment.Name
        Get
            ' File name: ExportFileData takes only its extension, and FileStorage.ItemByName
            ' matches it case-sensitively.
            Return GetRowValue(Of String)(NameOf(Name), "")
        End Get
        Set(value As String)
            SetRowValue(Of String)(NameOf(Name), value)
        End Set
    End Property

    Private Const label_filePath = "FilePath"
    Private Const descr_filePath = "Feld: fst_filepath"

    ''' <summary>Ursprünglicher oder letzter bekannter Pfad der zugeordneten Datei.</summary>
    <DisplayName(label_filePath)>
    <Description(descr_filePath)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_filepath", Usage:=Usage.Default, MaxLength:=255)>
    <Editable(True)>
    <Browsable(True)>
    Public Property FilePath As String Implements IFileAttachment.FilePath
        Get
            Return GetRowValue(Of String)(NameOf(FilePath), "")
        End Get
        Set(value As String)
            SetRowValue(Of String)(NameOf(FilePath), value)
        End Set
    End Property

    Private Const label_fileType = "Dateityp"
    Private Const descr_fileType = "Feld: fst_filetype"

    ''' <summary>Dateityp des zugeordneten Anhangs</summary>
    <DisplayName(label_fileType)>
    <Description(descr_fileType)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_filetype", Usage:=Usage.Default, MaxLength:=10)>
    <Editable(True)>
    <Browsable(True)>
    Public Property FileType As String Implements IFileAttachment.FileType
        Get
            ' Short type tag of at most 10 characters. The value "Image" makes ImagePreview decode
            ' the stored bytes, and any other value shows the icon.
            Return GetRowValue(Of String)(NameOf(FileType), "")
        End Get
        Set(value As String)
            SetRowValue(Of String)(NameOf(FileType), value)
        End Set
    End Property

    Private Const label_fileTypeBmp = "AppIcon"
    Private Const descr_fileTypeBmp = "Feld: fst_filetypeicon. Icon der zugeordneten Anwendung"

    ''' <summary>Binary(-1)ImageRef, Icon der zugeordneten Anwendung</summary>
    <DisplayName(label_fileTypeBmp)>
    <Description(descr_fileTypeBmp)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_filetypeicon", Usage:=Usage.Default, MaxLength:=-1)>
    <Editable(True)>
    <Browsable(True)>
    Public Property FileTypeBitmap As System.Drawing.Bitmap Implements IFileAttachment.FileTypeBitmap
        Get
            ' The icon lives as bytes in the row. Each get decodes a new Bitmap that the caller
            ' should dispose, and each set re-encodes the given bitmap.
            Return ConvertBitmap(GetRowValue(Of Byte())(NameOf(FileTypeBitmap), Nothing))
        End Get
        Set(value As System.Drawing.Bitmap)
            SetRowValue(Of Byte())(NameOf(FileTypeBitmap), ConvertBitmap(value))
        End Set
    End Property

    ''' <summary>
    ''' Nicht zur Anzeige geeignet. Sollte erst beim Speichern
    ''' einer Datei eingelesen werden.
    ''' </summary>
    Public Function ImageDataRead() As Byte()
        ' Fetches the bytes straight from fst_imagedata on every call; the caching lives in
        ' HasBinData and ImagePreview.
        Return ReadBinaryData("fst_imagedata")
    End Function

    Public Function ImageDataWrite(binData() As Byte) As Boolean
        ' The copy that HasBinData and ImagePreview keep is dropped, so they read the new data.
        imageData = Nothing
        Return WriteBinaryData("fst_imagedata", binData)
    End Function

    Private Const label_addedon = "Hinzugefügt am"
    Private Const descr_addedon = "Feld: fst_addedon"

    ''' <summary>Hinzugefügt am (Eingabe oder "date/time" der Anlage)</summary>
    <DisplayName(label_addedon)>
    <Description(descr_addedon)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_addedon", Usage:=Usage.Default)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AddedOn As Date Implements IFileAttachment.AddedOn
        Get
            ' An unset date reads as 1 January 1900, so it cannot be told apart from a stored
            ' 1900-01-01.
            Return GetRowValue(Of Date)(NameOf(AddedOn), New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            SetRowValue(Of Date)(NameOf(AddedOn), value)
        End Set
    End Property

    Private Const label_custDate = "CustomDate"
    Private Const descr_custDate = "Feld: fst_customdate"

    ''' <summary>Optional. Benutzerdefiniertes Datum</summary>
    <DisplayName(label_custDate)>
    <Description(descr_custDate)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_customdate", Usage:=Usage.Default)>
    <Editable(True)>
    <Browsable(True)>
    Public Property CustomDate As Date Implements IFileAttachment.CustomDate
        Get
            Return GetRowValue(Of Date)(NameOf(CustomDate), New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            SetRowValue(Of Date)(NameOf(CustomDate), value)
        End Set
    End Property

    Private Const label_storedInDatabase = "StoredInDatabase"
    Private Const descr_storedInDatabase = "Feld: fst_StoredInDatabase. 1 (True), wenn der Anhang in der Datenbank gespeichert ist, sonst 0 (False)."

    ''' <summary>1 (True), wenn der Anhang in der Datenbank gespeichert ist, sonst 0 (False)</summary>
    <DisplayName(label_storedInDatabase)>
    <Description(descr_storedInDatabase)>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="fst_StoredInDatabase", Usage:=Usage.Default)>
    <Editable(True)>
    <Browsable(True)>
    Public Property StoredInDatabase As Integer Implements IFileAttachment.StoredInDatabase
        Get
            ' Falls back to 1, so a row without a value counts as stored in the database.
            Return GetRowValue(Of Integer)(NameOf(StoredInDatabase), 1)
        End Get
        Set(value As Integer)
            SetRowValue(Of Integer)(NameOf(StoredInDatabase), value)
        End Set
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application _
                            Implements IFileAttachment.Application
        Get
            ' Same object as Manager, which the Obsolete attribute points callers to.
            Return MyBase.Manager
        End Get
    End Property

    <Browsable(True)>
    <[ReadOnly](True)>
    Public ReadOnly Property Myself As FileAttachment
        Get
            ' Exposes the row itself as a browsable, read-only property.
            Return Me
        End Get
    End Property


#End Region

End Class

#End Region

#Region " Trigger Class FileStorage : Collection(Of FileAttachment) "

''' <summary>
''' Collection of FileAttachment rows from the same FileStorage table, offering lookups by Id, name
''' and type, per-asset subsets and file export.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IFileStorage))>
<Guid("2C01E168-A304-49B8-B1FB-60B6414B1C7A")>
<DisplayName("Dateiablage")>
<Description("Tabelle: FileStorage. Speichert Anhänge und/oder Bemerkungen.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="FileStorage", DataTableName:="FileStorage", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class FileStorage : Inherits Table(Of FileAttachment, Application) : Implements IFileStorage

    ''' <summary>
    ''' Public constructor that wraps an existing list of attachments under the given manager.
    ''' </summary>
    Public Sub New(ByVal app As Application, ByVal list As IEnumerable(Of FileAttachment))
        MyBase.New(app, list)
    End Sub

    Public ReadOnly Property ItemById(ByVal id As Integer) As FileAttachment Implements IFileStorage.ItemById
        Get
            Return FindById(id)
        End Get
    End Property

    Public ReadOnly Property ItemByName(ByVal name As String) As FileAttachment Implements IFileStorage.ItemByName
        Get
            Return FindByName(name)
        End Get
    End Property

    Public ReadOnly Property ItemByFileType(ByVal fileType As String) As FileAttachment Implements IFileStorage.ItemByFileType
        Get
            Return FindByType(fileType)
        End Get
    End Property

    Private Function FindById(ByVal id As Integer) As FileAttachment
        ' 0 is the Id fallback of an unset row, so it is never searched for.
        If id = 0 Then Return Nothing
        ' Linear scan in which the first row with the Id wins.
        For Each file In Me
            If file.Id = id Then Return file
        Next
        Return Nothing
    End Function

    Private Function FindByName(ByVal name As String) As FileAttachment
        If name Is Nothing Then Return Nothing
        ' Empty names return Nothing, so rows whose Name reads as an empty string cannot be found
        ' this way.
        If String.IsNullOrEmpty(name) Then Return Nothing
        For Each file In Me
            ' Ordinal match, so "Plan.pdf" does not find "plan.pdf".
            If String.Equals(file.Name, name, StringComparison.Ordinal) Then Return file
        Next
        Return Nothing
    End Function

    Private Function FindByType(ByVal fileType As String) As FileAttachment
        If fileType Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(fileType) Then Return Nothing
        For Each file In Me
            ' Case-insensitive, unlike FindByName, and returns only the first row of that type:
            ' "image" finds the first row typed "Image".
            If String.Equals(file.FileType, fileType, StringComparison.OrdinalIgnoreCase) Then Return file
        Next
        Return Nothing
    End Function

    Public Function GetFilesByAssetId(ByVal assetId As Integer) As FileStorage
        ' Non-positive asset numbers give Nothing rather than an empty collection.
        If assetId <= 0 Then Return Nothing
        ' Builds a new table through the filter constructor rather than from this collection's
        ' rows; assetId 42 gives the filter "AssetId = 42".
        Return New FileStorage(MyBase.Manager, "AssetId = " & assetId.ToString)
    End Function

    ''' <summary>
    ''' Exports the image data to the specified destination folder.
    ''' </summary>
    ''' <param name="destinationDir">Destination folder</param>
    ''' <returns>
    ''' Returns the path of the exported file for each valid file. Between several
    ''' paths the character ; is inserted.
    ''' </returns>
    Public Function ExportFileData(ByVal destinationDir As String) As String

        Dim flnames As String = ""

        ' An empty collection returns "" before the folder is created.
        If Me.Count <= 0 Then Return flnames

        If Not Directory.Exists(destinationDir) Then
            Directory.CreateDirectory(destinationDir)
        End If

        For Each fl In Me

            Dim imgdata = fl.ImageDataRead()
            ' Rows without stored bytes are skipped and leave no entry in the result.
            If imgdata Is Nothing OrElse imgdata.Length = 0 Then Continue For
            ' The file is named after Key plus the extension of Name, so Key "A1" and Name
            ' "plan.pdf" give "A1.pdf". Two rows with the same Key and extension write to the same
            ' path, and the later row wins.
            Dim filename = fl.Key
            filename += IO.Path.GetExtension(fl.Name)

            Dim path = IO.Path.Combine(destinationDir, filename)
            ' OpenOrCreate does not truncate, so without this delete a shorter export would keep
            ' the tail of an older, longer file. File.Delete does nothing when the file is absent.
            File.Delete(path)
            Using fs = New FileStream(path, FileMode.OpenOrCreate, FileAccess.Write)
                fs.Write(imgdata, 0, imgdata.Length)
                fs.Flush()
                fs.Close()
            End Using

            ' The separator goes only between paths, so exports A1.pdf and B2.jpg give
            ' "dir\A1.pdf;dir\B2.jpg".
            If Not String.IsNullOrWhiteSpace(flnames) Then flnames += ";"
            flnames += path
        Next

        Return flnames

    End Function

#Region " Table<FileAttachment> - Konstruktoren "

    ''' <summary>
    ''' These Friend constructors pass the manager and the load flag, filter, sort or list source
    ''' straight to the Table base. The filter forms pass Nothing as the object array and "" when no
    ''' sort is given.
    ''' </summary>
    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Application,
                   ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(ByVal manager As Application,
                   ByVal filterExpression As String,
                   ByVal sort As String)
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Application,
                   ByVal filterExpression As String)
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, "")
    End Sub

    Friend Sub New(ByVal manager As Application,
                   ByVal getList As Func(Of IEnumerable(Of FileAttachment)),
                   ByVal sort As String,
                   ByVal sourceList As FileStorage)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Application,
                   ByVal getList As Func(Of IEnumerable(Of FileAttachment)),
                   ByVal sourceList As FileStorage)
        MyBase.New(manager, getList, "", sourceList)
    End Sub
#End Region

    ''' <summary>
    ''' The private IFileStorage members forward to the base Table, so COM clients get the same list
    ''' behaviour.
    ''' </summary>
    Private ReadOnly Property IFileStorage_Item(ByVal index As Integer) As FileAttachment Implements IFileStorage.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property IFileStorage_Count As Integer Implements IFileStorage.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application _
                            Implements IFileStorage.Application
        Get
            Return MyBase.Manager
        End Get
    End Property

    Private Sub IFileStorage_Add(ByVal fileAttachment As FileAttachment) Implements IFileStorage.Add
        MyBase.Add(fileAttachment)
    End Sub

    Private Sub IFileStorage_Remove(ByVal fileAttachment As FileAttachment) Implements IFileStorage.Remove
        MyBase.Remove(fileAttachment)
    End Sub

    ''' <summary>
    ''' Linear scan by Id using Object.Equals on the boxed values; an empty collection returns
    ''' Nothing at once.
    ''' </summary>
    Public Shadows Function ItemByPk(id As Integer) As FileAttachment Implements IFileStorage.ItemByPk
        If MyBase.Count <= 0 Then Return Nothing
        Return (From itm In Me Where Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    ''' <summary>
    ''' Matches on Id as well, the same test as ItemByPk.
    ''' </summary>
    Public Shadows Function ItemByUk(id As Integer) As FileAttachment Implements IFileStorage.ItemByUk
        If MyBase.Count <= 0 Then Return Nothing
        Return (From itm In Me Where Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    Private Sub IFileStorage_Requery() Implements IFileStorage.Requery
        MyBase.Requery()
    End Sub

    Private Function IFileStorage_Save() As Boolean Implements IFileStorage.Save
        ' Save through the interface always passes False to the base Save.
        Return MyBase.Save(False)
    End Function

    Private Function IFileStorage_GetEnumerator() As IEnumerator Implements IFileStorage.GetEnumerator
        Return MyBase.GetEnumerator
    End Function

End Class

#End Region
