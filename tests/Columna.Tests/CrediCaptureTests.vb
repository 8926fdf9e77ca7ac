Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.CrediCapture
Imports Ixtelix.Columna.CrediCapture.UI
Imports Xunit

''' <summary>
''' CrediCapture (002, 003): open creditor invoices taken over as assets, through the COM form
''' manager and its forms on a Demo database of the test's own. A timer in the forms' message loop
''' works the forms' own buttons and closes every message box it meets.
''' </summary>
Public Class CrediCaptureTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so the Api is started before the
    ''' constructor makes the group and invoices.
    ''' </summary>
    Private ReadOnly _app As Ixtelix.Columna.Api.Application = StartApiWithYear()
    ''' <summary>
    ''' The form manager is created late-bound by its progid and converted to FormManager.
    ''' </summary>
    Private ReadOnly _credi As FormManager = CreateObject("Columna.CrediCapture")
    ''' <summary>
    ''' Wizard events are recorded in the order they are raised, and tests compare the whole
    ''' sequence.
    ''' </summary>
    Private ReadOnly _events As New List(Of String)
    Private ReadOnly _group As Group

    ''' <summary>
    ''' There are three invoices: 101 on account 1500, and 102 and 103 on 1510.
    ''' </summary>
    Public Sub New()
        _group = NewGroup(_app, "Machines")
        NewInvoice("101", "1500", "Lathe", 1200)
        NewInvoice("102", "1510", "Bench", 3000)
        NewInvoice("103", "1510", "Chair", 500)
        _credi.Application = _app
        AddHandler _credi.CrediCaptureStartWizard, Sub() _events.Add("start")
        ' The handler never sets cancel, so progress never stops a run from here.
        AddHandler _credi.CrediCaptureProgress, Sub(id As String, assetId As Integer, ByRef cancel As Boolean) _events.Add($"progress {id} {assetId}")
        ' A Boolean joined to a string gives "True" or "False", hence entries such as "end False".
        AddHandler _credi.CrediCaptureEndWizard, Sub(canceled) _events.Add("end " & canceled)
    End Sub

    ''' <summary>
    ''' xUnit makes a new instance for every test and disposes it afterwards, so each test has its
    ''' own Api and invoices.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _app.Dispose()
    End Sub

    Private Function NewInvoice(id As String, account As String, text As String, amount As Double) As OpenInvoice
        Dim invoice = _app.OpenInvoices.AddNew()
        invoice.Id = id
        invoice.AccountNr = account
        invoice.Text = text
        invoice.CreditorName = "Supplier " & id
        invoice.InvoiceDate = #3/1/2024#
        invoice.AmountExclVAT = amount
        ' The personal account is 4600 plus the numeric id, giving 4701, 4702 and 4703; 4702 comes
        ' back as the contra account of the investment bookings.
        invoice.PersonAccountNr = 4600 + CInt(id)
        ' The gross amount is 8 percent above the net one, so 1200 gives 1296; the takeover uses
        ' the net 1200.
        invoice.InvoiceAmount = amount * 1.08
        invoice.Show = True
        _app.OpenInvoices.Save(False)
        Return invoice
    End Function

    ''' <summary>Takes invoice 101 over as a new asset with its Anbu value, as the wizard does.</summary>
    Private Function TakeOver() As Asset
        ' A fresh Manager is made each time, and its option is set before the wizard runs, so the
        ' Anbu initial value is taken over.
        _credi.Manager = New Manager With {.Application = _app}
        _credi.Manager.OverTakeOptions.ApplyAnbuInitialValue = True
        ' The wizard gets the group key; the next steps pick invoice 101 and apply, then confirm
        ' the options dialog.
        Answer(Sub() _credi.StartCrediCapture(0, _group.Key, "", 0), Pick("101", "cmdApply"), Click("cmdOK"))
        ' The new asset is reached through the AssetId that the takeover writes on the invoice.
        Return _app.Assets.ItemById(_app.OpenInvoices.ItemById("101").AssetId)
    End Function

    <Fact>
    Public Sub TheWizardTakesTheChosenInvoiceOverAsANewAsset()
        Dim asset = TakeOver()
        Assert.Equal({"start", $"progress 101 {asset.Id}", "end False"}, _events)
        Assert.Equal({"Supplier 101", "Lathe", _group.Key}, {asset.Name, asset.Description, asset.GroupKey})
        ' All three values come from the net amount 1200; FibuInitialValue stays 0 because its
        ' option was not set.
        Assert.Equal({1200.0, 1200.0, 1200.0, 0.0}, {asset.AnbuInitialValue, asset.AnbuResidualValue, asset.PurchasePrice, asset.FibuInitialValue})
        Dim invoice = _app.OpenInvoices.ItemById("101")
        ' A taken-over invoice is no longer shown, so later wizards list it only with "all".
        Assert.Equal({True, False}, {invoice.OverTaken, invoice.Show})
        Assert.Equal(CInt(AccountingType.Anbu), invoice.AcceptedAccountingType)
        Assert.False(_app.OpenInvoices.ItemById("102").OverTaken)
        ' The confirmed options are kept for the next run.
        Assert.True(New Manager With {.Application = _app}.OverTakeOptions.ApplyAnbuInitialValue)
    End Sub

    <Fact>
    Public Sub AWizardWithoutAGroupShowsTheSavedTargetGroup()
        TakeOver()
        ' A new Manager reads the options saved by the first takeover, so a wizard started without
        ' a group key shows Machines.
        _credi.Manager = New Manager With {.Application = _app}
        Dim shown As String = Nothing
        Answer(Sub() _credi.StartCrediCapture(0, "", "", 0), Pick("102", "cmdApply"),
               Sub(f)
                   shown = Find(Of ComboBox)(f, "cboAssetGroup").Text
                   Click("cmdOK")(f)
               End Sub)
        Assert.Equal({"Machines", _group.Key}, {shown, _app.Assets.ItemById(_app.OpenInvoices.ItemById("102").AssetId).GroupKey})
    End Sub

    <Fact>
    Public Sub CancellingTheWizardCreatesNothing()
        ' Cancelling makes StartCrediCapture return False and asks no message, yet the end event
        ' is still raised, with True.
        Assert.False(Answer(Sub() Assert.False(_credi.StartCrediCapture(0, _group.Key, "", 0)), Pick("101", "cmdCancel")).Any())
        Assert.Equal({"start", "end True"}, _events)
        Assert.Empty(_app.Assets)
    End Sub

    <Fact>
    Public Sub AnInvoiceAlreadyTakenOverIsRefused()
        TakeOver()
        ' Taken over, it is listed only with "all".
        Dim messages = Answer(Sub() _credi.StartCrediCapture(0, _group.Key, "", 0),
                              Sub(f) Find(Of CheckBox)(f, "chkShowAll").Checked = True, Pick("101", "cmdApply"))
        Assert.Equal({"Dieser offene Posten wurde bereits übernommen und kann nicht bearbeitet werden."}, messages)
        Assert.Single(_app.Assets)
    End Sub

    <Fact>
    Public Sub NoInvoiceSelectedIsRefused()
        ' Pick(Nothing, ...) clears the selection, so both Apply and Details meet the same
        ' refusal.
        Dim messages = Answer(Sub() _credi.StartCrediCapture(0, _group.Key, "", 0), Pick(Nothing, "cmdApply"), Pick(Nothing, "cmdDetails"))
        Assert.Equal({"Es ist kein offener Posten ausgewählt.", "Es ist kein offener Posten ausgewählt."}, messages)
        Assert.Empty(_app.Assets)
    End Sub

    <Fact>
    Public Sub InvestmentsBookTheInvoicesOntoTheAsset()
        Dim asset = TakeOver()
        ' These options are set on the Manager that TakeOver created, so they apply to the
        ' investment run.
        _credi.Manager.OverTakeOptions.ApplyFibuInitialValue = True
        _credi.Manager.OverTakeOptions.ImportPersonalAccount = True
        Dim keys As String() = Nothing
        ' The options are cancelled once, then confirmed: the run ends as not cancelled.
        Answer(Sub() keys = _credi.TakeInvestmentsFromOP(0, asset.Id), Pick("102", "cmdApply"), Click("cmdCancel"), Pick("102", "cmdApply"), Click("cmdOK"))
        Assert.Equal("end False", _events.Last())
        _app.Bookings.Requery()
        Dim bookings = keys.Select(Function(k) _app.Bookings.ItemByKey(k)).ToList()
        Assert.Equal(New BookingEventType() {BookingEventType.Anbu, BookingEventType.Fibu}, bookings.Select(Function(b) b.EventType).ToArray())
        ' Each booking carries the net 3000, the invoice text and account 1510, with 4702 (4600 +
        ' 102) as the contra account.
        Assert.All(bookings, Sub(b) Assert.Equal({asset.Key, "3000", "Bench", "1510", "4702"}, {b.AssetKey, CStr(b.Amount), b.Description, b.Account, b.ContraAccount}))
        ' Anbu grows from 1200 to 4200, and Fibu, which was 0 after the takeover, becomes 3000.
        Assert.Equal({4200.0, 3000.0}, {asset.AnbuInitialValue, asset.FibuInitialValue})
        Assert.Equal(asset.Id, _app.OpenInvoices.ItemById("102").AssetId)
    End Sub

    <Fact>
    Public Sub TheReviewUndoesATakeover()
        Dim asset = TakeOver()
        ' Undone, the invoice leaves the list: a second Löschen finds nothing selected.
        Dim messages = Answer(Sub() _credi.GetOpenInvoicesByAsset(asset.Id), Pick("101", "cmdDelete"), Pick("101", "cmdDelete"))
        Assert.Equal({"Es ist kein offener Posten ausgewählt."}, messages)
        ' The asset's values from the takeover go back to 0, and the description goes from "Lathe"
        ' to empty.
        Assert.Equal({0.0, 0.0, ""}, {CObj(asset.AnbuInitialValue), asset.AnbuResidualValue, asset.Description})
        Dim invoice = _app.OpenInvoices.ItemById("101")
        ' The invoice is open again: not taken over, shown, and tied to no asset.
        Assert.Equal({False, True, 0}, {CObj(invoice.OverTaken), invoice.Show, invoice.AssetId})
    End Sub

    <Fact>
    Public Sub AnAssetWithDepreciationIsNotUndone()
        Dim asset = TakeOver()
        Dim booking = _app.Bookings.AddNew()
        booking.AssetKey = asset.Key
        booking.EventType = BookingEventType.Anbu
        ' A booking on the asset with EventExecutedNr 1 is what blocks the undo in this test.
        booking.EventExecutedNr = 1
        _app.Bookings.Save(False)
        Dim messages = Answer(Sub() _credi.GetOpenInvoicesByAsset(asset.Id), Pick("101", "cmdDelete"))
        Assert.Equal({"Für folgende Offene Posten ist kein Löschen möglich:"}, messages)
        ' The refusal leaves the takeover values in place.
        Assert.Equal(1200.0, asset.AnbuInitialValue)
        Assert.True(_app.OpenInvoices.ItemById("101").OverTaken)
    End Sub

    <Fact>
    Public Sub TheListHidesShowsFiltersAndDeletes()
        ' Both invoice accounts are set up as CrediCapture accounts before the wizard opens.
        For Each id In {"1500", "1510"}
            _app.CrediCaptureAccounts.AddNew().Id = id
        Next
        _app.CrediCaptureAccounts.Save(False)
        TakeOver()
        ' Reads the record count label of the list form.
        Dim count = Function(f As Form) Find(Of Label)(f, "lblRecordCount").Text
        Dim messages = Answer(
            Sub() _credi.StartCrediCapture(0, "", "", 0),
            Sub(f)
                ' The invoice taken over is no longer shown; the last takeover date is today's.
                Assert.Equal({"2", Date.Today.ToString("d")}, {count(f), Find(Of Label)(f, "lblLastAcceptedDate").Text})
                Pick("103", "cmdShow")(f)
                Assert.Equal({"1", "Markierte verbergen"}, {count(f), Find(Of Button)(f, "cmdShow").Text})
                ' With "all" the hidden ones are listed too, and the button shows the marked ones again.
                Find(Of CheckBox)(f, "chkShowAll").Checked = True
                Assert.Equal({"3", "Markierte anzeigen"}, {count(f), Find(Of Button)(f, "cmdShow").Text})
                ' Index 2 narrows the three rows to two; of the accounts set up, only 1510 has two
                ' invoices.
                Find(Of ComboBox)(f, "cboAccount").SelectedIndex = 2
                Assert.Equal("2", count(f))
                Find(Of ComboBox)(f, "cboAccount").SelectedIndex = 0
            End Sub,
            Pick("103", "cmdShow"),
            Pick("101", "cmdDelete"),
            Pick({"102", "103"}, "cmdDelete"))
        ' 101 is not shown (taken over) and so kept; 102 and 103 go after the confirmation.
        Assert.Equal({"(in den Anlagn aktiv)", "Wollen Sie die folgenden offenen Posten löschen:"}, messages)
        _app.OpenInvoices.Requery()
        Assert.Equal({"101"}, _app.OpenInvoices.Select(Function(i) i.Id))
    End Sub

    <Fact>
    Public Sub DetailsShowTheSelectedInvoice()
        Answer(Sub() _credi.StartCrediCapture(0, "", "", 0),
               Pick("102", "cmdDetails"),
               Sub(f) Assert.Equal({"102", "Bench", "Supplier 102"}, {"txtId", "txtText", "txtCreditorName"}.Select(Function(n) Find(Of TextBox)(f, n).Text)))
    End Sub

    <Fact>
    Public Sub CrediCaptureAccountsAreChosenFromTheTaxAccounts()
        For Each id In {"2010", "2000"}
            ' 2010 gets the withholding-tax holding subtype and 2000 the creditor current account
            ' subtype; only 2010 is expected in the control's list.
            Dim pool = _app.PoolAccounts.AddNew()
            pool.Id = id
            pool.Name = "Account " & id
            pool.AccountingType = AccountingType.Fibu
            pool.Type = AccountTypes.Supplier
            pool.SubType = If(id = "2010", AccountSubTypes.WithholdingTaxHoldingAccount, AccountSubTypes.CreditorCurrentAccount)
        Next
        _app.PoolAccounts.Save(False)
        ' The control is also created by its progid, then added to a form so it can be shown as a
        ' dialog.
        Dim ctl = CType(CreateObject("Columna.ControlCrediCaptureAccounts"), ControlCrediCaptureAccounts)
        Using frm As New Form
            frm.Controls.Add(ctl)
            ctl.PoolAccounts = _app.PoolAccounts
            ctl.CrediCaptureAccounts = _app.CrediCaptureAccounts
            Answer(Sub() frm.ShowDialog(),
                   Sub(f)
                       Assert.Equal({"2010"}, ctl.PoolAccounts.Select(Function(a) a.Id))
                       ' Selecting the first row, 2010, and clicking Add is expected to save it as
                       ' a CrediCapture account with the pool account's name.
                       Find(Of DataGridView)(f, "dgvPoolAccounts").Rows(0).Selected = True
                       Click("cmdAdd")(f)
                   End Sub)
        End Using
        _app.CrediCaptureAccounts.Requery()
        Assert.Equal({"2010 Account 2010"}, _app.CrediCaptureAccounts.Select(Function(a) a.Id & " " & a.Name))
    End Sub

    <Fact>
    Public Sub TheOptionsDialogSetsTheTargetGroup()
        Dim options As New OverTakeOptions
        Using frm As New FormOverTakeOptions With {.Application = _app, .GroupsEnabled = True, .OverTakeOptions = options}
            Dim result = DialogResult.None
            Answer(Sub() result = frm.ShowDialog(),
                   Sub(f)
                       Dim combo = Find(Of ComboBox)(f, "cboAssetGroup")
                       ' Index 1 is expected to give _group's key, the only group of this test.
                       combo.SelectedIndex = 1
                       ' WriteValue pushes the combo and check box values into the bound options
                       ' at once instead of on validation.
                       combo.DataBindings(0).WriteValue()
                       Dim market = Find(Of CheckBox)(f, "chkApplyMarketValue")
                       market.Checked = True
                       market.DataBindings(0).WriteValue()
                       Click("cmdOK")(f)
                   End Sub)
            Assert.Equal(DialogResult.OK, result)
        End Using
        Assert.Equal({_group.Key, "True"}, {options.GroupKey, CStr(options.ApplyMarketValue)})
    End Sub

#Region "Working the forms"

    ''' <summary>Selects the rows of the invoices (none for Nothing), then clicks the button.</summary>
    Private Shared Function Pick(ids As Object, button As String) As Action(Of Form)
        ' The step is returned as an action so that Answer can run it on whichever form it is
        ' handed.
        Return Sub(f)
                   Dim grid = Find(Of DataGridView)(f, "dgvData")
                   ' The selection is cleared first so that rows chosen by an earlier step do not
                   ' carry over.
                   grid.ClearSelection()
                   For Each row As DataGridViewRow In grid.Rows
                       ' ids may be Nothing, a single String or a String array, and a lone string
                       ' is wrapped in an array; the invoice id is read from column 2.
                       row.Selected = ids IsNot Nothing AndAlso If(TryCast(ids, String()), {CStr(ids)}).Contains(CStr(row.Cells(2).Value))
                   Next
                   Click(button)(f)
               End Sub
    End Function

#End Region

End Class
