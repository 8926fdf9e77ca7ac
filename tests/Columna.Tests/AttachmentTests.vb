Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' The attachments of an asset through the Api's FileStorage as the attachment panel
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
        Dim blank = AddEntry(app, 7), pdf = AddEntry(app, 7, ".pdf")
        AddEntry(app, 8)
        Assert.True(app.FileStorage.Save(False))
        ' The panel lists what the storage holds for its asset; it has no list without an asset.
        Assert.Equal({blank.Id, pdf.Id}, app.FileStorage.GetFilesByAssetId(7).Select(Function(f) f.Id).OrderBy(Function(id) id))
        Assert.Null(app.FileStorage.GetFilesByAssetId(0))
        app.Dispose()
    End Sub

End Class
