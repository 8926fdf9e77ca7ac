Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' The Api's data through Application on a Demo database of the test's own: collections,
''' settings, entity helpers, clients and years, the file store and the session helpers.
''' </summary>
Public Class ApiDataTests

    ''' <summary>
    ''' The test goes through the whole life of a group and an asset under it: create, rename,
    ''' delete, and saving and requerying after each change. With the group Id 3, for instance, the
    ''' expected key is 1_1_3.
    ''' </summary>
    <Fact>
    Public Sub CollectionsSaveAddsEditsAndDeletes()
        Dim app = StartApiWithYear()
        Dim grp = NewGroup(app, "Machines")
        ' Id and Key come from the database; the root view follows its source list.
        Assert.Equal($"1_1_{grp.Id}", grp.Key)
        Assert.Same(grp, app.RootGroups.Single())
        Dim asset = NewAsset(app, "Pump", grp.Key)
        ' Adding the asset under the group's key is enough to make the group report children; no
        ' save is needed for that.
        Assert.True(grp.HasChildren)
        asset.Name = "Press"
        Assert.True(app.Assets.Save(False))
        ' Requery reloads from the database, so the new name read back proves that Save wrote it.
        app.Assets.Requery()
        Assert.Equal("Press", app.Assets.Single().Name)
        ' A deletion is written by the next Save, and the deleted asset still updates its group.
        Assert.True(app.Assets.Single().Delete())
        Assert.True(app.Assets.Save(False))
        Assert.False(grp.HasChildren)
        Assert.True(grp.Delete())
        ' The group's deletion goes through the Groups collection's own Save, separate from the
        ' Assets save above.
        Assert.True(app.Groups.Save(False))
        app.Assets.Requery()
        app.Groups.Requery()
        Assert.Empty(app.Assets)
        Assert.Empty(app.RootGroups)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AColumnErrorBlocksTheSave()
        Dim app = StartApi()
        ' The new client is left without a name, so its Name column carries an error.
        Dim client = app.Clients.AddNew()
        ' Save returns False instead of throwing, and the message is kept on the row's Error.
        Assert.False(app.Clients.Save(False))
        Assert.Equal("Name is required.", client.Error)
        app.Clients.Requery()
        ' After a requery the list is empty, so the failed Save wrote nothing.
        Assert.Empty(app.Clients)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AScopeChangeReloadsForTheNewClient()
        Dim app = StartApiWithYear()
        NewGroup(app, "Of client 1")
        app.AddNewClient().ClientName = "Second"
        app.SaveClients()
        Dim groups = app.Groups
        ' Switching ClientNumber reloads the rows for the new client.
        app.ClientNumber = 2
        NewGroup(app, "Of client 2")
        ' The reload fills the same collection object, so a reference taken before the switch
        ' shows the new client's rows.
        Assert.Same(groups, app.Groups)
        Assert.Equal("Of client 2", app.Groups.Single().Name)
        app.ClientNumber = 1
        Assert.Equal("Of client 1", app.Groups.Single().Name)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsAreKeptPerClientAndYear()
        Dim app = StartApiWithYear()
        ' The last two arguments pick the scope; the two calls differ only in the first of them.
        app.AnlProperties.SetPropertyValue("Interval", 5, 1, 1)
        app.AnlProperties.SetPropertyValue("Interval", 7, 2, 1)
        Assert.True(app.AnlProperties.Save(False))
        app.AnlProperties.Requery()
        Assert.Equal(5, app.AnlProperties.GetPropertyValue("Interval", 0, 1, 1))
        Assert.Equal(7, app.AnlProperties.GetPropertyValue("Interval", 0, 2, 1))
        ' Changing the last scope number finds no stored value. The test expects 0, which is also
        ' the value given as the second argument.
        Assert.Equal(0, app.AnlProperties.GetPropertyValue("Interval", 0, 1, 2))
        ' The settings key joins the two scope numbers and the name, as the Key of the group does.
        Assert.Equal("1_1_Interval", app.AnlProperties.FindById("Interval", 1, 1).SKey)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub CopyingAnAssetSavesTheCopyInTheSameGroup()
        Dim app = StartApiWithYear()
        Dim grp = NewGroup(app, "Machines")
        Dim asset = NewAsset(app, "Pump", grp.Key)
        asset.SerialNumber = "S-1"
        app.Assets.Save(False)
        ' Copy writes the copy by itself, since no Save follows and the requery still finds it.
        Dim copy = asset.Copy()
        app.Assets.Requery()
        Dim saved = app.Assets.FindByKey(copy.Key)
        Assert.NotEqual(asset.Key, copy.Key)
        ' The copy's name gets the suffix " (Copy)", while the other fields and the parent group
        ' are carried over.
        Assert.Equal("Pump (Copy)", saved.Name)
        Assert.Equal("S-1", saved.SerialNumber)
        Assert.Equal(grp.Key, saved.ParentGroupKey)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub EntityHelpersFindTheirRows()
        Dim app = StartApiWithYear()
        Dim asset = NewAsset(app, "Pump", NewGroup(app, "Machines").Key)
        Dim booking = app.Bookings.AddNew()
        booking.AssetKey = asset.Key
        booking.EventType = BookingEventType.Fibu
        booking.EventExecutedNr = 1
        app.Bookings.Save(False)
        ' A Fibu booking of executed number 1 for the asset counts as a depreciation.
        Assert.True(app.OpenInvoices.HasDepreciation(asset.Key))
        Assert.False(app.OpenInvoices.HasDepreciation("1_0_999"))
        Assert.Equal(1, app.SelectedClient.BusinessYears.FinByDate(#6/1/2024#).Id)
        ' The year made at start covers 6/1/2024 but not 6/1/2025, so a date outside every year
        ' gives Nothing.
        Assert.Null(app.SelectedClient.BusinessYears.FinByDate(#6/1/2025#))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ClientsAndYearsComeThroughTheCommonManager()
        Dim app = StartApi(0, 0)
        Dim client = app.AddNewClient()
        client.ClientName = "Acme"
        Assert.True(app.SaveClients())
        ' The client must be saved before it is selected, and the same holds below for the year.
        app.SetClient(client.ClientId)
        Dim year = app.AddNewBusinessYear()
        year.YearBeginning = #7/1/2024#
        year.YearEnding = #6/30/2025#
        Assert.True(app.SaveBusinessYears())
        app.SetBusinessYear(year.YearId)
        Assert.Equal("Acme", app.CurrentClient.ClientName)
        Assert.Equal(#6/30/2025#, app.CurrentBusinessYear.YearEnding)
        Assert.Single(app.BusinessYearsSrc)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ANewYearTakesItsBookingGroupsFromTheProfile()
        Dim app = StartApiWithYear()
        Dim grp = app.BookingGroups.AddNew()
        grp.Number = 10
        grp.Name = "Zugang"
        app.BookingGroups.Save(False)
        ' The group saved above is put in the profile before the new year exists, so the copy
        ' further down has a source.
        Assert.True(app.CreateBookingGroupTable())
        Dim y = app.AddNewBusinessYear()
        y.YearBeginning = #1/1/2025#
        y.YearEnding = #12/31/2025#
        app.SaveBusinessYears()
        app.BusinessYearNr = y.YearId
        ' A freshly selected year starts with no booking groups.
        Assert.Empty(app.BookingGroups)
        Assert.True(app.CreateNewBussinesYearTable())
        app.BookingGroups.Requery()
        ' ItemByUk finds the group by the Number given to it above.
        Assert.Equal("Zugang", app.BookingGroups.ItemByUk(10).Name)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub DeleteRefDataDeletesTheRowsOfOneClient()
        Dim app = StartApiWithYear()
        NewGroup(app, "Of client 1")
        app.AddNewClient().ClientName = "Second"
        app.SaveClients()
        app.ClientNumber = 2
        NewGroup(app, "Of client 2")
        ' Only client 2's rows are deleted, and client 2 is the one selected at this point.
        Assert.True(app.DeleteRefData("astr_man", 2))
        app.Groups.Requery()
        Assert.Empty(app.Groups)
        app.ClientNumber = 1
        ' Switching back shows that client 1's group survived.
        Assert.Single(app.Groups)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheFileStoreIsExportedAndImportedByKey()
        Dim app = StartApiWithYear()
        Dim dir = NewTempDir()
        Dim src = IO.Path.Combine(dir, "plan.txt")
        IO.File.WriteAllText(src, "first")
        ' The attachment is filled before it joins the list: on Mono the list's change events
        ' fail on FileAttachment's WPF-typed ImagePreview (no WPF runtime here).
        Dim file As New FileAttachment With {.Name = "plan.txt"}
        app.FileStorage.Add(file)
        ' Saving first gives the attachment the Id that the export name below is built from.
        app.FileStorage.Save(False)
        Assert.True(file.ImportFile(src))
        Dim exported = IO.Path.Combine(dir, "out", $"1_1_{file.Id}.txt")
        ' With a single attachment, the returned path is that attachment's exported file.
        Assert.Equal(exported, app.ExportAllFileStoreData(IO.Path.Combine(dir, "out")))
        Assert.Equal("first", IO.File.ReadAllText(exported))
        IO.File.WriteAllText(exported, "second")
        ' The import matches the file to the attachment by the Id in its name and replaces the
        ' stored data.
        Assert.True(app.ImportAllFileStoreData(IO.Path.Combine(dir, "out")))
        Assert.Equal("second", Text.Encoding.UTF8.GetString(file.ImageDataRead()))
        ' A file of branch 2 is looked up there, so it doesn't reach branch 1's attachment of that id.
        IO.File.WriteAllText(IO.Path.Combine(dir, "out", $"2_1_{file.Id}.txt"), "branch 2")
        Assert.True(app.ImportAllFileStoreData(IO.Path.Combine(dir, "out")))
        Assert.Equal("second", Text.Encoding.UTF8.GetString(file.ImageDataRead()))
        ' A file exported under an old key goes into the given attachment of a client and year.
        IO.File.WriteAllText(exported, "third")
        ' The arguments give the old key, the folder, then the client, year and Id of the
        ' attachment to fill.
        Assert.True(app.ImportFileStoreData($"1_1_{file.Id}", IO.Path.Combine(dir, "out"), 1, 1, file.Id))
        Assert.Equal("third", Text.Encoding.UTF8.GetString(app.FileStorage.ItemById(file.Id).ImageDataRead()))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheFileStoreImportReadsBranchClientAndIdFromTheName()
        Dim app = StartApiWithYear()
        Dim dir = NewTempDir()
        ' Names with fewer than three parts and ids that are not stored are skipped. The
        ' selected client stays selected after files of other clients, and after a bad name.
        IO.File.WriteAllText(IO.Path.Combine(dir, "notes.txt"), "x")
        IO.File.WriteAllText(IO.Path.Combine(dir, "1_1_99.txt"), "x")
        IO.File.WriteAllText(IO.Path.Combine(dir, "1_2_99.txt"), "x")
        ' Neither the unnamed file nor the unknown Id 99 makes the import fail; both are skipped
        ' and it still returns True.
        Assert.True(app.ImportAllFileStoreData(dir))
        Assert.Equal(1, app.ClientNumber)
        IO.File.WriteAllText(IO.Path.Combine(dir, "2_0_5.txt"), "x")
        ' A name whose middle part is 0 makes the import throw instead of skipping the file.
        Assert.Throws(Of InvalidOperationException)(Function() app.ImportAllFileStoreData(dir))
        Assert.Equal(1, app.ClientNumber)
        ' Each test disposes its own Api at the end.
        app.Dispose()
    End Sub

End Class
