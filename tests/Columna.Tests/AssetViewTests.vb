Imports System.Reflection
Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.Api.UI
Imports Xunit

''' <summary>
''' The asset views of the UI part: the asset tree with its legend and search, an asset's
''' data, a group's details, the history bookings and the plans of an asset, each through its
''' control on rows made through the Api's collections. Numbered messages are answered Yes and
''' noted.
''' </summary>
Public Class AssetViewTests
    Inherits UiTestBase

    Private ReadOnly _machines, _lathes As Group
    Private ReadOnly _mill As Asset
    ''' <summary>
    ''' The fields are kept in creation order, which is the order in which they are expected in the
    ''' asset and group views.
    ''' </summary>
    Private ReadOnly _fields As New List(Of CustomField)

    ''' <summary>
    ''' Groups Maschinen (sub group Drehbänke, inventory fields Prüfdatum, Leistung kW and
    ''' Hersteller) and Fahrzeuge; assets Drehbank X, Fräse Y (with depreciation plans, bookings and
    ''' history bookings), Lieferwagen (retired) and Stapler (notification plan only).
    ''' </summary>
    Public Sub New()
        _machines = NewGroup(_app, "Maschinen")
        Dim vehicles = NewGroup(_app, "Fahrzeuge")
        _lathes = NewNode(_app.Groups, "Drehbänke", _machines.Key)
        For Each t In {CustomFieldType.cftDate, CustomFieldType.cftInteger, CustomFieldType.cftString}
            Dim f = _app.CustomFields.AddNew()
            ' The name array is indexed by the enum's value, so the loop gives Prüfdatum, Leistung
            ' kW and Hersteller in that order, with the date, integer and string types.
            f.Name = {"", "Hersteller", "Leistung kW", "", "Prüfdatum"}(t)
            f.Type = t
            f.ParentKey = _machines.Key
            ' _fields.Count is read before Add, so the order indexes are 100, 200 and 300.
            f.OrderIndex = 100 * (_fields.Count + 1)
            f.InputLength = 30
            ' This upper limit of 1000 is what refuses the 5000 typed in the asset window test.
            f.InputUpperLimit = 1000
            _fields.Add(f)
        Next
        Assert.True(_app.CustomFields.Save())
        ' Each tuple holds the name, group key, sub group key and inventory number, plus a number
        ' used as the icon index and, times 1000, as the price: 3000, 7000, 25000 and 21000.
        For Each v In {("Drehbank X", _machines.Key, _lathes.Key, "INV-003", 3), ("Fräse Y", _machines.Key, "", "INV-001", 7),
                       ("Lieferwagen", vehicles.Key, "", "INV-002", 25), ("Stapler", vehicles.Key, "", "INV-004", 21)}
            NewAsset(_app, v.Item1, v.Item2, Sub(a)
                                                 a.SubGroupKey = v.Item3
                                                 a.InventoryNumber = v.Item4
                                                 a.PurchasePrice = 1000 * v.Item5
                                                 a.IconIndex = v.Item5
                                             End Sub)
        Next
        _mill = _app.Assets.FindByName("Fräse Y")
        Dim maker = _app.CustomFieldValues.AddNew()
        maker.AttachmentId = _mill.Id
        ' _fields(2) is Hersteller, the string field, so the value goes into InputValueString and
        ' shows in the third grid row.
        maker.CustomFieldId = _fields(2).Id
        maker.InputValueString = "Maho"
        Assert.True(_app.CustomFieldValues.Save())
        ' Of these five bookings, only the three Fibu ones are expected in the asset window's
        ' booking grid; the Kore and Anbu ones are left out.
        NewBooking(BookingEventType.Fibu, 0, 1400, "Abschreibung 2023")
        NewBooking(BookingEventType.Fibu, BookingType.Wertveränderung, 500, "Aufwertung")
        NewBooking(BookingEventType.Kore, 0, 900, "Kalk. Abschreibung")
        ' Storing the keys on the asset links these two bookings as its Anbu and Fibu history
        ' bookings; the history form test reads them back through these keys.
        _mill.AnbuHistKey = NewBooking(BookingEventType.Anbu, 1, 700, "Vor Übernahme Anbu").Key
        _mill.FibuHistKey = NewBooking(BookingEventType.Fibu, 1, 650, "Vor Übernahme Fibu").Key
        Assert.True(_app.Assets.Save())
        ' There is one active plan per type, each with value 1000; only the Fibu one passes the
        ' plan control's "F" filter.
        For Each t In {BookingEventType.Fibu, BookingEventType.Anbu, BookingEventType.Message}
            Dim p = _app.DepreciationPlans.AddNew()
            p.AssetId = _mill.Id
            p.Type = t
            p.Text = "Plan " & t.ToString()
            p.State = DepreciationPlanState.active
            p.DepreciationValue = 1000
        Next
        Assert.True(_app.DepreciationPlans.Save())
    End Sub

    <Fact>
    Public Sub TheTreeShowsGroupsAssetsAndTheirLegendAndClosesTheWindowsItOpened()
        Using frm As New FormAssetsTree
            frm.ControlAssetsTree1.App = _app
            frm.Show()
            Dim tree = frm.ControlAssetsTree1, view = Find(Of System.Windows.Forms.TreeView)(frm, "TreeView1")
            Dim text = Function(nodes As TreeNodeCollection) String.Join(", ", nodes.Cast(Of System.Windows.Forms.TreeNode).Select(Function(n) n.Text))
            Assert.Equal("Maschinen, Fahrzeuge", text(view.Nodes))
            Dim machines = view.Nodes(0)
            ' Under a group, its sub group is listed before its direct assets, and Drehbank X sits
            ' under the sub group rather than under the group.
            Assert.Equal("Drehbänke, Fräse Y", text(machines.Nodes))
            Assert.Equal("Drehbank X", text(machines.Nodes(0).Nodes))
            Assert.True(machines.NodeFont.Bold)
            ' Assets are coloured by their status: Fräse Y has a depreciation plan, Lieferwagen is retired.
            Assert.Equal({Drawing.Color.Green, Drawing.Color.Red, Drawing.Color.Blue}, {machines.Nodes(1).ForeColor, view.Nodes(1).Nodes(0).ForeColor, view.Nodes(1).Nodes(1).ForeColor})
            ' The legend names the colours.
            Answer(Sub() Find(Of Button)(frm, "cmdLegend").PerformClick(),
                   Sub(legend)
                       ' The legend is found in the form that Answer hands to this step, and each
                       ' colour is expected on exactly one label, as Single demands.
                       Dim labels = Find(Of ControlAssetsTreeLegend)(legend, "ControlAssetsTreeLegend1").Controls.Cast(Of Control)().ToList()
                       Assert.Equal("Anlage mit Abschreibungsplanung", labels.Single(Function(l) l.ForeColor = Drawing.Color.Green).Text)
                       Assert.Equal("Ausgeschiedene Anlage", labels.Single(Function(l) l.ForeColor = Drawing.Color.Red).Text)
                       Click("cmdOk")(legend)
                   End Sub)
            ' Double-clicking an asset opens the asset window, and double-clicking a group opens
            ' the group details; the tree control exposes both through its properties.
            DoubleClick(view, machines.Nodes(1))
            DoubleClick(view, machines)
            Assert.Equal("Fräse Y", Find(Of ControlAssetData)(tree.FormAssetData, "ControlAssetData1").Asset.Name)
            Dim details = tree.FormGroupDetails
            Assert.True(details.Visible)
            ' Closing the tree form is expected to close both windows it opened: the asset window
            ' reference is cleared and the group details are hidden.
            frm.Close()
            Assert.Null(tree.FormAssetData)
            Assert.False(details.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheSearchListsMatchingNodesAndSelectsThePickedOne()
        Using frm As New FormAssetsTree
            frm.ControlAssetsTree1.App = _app
            frm.Show()
            ' The search window is an owned form of the tree form, which is how the next line
            ' finds it.
            Find(Of Button)(frm, "cmdSearch").PerformClick()
            Dim search = frm.OwnedForms.OfType(Of FormAssetsTreeSearch)().Single()
            ' The lowercase "dreh" matches both Drehbänke and Drehbank X, and each hit is listed
            ' as its backslash-separated path from the top group.
            Find(Of TextBox)(search, "txtSearch").Text = "dreh"
            Find(Of Button)(search, "cmdSearch").PerformClick()
            Dim hits = Find(Of ListBox)(search, "lstResults")
            Assert.Equal({"Maschinen\Drehbänke", "Maschinen\Drehbänke\Drehbank X"}, hits.Items.Cast(Of String))
            hits.SelectedIndex = 1
            Assert.Equal("Drehbank X", Find(Of System.Windows.Forms.TreeView)(frm, "TreeView1").SelectedNode.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AnAssetsDataInventoryFieldsAndBookingsAreShownAndSavedOnClose()
        ' The tree control is created without a form around it and is given the Api at once.
        Using tree As New ControlAssetsTree With {.App = _app}
            tree.OpenAsset(_mill)
            Dim frm = tree.FormAssetData
            Dim name = Find(Of TextBox)(frm, "txtName")
            Assert.Equal("Fräse Y", name.Text)
            name.Text = "Fräse Z"
            ' Setting Text from code leaves a WinForms TextBox's Modified false, so it is set by
            ' hand to make the change count as typed.
            name.Modified = True
            ' The inventory fields of the group with the asset's values; a new value is added.
            Dim grid = Find(Of DataGridView)(frm, "DataGridView4")
            ' There is one row per inventory field of the group, in field order; only Hersteller
            ' has a stored value.
            Assert.Equal({"Prüfdatum:", "Leistung kW:", "Hersteller:Maho"}, From r In grid.Rows.Cast(Of DataGridViewRow)() Select $"{r.Cells(0).Value}:{r.Cells(1).Value}")
            Find(Of TabControl)(frm, "TabControl1").SelectedIndex = 1
            ' Typed into the cell as the grid takes it: a value over the field's upper limit 1000 is refused.
            Assert.Equal({"Value is out of Custom Field range"}, Answer(Sub() TypeIntoCell(grid.Rows(1).Cells(1), "5000")))
            Assert.Equal("", grid.Rows(1).Cells(1).Value)
            TypeIntoCell(grid.Rows(1).Cells(1), "42")
            Assert.Equal("42", grid.Rows(1).Cells(1).Value)
            ' The Fibu depreciation bookings (types 0, 1, 3 and 4) and the current value 7000 - 1400 - 650 + 500.
            Assert.Equal(3, Find(Of DataGridView)(frm, "DataGridView1").Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            Assert.Equal(5450.0, CDbl(Find(Of TextBox)(frm, "TextBox23").Text))
            frm.Close()
            ' Closing with a change asks one numbered message, 44, which is answered Yes, and the
            ' change is then found saved.
            Assert.Equal({44}, _asked)
            Assert.Null(tree.FormAssetData)
            ' The tree node is looked up by the asset's key as its name, and it already shows the
            ' new name once the window is closed.
            Assert.Equal("Fräse Z", Find(Of System.Windows.Forms.TreeView)(tree, "TreeView1").Nodes.Find(_mill.Key, True).Single().Text)
        End Using
        ' Requery reloads from the store, so the checks after it show that the values were written
        ' and not just held in memory.
        _app.Assets.Requery()
        _app.CustomFieldValues.Requery()
        Assert.Equal("Fräse Z", _app.Assets.FindByKey(_mill.Key).Name)
        ' The integer 42 lands on the value for _fields(1), Leistung kW, which had no stored value
        ' before.
        Assert.Equal(42, _app.CustomFieldValues.ItemByUk(_mill.Id, _fields(1).Id).InputValueInteger)
    End Sub

    <Fact>
    Public Sub AnAssetWindowWritesBackOnlyTypedFields()
        Using tree As New ControlAssetsTree With {.App = _app}
            tree.OpenAsset(_mill)
            Dim frm = tree.FormAssetData
            ' The empty description is looked at, not typed into.
            Find(Of TabControl)(frm, "TabControl1").SelectedIndex = 2
            frm.Close()
            Assert.Empty(_asked)
            Assert.Null(tree.FormAssetData)
            ' A typed value that does not parse keeps the window open.
            tree.OpenAsset(_mill)
            frm = tree.FormAssetData
            Dim price = Find(Of TextBox)(frm, "txtPurchasePrice")
            price.Text = "viel"
            price.Modified = True
            frm.Close()
            Assert.True(frm.Visible)
            Assert.Empty(_asked)
            ' Once 7500 is typed, the close asks message 44 and the price is saved.
            price.Text = "7500"
            price.Modified = True
            frm.Close()
            Assert.Equal({44}, _asked)
        End Using
        _app.Assets.Requery()
        Assert.Equal(7500.0, _app.Assets.FindByKey(_mill.Key).PurchasePrice)
    End Sub

    <Fact>
    Public Sub GroupDetailsShowTheGroupsAssetsTotalAndFields()
        Using frm As New FormGroupDetails
            frm.ControlGroupDetails1.App = _app
            frm.ControlGroupDetails1.Group = _machines
            frm.Show()
            Dim label = Function(name As String) Find(Of Label)(frm, name).Text
            Dim assets = Find(Of DataGridView)(frm, "dgvAssets")
            ' The top group has an empty parent label, and its sub groups are listed by name.
            Assert.Equal({"Maschinen", "", "Drehbänke"}, {label("lblName"), label("lblParent"), label("lblSubGroups")})
            Assert.Equal({"Fräse Y", "Drehbank X"}, assets.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
            ' 7000 for Fräse Y plus 3000 for Drehbank X gives 10000, formatted with the current
            ' culture as the label is.
            Assert.Equal(10000.0.ToString("#,##0.00"), label("lblTotal"))
            Assert.Equal({"Prüfdatum", "Leistung kW", "Hersteller"}, Find(Of ListBox)(frm, "lstFields").Items.Cast(Of String))
            ' Setting Group again refreshes the same form: Drehbänke shows Maschinen as its parent
            ' and has one asset.
            frm.ControlGroupDetails1.Group = _lathes
            Assert.Equal({"Drehbänke", "Maschinen", "1"}, {label("lblName"), label("lblParent"), CStr(assets.Rows.Count)})
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HistoryBookingsAreShownPerLedgerAndEdited()
        Using frm As New FormHistoryBooking
            frm.ControlHistoryBooking1.App = _app
            frm.ControlHistoryBooking1.Asset = _mill
            frm.Show()
            ' Anbu and Fibu have a history booking, Bebu none.
            Assert.Equal({True, True, False}, {Find(Of GroupBox)(frm, "grpAnbu").Enabled, Find(Of GroupBox)(frm, "grpFibu").Enabled, Find(Of GroupBox)(frm, "grpBebu").Enabled})
            Assert.Equal("Vor Übernahme Fibu", Find(Of TextBox)(frm, "txtFibuDescription").Text)
            Dim amount = Find(Of TextBox)(frm, "txtFibuAmount")
            Assert.Equal(650.0, CDbl(amount.Text))
            amount.Text = "600"
            ' WriteValue pushes the typed text into the bound booking without waiting for the text
            ' box to be validated.
            amount.DataBindings(0).WriteValue()
            Find(Of Button)(frm, "cmdClose").PerformClick()
            Assert.False(frm.Visible)
        End Using
        ' The change is saved through the collection and reloaded, which shows it reached the
        ' booking behind FibuHistKey.
        Assert.True(_app.Bookings.Save(False))
        _app.Bookings.Requery()
        Assert.Equal(600.0, _app.Bookings.ItemByKey(_mill.FibuHistKey).Amount)
    End Sub

    <Fact>
    Public Sub PlansOfOneLedgerOrAllAreShownAndEdited()
        Using frm As New FormDepreciationPlans
            Dim plans = frm.ControlDepreciationPlans1
            plans.DataSource = _app.DepreciationPlans.Where(Function(p) p.AssetId = _mill.Id).ToList()
            plans.Type = "F"
            frm.Show()
            Dim grid = Find(Of DataGridView)(frm, "DataGridView1")
            Assert.Equal({"Plan Fibu"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colText").Value)))
            ' The cell value reaches the Fibu plan object, as the check after the save shows.
            grid.Rows(0).Cells("colDepreciationValue").Value = 1250.0
            plans.Type = Nothing
            Assert.Equal(3, grid.Rows.Count)
            Find(Of Button)(frm, "cmdClose").PerformClick()
        End Using
        Assert.True(_app.DepreciationPlans.Save(False))
        _app.DepreciationPlans.Requery()
        Assert.Equal(1250.0, _app.DepreciationPlans.Single(Function(p) p.Type = BookingEventType.Fibu).DepreciationValue)
    End Sub

    ''' <summary>
    ''' Each booking is saved at once and returned, so callers can read its Key.
    ''' </summary>
    Private Function NewBooking(type As BookingEventType, bookingType As Integer, amount As Double, text As String) As Booking
        Dim b = _app.Bookings.AddNew()
        b.AssetKey = _mill.Key
        b.EventType = type
        b.BookingType = bookingType
        b.Amount = amount
        b.Description = text
        Assert.True(_app.Bookings.Save())
        Return b
    End Function

    ''' <summary>Edits the cell through the grid's editing control, as typing into it does.</summary>
    Private Shared Sub TypeIntoCell(cell As DataGridViewCell, text As String)
        Dim grid = cell.DataGridView
        grid.CurrentCell = cell
        ' BeginEdit(True) selects the cell's text, and EndEdit then commits the editing control's
        ' text through the grid's own parsing and validation, as typing would; both calls are
        ' expected to return True.
        Assert.True(grid.BeginEdit(True))
        grid.EditingControl.Text = text
        Assert.True(grid.EndEdit())
    End Sub

    ''' <summary>Raises the tree view's double-click on a node, as the mouse does.</summary>
    Private Shared Sub DoubleClick(view As System.Windows.Forms.TreeView, node As System.Windows.Forms.TreeNode)
        ' OnNodeMouseDoubleClick is protected, so it is invoked through reflection with the node,
        ' the left button, two clicks and position 0,0.
        GetType(System.Windows.Forms.TreeView).GetMethod("OnNodeMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(view, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
    End Sub

End Class
