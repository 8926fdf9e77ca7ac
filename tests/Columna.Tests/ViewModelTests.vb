Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.Api.UI
Imports Xunit

''' <summary>
''' The view models of 001's WPF windows, driven through their commands and properties as the
''' views bind them. Mono has no WPF runtime: a class with a WPF-typed field (the tree, asset-details
''' and window managers) does not load, and a method that names a WPF type does not run, so only the
''' node totals, the booking amounts and the locations' saving run here (see README).
''' </summary>
Public Class ViewModelTests

    ''' <summary>
    ''' Client 1 with the year 2024; groups Maschinen and Fahrzeuge, locations Halle A (sub location
    ''' Raum 1) and Halle B, org units Produktion and Verwaltung; Drehbank (red) and Fräse (green) in
    ''' Maschinen, the retired Lieferwagen (icon 25) in Fahrzeuge.
    ''' </summary>
    Private Shared Function Seed() As Application
        Dim app = StartApiWithYear()
        Dim root = app.SelectedClient.Key
        Dim g1 = NewNode(app.Groups, "Maschinen", root), g2 = NewNode(app.Groups, "Fahrzeuge", root)
        Dim l1 = NewNode(app.Locations, "Halle A", root)
        NewNode(app.Locations, "Halle B", root)
        NewNode(app.Locations, "Raum 1", l1.Key)
        NewNode(app.OrganizationalUnits, "Produktion", root)
        NewNode(app.OrganizationalUnits, "Verwaltung", root)
        NewAsset(app, "Drehbank", g1.Key, 3, 1000, 400)
        NewAsset(app, "Fräse", g1.Key, 7, 500, 250)
        NewAsset(app, "Lieferwagen", g2.Key, 25, 0, 0)
        Return app
    End Function

    ''' <summary>An asset with Fibu and Bebu values at 80 % and 60 % of the Anbu ones.</summary>
    Private Shared Function NewAsset(app As Application, name As String, grp As String, icon As Integer, initial As Double, residual As Double) As Asset
        Dim a = app.Assets.AddNew()
        a.Name = name
        a.GroupKey = grp
        a.IconIndex = icon
        a.AnbuInitialValue = initial : a.FibuInitialValue = initial * 0.8 : a.BebuInitialValue = initial * 0.6
        a.AnbuResidualValue = residual : a.FibuResidualValue = residual * 0.8 : a.BebuResidualValue = residual * 0.6
        Assert.True(app.Assets.Save())
        Return a
    End Function

    Private Shared Function Child(parent As ITreeNode, name As String) As ITreeNode
        parent.IsExpanded = True
        Return parent.Nodes.Single(Function(n) n.DisplayName = name)
    End Function

    ' The node window's totals of a group, and of the client over all its groups.
    <Fact>
    Public Sub NodeDetailsSumTheAssetsOfANode()
        Dim app = Seed()
        app.FilterHelper = New SearchAndFilterHelper(app)
        app.SelectedClient.TreeType = TreeType.Group
        Dim vm As New NodeDetailsViewModel(app)
        vm.SelNode = Child(app.SelectedClient, "Maschinen")
        Assert.Equal(2, vm.TotalAssets)
        Assert.Equal(1, vm.TotalDeprctAssets)
        Assert.Equal(1500, vm.InitialAnbu)
        Assert.Equal(650, vm.ResidualAnbu)
        Assert.Equal(650 / 1500, vm.RatioResidualInitialAnbu, 6)
        Assert.Equal(150, vm.ResidualNotOverDeprcKore, 6)
        Assert.Equal(0.8 / 0.6, vm.RatioResidualFibuKore, 6)
        vm.SelNode = app.SelectedClient
        Assert.Equal(3, vm.TotalAssets)
        Assert.Equal(1500, vm.InitialAnbu)
        app.Dispose()
    End Sub

    ' The booking window's amounts: Anbu is copied to Fibu and Kore, the residual-value
    ' command books one ledger down to zero, and the date defaults into the business year.
    <Fact>
    Public Sub TheResidualValueCommandBooksOneLedgerDownToZero()
        Dim app = Seed()
        Dim asset = app.Assets.FindByName("Drehbank")
        Dim vm As New BookingViewModel(app, asset)
        Assert.Equal(If(Date.Today > #12/31/2024#, #12/31/2024#, Date.Today), vm.NewBookingDate)
        Assert.Empty(vm.Bookings)
        vm.NewBookingAnbu = -100
        Assert.Equal(-100, vm.NewBookingFibu)
        Assert.Equal(-100, vm.NewBookingKore)
        vm.RestValueCommand.Execute(AccountingType.Fibu)
        Assert.Equal(-320, vm.NewBookingFibu)
        vm.RestValueCommand.Execute(AccountingType.Anbu)
        Assert.Equal(-400, vm.NewBookingAnbu)
        Assert.Equal(-100, vm.NewBookingKore)
        vm.CleanBookingFieldsCommand.Execute(Nothing)
        Assert.Equal(0, vm.NewBookingFibu)
        app.Dispose()
    End Sub

    ' A renamed location or org unit is saved when the selection moves on; an emptied name
    ' is given up.
    <Fact>
    Public Sub LocationsAndOrgUnitsAreSavedWhenTheSelectionMoves()
        Dim app = Seed()
        Dim vm As New LocsAndOrgUnitsViewModel(app)
        Assert.Equal("Halle A", vm.SelLocation.Name)
        Assert.Equal("Raum 1", vm.SelSubLocation.Name)
        vm.SelLocation.Name = "Halle C"
        vm.SelLocation = vm.Locations(1)
        vm.SelLocation.Name = " "
        vm.SelLocation = vm.Locations(0)
        vm.SelOrgUnit = vm.OrganizationalUnits(0)
        vm.SelOrgUnit.Name = "Fertigung"
        vm.SelOrgUnit = vm.OrganizationalUnits(1)
        app.Locations.Requery()
        app.OrganizationalUnits.Requery()
        Assert.NotNull(app.Locations.FindByName("Halle C"))
        Assert.NotNull(app.Locations.FindByName("Halle B"))
        Assert.NotNull(app.OrganizationalUnits.FindByName("Fertigung"))
        app.Dispose()
    End Sub

End Class
