Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' The attachments of an asset (009.1, 004.1) through the Api's FileStorage as the attachment panel
''' drives it. The panel itself is WPF and does not run here; its calls into the Api do. On Mono an
''' attachment's values are set before it joins a list: the list's change events read every
''' property, and ImagePreview is a WPF type.
''' </summary>
Public Class AttachmentTests

    ''' <summary>The panel's Add: an entry of the asset with a blank type and both dates now.</summary>
    Private Shared Function AddEntry(app As Application, assetId As Integer, Optional fileType As String = "") As FileAttachment
        Dim added = Now
        Dim entry As New FileAttachment With {.AssetId = assetId, .FileType = fileType, .AddedOn = added, .CustomDate = added, .Title = "Entry"}
        app.FileStorage.Add(entry)
        Return entry
    End Function

    <Fact>
    Public Sub AnAddedEntryIsSavedAndListedForItsAsset()
        Dim app = StartApiWithClient()
        Dim blank = AddEntry(app, 7), pdf = AddEntry(app, 7, ".pdf"), other = AddEntry(app, 8)
        Assert.True(app.FileStorage.HasChanges)
        Assert.True(app.FileStorage.Save(False))
        Assert.False(app.FileStorage.HasChanges)
        ' The panel's list: the asset's entries with a type first, blank types last.
        Dim files = app.FileStorage.GetFilesByAssetId(7)
        Dim list As New FileStorage(app, files.Where(Function(f) f.FileType <> "").OrderBy(Function(f) f.FileType).Concat(files.Where(Function(f) f.FileType = "")))
        Assert.Equal({pdf.Id, blank.Id}, list.Select(Function(f) f.Id))
        Assert.Equal(".pdf", list.ItemById(pdf.Id).FileType)
        Assert.Null(list.ItemById(other.Id))
        Assert.Null(app.FileStorage.GetFilesByAssetId(0))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TitleDateAndDescriptionAreSavedAndReloaded()
        Dim app = StartApiWithClient()
        app.FileStorage.Add(New FileAttachment With {.AssetId = 7, .Title = "Invoice", .CustomDate = #3/15/2024#, .Description = "Bought in March"})
        Assert.True(app.FileStorage.Save(False))
        app.FileStorage.Requery()
        Dim entry = app.FileStorage.GetFilesByAssetId(7).Single()
        Assert.Equal("Invoice", entry.Title)
        Assert.Equal(#3/15/2024#, entry.CustomDate)
        Assert.Equal("Bought in March", entry.Description)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AnUnsavedEntryIsDiscardedWhenTheAssetChanges()
        Dim app = StartApiWithClient()
        Dim entry = AddEntry(app, 7)
        Assert.False(entry.HasBinData)
        ' The panel cancels the storage's changes when the asset changes without a save.
        app.FileStorage.Cancel()
        Assert.False(app.FileStorage.HasChanges)
        Assert.Empty(app.FileStorage)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AnAttachedFileIsStoredReadBackAndRemoved()
        Dim app = StartApiWithClient()
        Dim entry = AddEntry(app, 7)
        Dim data = Enumerable.Range(0, 70000).Select(Function(i) CByte(i Mod 251)).ToArray()
        ' A new entry has no row yet: the panel saves it before the file data is written.
        Assert.False(entry.ImageDataWrite(data))
        If entry.HasChanges Then entry.Save(False)
        Assert.True(entry.ImageDataWrite(data))
        app.FileStorage.Requery()
        entry = app.FileStorage.Single()
        Assert.True(entry.HasBinData)
        Assert.Equal(data, entry.ImageDataRead())
        ' Removing the attachment clears the file data and keeps the entry.
        Assert.True(entry.ImageDataWrite(Nothing))
        app.FileStorage.Requery()
        Assert.False(app.FileStorage.Single().HasBinData)
        Assert.Equal("Entry", app.FileStorage.Single().Title)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheSizeLimitIsTheClientsAttachmentMaxSize()
        Dim app = StartApiWithClient()
        ' The panel refuses a file of the limit (MiB) or more before it writes anything. It reads the
        ' limit per client, 10 without a setting.
        Dim limit = Function(clientId As Integer) app.AnlProperties.GetPropertyValue(Of String)("AttachmentMaxSize", "10", clientId)
        Assert.Equal("10", limit(app.SelectedClient.Id))
        app.AnlProperties.SetPropertyValue("AttachmentMaxSize", "2", app.SelectedClient.Id)
        Assert.True(app.AnlProperties.Save(False))
        app.AnlProperties.Requery()
        Assert.Equal("2", limit(app.SelectedClient.Id))
        Assert.Equal("10", limit(app.SelectedClient.Id + 1))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ADeletedEntryIsGoneAfterTheSave()
        Dim app = StartApiWithClient()
        Dim keep = AddEntry(app, 7), gone = AddEntry(app, 7)
        app.FileStorage.Save(False)
        app.FileStorage.Remove(app.FileStorage.ItemById(gone.Id))
        Assert.True(app.FileStorage.Save(False))
        app.FileStorage.Requery()
        Assert.Null(app.FileStorage.ItemById(gone.Id))
        Assert.Equal(keep.Id, app.FileStorage.GetFilesByAssetId(7).Single().Id)
        app.Dispose()
    End Sub

End Class
