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
    ''' The shared tree of SeedTree with Anbu values, and Fibu and Bebu values at 80 % and 60 % of
    ''' them: Anhänger 1000 (residual 400) and O'Brien's Stapler 500 (residual 250).
    ''' </summary>
    Private Shared Function Seed() As Application
        Dim app = SeedTree()
        For Each v In {("Anhänger", 1000, 400), ("O'Brien's Stapler", 500, 250)}
            Dim a = app.Assets.FindByName(v.Item1)
            a.AnbuInitialValue = v.Item2 : a.FibuInitialValue = v.Item2 * 0.8 : a.BebuInitialValue = v.Item2 * 0.6
            a.AnbuResidualValue = v.Item3 : a.FibuResidualValue = v.Item3 * 0.8 : a.BebuResidualValue = v.Item3 * 0.6
        Next
        Assert.True(app.Assets.Save())
        Return app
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
        vm.SelNode = Child(app.SelectedClient, "Fahrzeuge")
        Assert.Equal(3, vm.TotalAssets)
        Assert.Equal(1, vm.TotalDeprctAssets)
        Assert.Equal(1500, vm.InitialAnbu)
        Assert.Equal(650, vm.ResidualAnbu)
        Assert.Equal(650 / 1500, vm.RatioResidualInitialAnbu, 6)
        Assert.Equal(150, vm.ResidualNotOverDeprcKore, 6)
        Assert.Equal(0.8 / 0.6, vm.RatioResidualFibuKore, 6)
        vm.SelNode = app.SelectedClient
        Assert.Equal(5, vm.TotalAssets)
        Assert.Equal(1500, vm.InitialAnbu)
        app.Dispose()
    End Sub

    ' The booking window's amounts: Anbu is copied to Fibu and Kore, the residual-value
    ' command books one ledger down to zero, and the date defaults into the business year.
    <Fact>
    Public Sub TheBookingAmountsFollowAnbuAndTheResidualValueCommand()
        Dim app = Seed()
        Dim asset = app.Assets.FindByName("Anhänger")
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
        ' Asked again while the amount already stands there, the next Anbu entry is copied still.
        vm.RestValueCommand.Execute(AccountingType.Anbu)
        vm.NewBookingAnbu = -50
        Assert.Equal(-50, vm.NewBookingKore)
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
