Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' The Windows Forms dialogs of the UI part, opened through their COM managers on a Demo database
''' of the test's own. The dialogs are modal: a script answers them from inside their message loop
''' with the forms' own buttons and fields, numbered messages are answered as UiTestBase says, and
''' every other message box met is noted and closed.
''' </summary>
Public Class DialogTests
    Inherits UiTestBase

#Region "Locations, organisational units, groups"

    ''' <summary>
    ''' Answer hands each step to whatever form is on top when its turn comes. The two Fill steps
    ''' therefore land on the entry form that cmdNew or cmdNewSub has just opened. The last click
    ''' closes the dialog so OpenFormLocations can return.
    ''' </summary>
    <Fact>
    Public Sub LocationsDialogAddsAMainAndASubLocation()
        Dim messages = Answer(Sub() Manager("LocationsOrgUnitsDataManager").OpenFormLocations(_app),
                              Click("cmdNew"), Fill("TextBox1", "Hall", "cmdOk"),
                              Click("cmdNewSub"), Fill("TextBox1", "Bay 1", "cmdOk"),
                              Click("cmdClose"))
        ' Answer only returns the texts of unnumbered boxes it closed itself, so an empty list
        ' means no such box came up.
        Assert.Empty(messages)
        ' The list is requeried before the checks, so they read the stored rows rather than what
        ' the dialog left in memory.
        _app.Locations.Requery()
        ' Single fails unless there is exactly one root location, so a second saved Hall would
        ' also fail here.
        Dim hall = _app.RootLocations.Single()
        Assert.Equal("Hall", hall.Name)
        Assert.Equal("Bay 1", hall.SubLocations.Single().Name)
    End Sub

    <Fact>
    Public Sub ALocationInUseIsNotDeleted()
        ' Hall is saved under the client's key before Bay is created with Hall's key as its
        ' parent.
        Dim hall = _app.Locations.AddNew()
        hall.Name = "Hall"
        hall.ParentPlaceKey = _app.SelectedClient.Key
        _app.Locations.Save(False)
        Dim bay = _app.Locations.AddNew()
        bay.Name = "Bay"
        bay.ParentPlaceKey = hall.Key
        _app.Locations.Save(False)
        ' Placing the asset in Hall is what puts Hall in use. An asset needs a group, which
        ' NewGroup adds and saves first.
        Dim asset = _app.Assets.AddNew()
        asset.Name = "Pump"
        asset.GroupKey = NewGroup(_app, "Machines").Key
        asset.PlaceKey = hall.Key
        _app.Assets.Save(False)

        ' Both delete prompts are numbered, so NoteMessages answers them Yes and records them in
        ' _asked; Answer's own list stays empty.
        Answer(Sub() Manager("LocationsOrgUnitsDataManager").OpenFormLocations(_app),
               Click("cmdDelete"), Click("cmdDeleteSub"), Click("cmdClose"))
        ' In use: message 102 and nothing removed; the unused sub-location goes after Yes to 502.
        Assert.Equal({102, 502}, _asked)
        _app.Locations.Requery()
        ' Only Hall is left: Bay went after the Yes, and Hall stayed because the asset uses it.
        Assert.Equal("Hall", _app.Locations.Single().Name)
    End Sub

    <Fact>
    Public Sub OrgUnitsDialogAddsAUnitWithItsCostCentre()
        ' The pool account is saved as a Kore cost centre before the dialog opens, so the org unit
        ' form has one centre to offer.
        Dim centre = _app.PoolAccounts.AddNew()
        centre.Id = "410"
        centre.Name = "Workshop"
        centre.AccountingType = AccountingType.Kore
        centre.Type = AccountTypes.CostCenter
        _app.PoolAccounts.Save(False)

        ' The middle step runs on the entry form opened by cmdNew. It checks and picks in the
        ' combo before Fill, because Fill ends by pressing OK.
        Answer(Sub() Manager("LocationsOrgUnitsDataManager").OpenFormOrgUnits(_app),
               Click("cmdNew"),
               Sub(f)
                   ' The cost and profit centres of the pool are offered as "Id - Name".
                   Dim combo = Find(Of ComboBox)(f, "ComboBox1")
                   ' Comparing one array checks the item count and the shown text together.
                   ' GetItemText goes through the combo's display member, which gives the Id -
                   ' Name text.
                   Assert.Equal({1, "410 - Workshop"}, {combo.Items.Count, combo.GetItemText(combo.Items(0))})
                   ' Pick works through SelectedValue, so it is given the id 410, not the text
                   ' shown in the list.
                   Pick(f, "ComboBox1", "410")
                   ' Fill only builds an action, so it is invoked with f to run inside this step.
                   Fill("TextBox1", "Production", "cmdOk")(f)
               End Sub,
               Click("cmdClose"))
        _app.OrganizationalUnits.Requery()
        Dim unit = _app.RootOrgUnits.Single()
        Assert.Equal("Production", unit.Name)
        ' The unit stores the centre's id, not its shown text.
        Assert.Equal("410", unit.CostProfitCenter)
    End Sub

    <Fact>
    Public Sub NewGroupAddsATopGroupAndASubgroup()
        Dim mgr = Manager("LocationsOrgUnitsDataManager")
        ' The keys are set inside Answer's open action, so they are declared out here for the
        ' lambdas to assign.
        Dim topKey As String = Nothing, subKey As String = Nothing
        ' An empty parent key with 1 makes a top group. Its returned key then serves as the parent
        ' of the call with 2.
        Answer(Sub() topKey = mgr.NewGroup(_app, "", 1), Fill("TextBox1", "Machines", "cmdOk"))
        Answer(Sub() subKey = mgr.NewGroup(_app, topKey, 2), Fill("TextBox1", "Pumps", "cmdOk"))
        _app.Groups.Requery()
        Dim top = _app.RootGroups.Single()
        Assert.Equal({"Machines", topKey}, {top.Name, top.Key})
        ' The keys returned by NewGroup must equal the stored ones, so each call hands back the
        ' key of the group it saved.
        Assert.Equal({"Pumps", subKey}, {top.SubGroups.Single().Name, top.SubGroups.Single().Key})
    End Sub

    <Fact>
    Public Sub AGroupNeedsANameNotYetUsed()
        NewGroup(_app, "Machines")
        Dim key As String = Nothing
        ' OK is pressed first with no name, then with the taken name. Each refusal is an
        ' unnumbered box that Answer notes and closes, which leaves the entry form on top for the
        ' next step, and cmdClose finally leaves it.
        Dim messages = Answer(Sub() key = Manager("LocationsOrgUnitsDataManager").NewGroup(_app, "", 1),
                              Click("cmdOk"), Fill("TextBox1", "Machines", "cmdOk"), Click("cmdClose"))
        ' The texts arrive in the order the steps ran.
        Assert.Equal({"Bitte geben Sie einen Namen ein.", "Der Name Machines wird breits verwendet,"}, messages)
        ' Leaving without a save makes NewGroup return an empty key.
        Assert.Equal("", key)
        _app.Groups.Requery()
        Assert.Single(_app.Groups)
    End Sub

    <Fact>
    Public Sub EditGroupRenamesTheGroup()
        Dim key = NewGroup(_app, "Machines").Key
        ' The form opens on the group of that key. Fill replaces its name and OK stores the change
        ' under the same key.
        Answer(Sub() Manager("LocationsOrgUnitsDataManager").EditGroup(_app, key), Fill("TextBox1", "Machinery", "cmdOk"))
        _app.Groups.Requery()
        Assert.Equal("Machinery", _app.Groups.FindByKey(key).Name)
    End Sub

#End Region

#Region "Accounts"

    <Fact>
    Public Sub CreateNewAccountSavesAPoolAccount()
        Answer(Sub() Manager("AccountDataManager").CreateNewAccount(_app),
               Sub(f)
                   ' The Fill with Nothing only types and writes the binding. The last Fill
                   ' presses cmdSave once every field is set.
                   Pick(f, "cboAccountingType", AccountingType.Fibu)
                   Pick(f, "cboType", AccountTypes.Balance)
                   Fill("txtName", "Cash", Nothing)(f)
                   Fill("txtID", "1000", "cmdSave")(f)
               End Sub)
        _app.PoolAccounts.Requery()
        Dim acc = _app.PoolAccounts.Single()
        ' Id and name are compared as one array, so a mismatch shows both values.
        Assert.Equal({"1000", "Cash"}, {acc.Id, acc.Name})
        Assert.Equal(AccountingType.Fibu, acc.AccountingType)
    End Sub

    <Fact>
    Public Sub EditAccountDataKeepsThePoolAccountInStep()
        ' NewAccount leaves one account and one matching pool entry, which the edit must keep in
        ' step.
        Dim acc = NewAccount("1000", "Cash")
        Answer(Sub() Manager("AccountDataManager").EditAccountData(_app, acc.Key, False),
               Sub(f)
                   ' The number and types match the pool entry, so they stay locked.
                   Assert.False(Find(Of TextBox)(f, "txtID").Enabled)
                   Fill("txtName", "Bank", "cmdSave")(f)
               End Sub)
        _app.Accounts.Requery()
        _app.PoolAccounts.Requery()
        ' Both lists carry the new name, so saving the account also updated its pool entry.
        Assert.Equal("Bank", _app.Accounts.Single().Name)
        Assert.Equal("Bank", _app.PoolAccounts.Single().Name)
    End Sub

    <Fact>
    Public Sub CopyAccountIsSavedOnlyWithoutErrors()
        Dim acc = NewAccount("1000", "Cash")
        ' The first save is refused because no accounting type is set yet. The second is refused
        ' after Anbu is picked, since the number 1000 is taken. The third passes with the new id
        ' 1001.
        Dim messages = Answer(Sub() Manager("AccountDataManager").CopyAccount(_app, acc.Key, False),
                              Click("cmdSave"),
                              Sub(f)
                                  Pick(f, "cboAccountingType", AccountingType.Anbu)
                                  Click("cmdSave")(f)
                              End Sub,
                              Fill("txtID", "1001", "cmdSave"))
        ' The copy has no accounting type yet, then its number is taken: both block the save.
        Assert.Equal(2, messages.Count)
        ' The first text names the accounting type and the second the taken number.
        Assert.Contains("Fibu-Typ", messages(0))
        Assert.Contains("1000", messages(1))
        _app.Accounts.Requery()
        _app.PoolAccounts.Requery()
        ' The ids are sorted, so the order in which the rows are stored does not matter.
        Assert.Equal({"1000", "1001"}, _app.Accounts.Select(Function(a) a.Id).OrderBy(Function(i) i))
        Dim pool = _app.PoolAccounts.Single(Function(a) a.Id = "1001")
        ' The copy keeps the source's name, and Status is compared as text, 1.
        Assert.Equal({"Cash", "1"}, {pool.Name, CStr(pool.Status)})
        Assert.Equal(AccountingType.Anbu, pool.AccountingType)
    End Sub

    <Fact>
    Public Sub ADiscardedAccountCopyLeavesNoError()
        Dim acc = NewAccount("1000", "Cash")
        ' UiTestBase has already started NoteMessages with Yes. Setting MessageReply now makes
        ' every later numbered message get No.
        MessageReply = DialogResult.No
        Dim messages = Answer(Sub() Manager("AccountDataManager").CopyAccount(_app, acc.Key, False), Click("cmdClose"))
        ' No to "save?" (563) discards the copy, and nothing fails after the dialog.
        Assert.Equal({563}, _asked)
        Assert.Empty(messages)
        _app.Accounts.Requery()
        _app.PoolAccounts.Requery()
        ' One account and one pool entry, both still 1000, show that the discarded copy left no
        ' row behind.
        Assert.Equal({"1000", "1000"}, {_app.Accounts.Single().Id, _app.PoolAccounts.Single().Id})
    End Sub

    ''' <summary>
    ''' This saves an Anbu balance account, then adds it to the pool and saves the pool with Anbu
    ''' set on its entry. The Single call assumes the pool held nothing before.
    ''' </summary>
    Private Function NewAccount(id As String, name As String) As Account
        Dim acc = _app.Accounts.AddNew()
        acc.Id = id
        acc.Name = name
        acc.AccountingType = AccountingType.Anbu
        acc.Type = AccountTypes.Balance
        _app.Accounts.Save(False)
        _app.PoolAccounts.Add(CType(acc, PoolAccount))
        _app.PoolAccounts.Single().AccountingType = AccountingType.Anbu
        _app.PoolAccounts.Save(False)
        Return acc
    End Function

#End Region

#Region "Depreciation methods and manual values"

    <Fact>
    Public Sub NewAndEditedDepreciationMethodsAreSaved()
        Dim mgr = Manager("ManualDepreciationManager")
        ' One step types the kind, 20 and the name, then presses OK.
        Answer(Sub() mgr.NewDepreciationMethod(_app),
               Sub(f)
                   Pick(f, "cboMethodType", MethodType.Linear)
                   Fill("txtPercentValueOrDuration", "20", Nothing)(f)
                   Fill("txtName", "Linear 20", "cmdOk")(f)
               End Sub)
        _app.DepreciationMethods.Requery()
        Dim method = _app.DepreciationMethods.Single()
        ' PercentValueOrDuration is compared as text, so 20 reads as "20".
        Assert.Equal({"Linear 20", "20"}, {method.Name, CStr(method.PercentValueOrDuration)})

        ' With False the form opens editable, and OK stores the new name.
        Answer(Sub() mgr.EditDepreciationMethod(method.Id, False, _app), Fill("txtName", "Linear 25", "cmdOk"))
        ' Shown view-only, the fields and OK are disabled.
        Answer(Sub() mgr.EditDepreciationMethod(method.Id, True, _app),
               Sub(f)
                   Assert.False(Find(Of Panel)(f, "pnlFields").Enabled)
                   Assert.False(Find(Of Button)(f, "cmdOk").Enabled)
                   ' Cancel is the only way out here, since OK is disabled, and the name stays
                   ' Linear 25.
                   Click("cmdCancel")(f)
               End Sub)
        _app.DepreciationMethods.Requery()
        Assert.Equal("Linear 25", _app.DepreciationMethods.Single().Name)
    End Sub

    <Fact>
    Public Sub ManualValuesAreEnteredPerYearAndSaved()
        ' With the Amount kind the values are sums of money, checked against the asset's initial
        ' value.
        Dim method = NewManualMethod(PercentAmount.Amount)
        Dim asset = NewPress()
        Dim result As Integer
        ' The result is set inside Answer's open action. The 7 comes back as the PlanId of every
        ' stored value.
        Answer(Sub() result = Manager("ManualDepreciationManager").EditManualMethodValues(method.Id, asset.Id, 7, 1, _app),
               Sub(f)
                   EnterAmount(f, 0, "4000")
                   EnterAmount(f, 1, "3000")
                   Click("cmdOk")(f)
               End Sub)
        ' After OK the call returns 1.
        Assert.Equal(1, result)
        _app.ManualMethodValues.Requery()
        ' Rows are ordered by Id and show Year:Amount:PlanId. There is one row per year, three in
        ' all to match the 3 set in NewManualMethod, and year 3 was never typed, so it holds 0.
        Assert.Equal({"1:4000:7", "2:3000:7", "3:0:7"}, From v In _app.ManualMethodValues Order By v.Id Select $"{v.Year}:{v.Amount}:{v.PlanId}")
    End Sub

    <Fact>
    Public Sub ManualValuesMustNotBeNegativeNorExceedTheLimit()
        Dim asset = NewPress()
        ' Each call builds a fresh method inside the open action: a Percent method here, an Amount
        ' method below.
        Dim messages = Answer(Sub() Manager("ManualDepreciationManager").EditManualMethodValues(NewManualMethod(PercentAmount.Percent).Id, asset.Id, 7, 1, _app),
                              Sub(f)
                                  EnterAmount(f, 0, "-5")
                                  ' The same cell takes a second value after the negative one is
                                  ' refused.
                                  EnterAmount(f, 0, "120")
                                  Click("cmdCancel")(f)
                              End Sub)
        ' The refusals arrive in the order the values were entered. Cancel then leaves without
        ' saving.
        Assert.Equal({"Eingabe von Minuswerten ist nicht erlaubt", "Prozent darf 100% nicht überschreiten"}, messages)
        messages = Answer(Sub() Manager("ManualDepreciationManager").EditManualMethodValues(NewManualMethod(PercentAmount.Amount).Id, asset.Id, 8, 1, _app),
                          Sub(f)
                              ' 9500 is above the 9000 initial value that NewPress sets, so the
                              ' sum check refuses it.
                              EnterAmount(f, 0, "9500")
                              Click("cmdCancel")(f)
                          End Sub)
        Assert.Equal({"Die Summe der erfassten Werte darf nicht grösser als der Anfangswert sein"}, messages)
    End Sub

    <Fact>
    Public Sub TemporaryManualValuesTakeThePlanOrAreDeleted()
        Dim mgr = Manager("ManualDepreciationManager")
        Dim method = NewManualMethod(PercentAmount.Amount)
        Dim asset = NewPress()
        ' Without a plan yet (0) the values are kept as temporary ones (plan -1).
        Dim enter = Sub() Answer(Sub() mgr.EditManualMethodValues(method.Id, asset.Id, 0, 1, _app),
                                 Sub(f)
                                     EnterAmount(f, 0, "4000")
                                     Click("cmdOk")(f)
                                 End Sub)
        ' This requeries and returns the plan id of every stored value. An empty list means no
        ' values are left.
        Dim plans = Function()
                        _app.ManualMethodValues.Requery()
                        Return _app.ManualMethodValues.Select(Function(v) v.PlanId).ToList()
                    End Function
        enter()
        Assert.Equal({-1, -1, -1}, plans())
        ' The three temporary rows move from -1 to plan 9.
        mgr.ChangeManualMethodValuesPlanId(method.Id, asset.Id, 9, 1, _app)
        Assert.Equal({9, 9, 9}, plans())
        ' Deleting by plan 9 removes all three rows.
        mgr.DeleteManualMethodValuesByPlanId(method.Id, asset.Id, 9, 1, _app)
        Assert.Empty(plans())
        enter()
        ' Fresh temporary rows go without a plan id being named.
        mgr.DeleteTemporaryManualMethodValues(method.Id, asset.Id, _app)
        Assert.Empty(plans())
    End Sub

    Private Function NewManualMethod(kind As PercentAmount) As DepreciationMethod
        Dim method = _app.DepreciationMethods.AddNew()
        ' A manual method keeps its kind, so it is set first.
        method.DepreciationType = CType(kind, DepreciationType)
        method.MethodType = MethodType.Manuell
        method.Name = "Manual " & kind.ToString()
        ' The 3 here is the duration the manual-value tests see as three yearly rows.
        method.PercentValueOrDuration = 3
        _app.DepreciationMethods.Save(False)
        Return method
    End Function

    ''' <summary>An asset Press with the Anbu initial and residual value 9000, in a group of its own.</summary>
    Private Function NewPress() As Asset
        ' Each call adds another Machines group, so calling NewPress twice gives two groups.
        Return NewAsset(_app, "Press", NewGroup(_app, "Machines").Key, Sub(a)
                                                                            a.AnbuInitialValue = 9000
                                                                            a.AnbuResidualValue = 9000
                                                                        End Sub)
    End Function

    ''' <summary>Types an amount into a year's cell and leaves it, as the user does.</summary>
    Private Shared Sub EnterAmount(f As Form, row As Integer, text As String)
        Dim grid = Find(Of DataGridView)(f, "dgvManualMethodValues")
        ' Painting formats the cells, which opens the next year for input.
        grid.Refresh()
        ' Column 1 takes the amount. BeginEdit(True) selects the cell's text, and the editing
        ' control then takes the new text.
        grid.CurrentCell = grid.Rows(row).Cells(1)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        ' Moving the current cell back to column 0 ends the edit and commits the value, so any
        ' check the form makes on leaving the cell runs now.
        grid.CurrentCell = grid.Rows(row).Cells(0)
    End Sub

#End Region

#Region "Custom input fields of a group"

    <Fact>
    Public Sub CustomFieldsAreAddedAndRemoved()
        Dim grp = NewGroup(_app, "Machines")
        ' The custom fields form has no manager, so it is built here and given its app, parent
        ' group and data source before it is shown.
        Using frm As New Ixtelix.Columna.Api.UI.FormСustomFields
            frm.ControlCustomFields1.App = _app
            frm.ControlCustomFields1.ParentKey = grp.Key
            frm.ControlCustomFields1.DataSource = _app.CustomFields
            ' ShowDialog is the open action, and the same form instance is shown twice.
            Answer(Sub() frm.ShowDialog(),
                   Click("cmdNew"),
                   Sub(f)
                       ' The field type is picked by its integer value.
                       Pick(f, "ComboBox1", CInt(CustomFieldType.cftDate))
                       Fill("txtName", "Inspected", "cmdOk")(f)
                   End Sub,
                   Click("cmdClose"))
            _app.CustomFields.Requery()
            Dim field = _app.CustomFields.Single()
            ' The first field stored for the group gets OrderIndex 100, and its type reads back as
            ' Date.
            Assert.Equal({"Inspected", "Date", grp.Key, "100"}, {field.Name, field.TypeAsString, field.ParentKey, CStr(field.OrderIndex)})

            Answer(Sub() frm.ShowDialog(), Click("cmdRemove"), Click("cmdClose"))
            ' Removing asks message 890, answered Yes. It is the only entry because no numbered
            ' message came earlier in this test.
            Assert.Equal({890}, _asked)
            _app.CustomFields.Requery()
            Assert.Empty(_app.CustomFields)
        End Using
    End Sub

#End Region

    Private Shared Function Manager(name As String) As Object
        ' CreateObject goes through COM by the ProgID built from the name. The Object result
        ' leaves every manager call late-bound.
        Return CreateObject("Columna." & name)
    End Function

#Region "The script that answers the dialogs"

    ''' <summary>
    ''' Types a text into a field (written to its record as when the field is left), then clicks
    ''' a button unless it is Nothing.
    ''' </summary>
    Private Shared Function Fill(field As String, text As String, button As String) As Action(Of Form)
        Return Sub(f)
                   Dim box = Find(Of Control)(f, field)
                   box.Text = text
                   ' WriteValue pushes the value into the bound record now, as leaving the field
                   ' would. A control without bindings just keeps the text.
                   For Each b As Binding In box.DataBindings
                       b.WriteValue()
                   Next
                   ' Click returns an action, which is run on the same form.
                   If button IsNot Nothing Then Click(button)(f)
               End Sub
    End Function

    Private Shared Sub Pick(f As Form, combo As String, value As Object)
        ' SelectedValue must match the combo's value member. Callers pass an enum, an integer or
        ' an id string to suit each combo.
        Find(Of ComboBox)(f, combo).SelectedValue = value
    End Sub

#End Region

End Class
