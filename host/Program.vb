''' <summary>
''' Example host. It starts the Api the way the product's main program does (CreateObject,
''' licence, profile, user, branch/client/year), runs one command from its command line and
''' signs off. Options before the command: --profile=NAME (default Demo), --client=N and
''' --year=N (default 1), --user=NAME.
''' </summary>
Module Program

    ''' <summary>
    ''' The leading "--" options are kept at module level because Topal reads its topal-* settings
    ''' from them long after Main has parsed them.
    ''' </summary>
    Private opts As List(Of String)

    Function Main(args As String()) As Integer
        ' TakeWhile stops at the first argument without "--", so an option placed after the
        ' command belongs to the command. For example, "--client=2 tree group --year=3" gives opts
        ' {--client=2} and cmd {tree, group, --year=3}.
        opts = args.TakeWhile(Function(a) a.StartsWith("--")).ToList()
        ' Skipping opts.Count arguments works because opts is always a prefix of args.
        Dim cmd = args.Skip(opts.Count).ToArray()
        ' With no command, only the usage is printed and 2 is returned, before any Api object is
        ' created. Main otherwise returns 0 on success and 1 on any exception.
        If cmd.Length = 0 Then
            Console.WriteLine("usage: ColumnaHost [--profile=NAME] [--client=N] [--year=N] [--user=NAME] <command> [args]")
            Console.WriteLine("commands: licence | language <D|F|I|E> | periods <start> <end> | period <1-4> <date> | zip <zip> <root> <files...> | unzip <zip> <dir> | signin | signoff")
            Console.WriteLine("          client new <name> | year new <from> <to> | list <collection> | setting get|set <name> [value] | copy-asset <key> | files export|import <dir> | deleteref <column> <value>")
            Console.WriteLine("          label settings | label print <assetKey>")
            Console.WriteLine("          fibu init|base|conn|manager|import | fibu export <date> <account> <contra> <text> <amount> [costcentre]")
            Console.WriteLine("          wpf tree|locations|orgunits|clients|years|modules|licence|contacttypes")
            Console.WriteLine("          locations | orgunits | group new <groupKey> <level> | group edit <key> | account new | account edit|copy <key> [pool]")
            Console.WriteLine("          method new | method edit <id> [viewonly] | manual <methodId> <assetId> <planId> <col> | customfields <groupKey>")
            Console.WriteLine("          assets | asset <key> | groupdetails <key> | history <assetKey> | plans <assetKey> [C|F|B|M]")
            Console.WriteLine("          attach <assetId> | bookings <assetKey> | locations-panel")
            Console.WriteLine("          tree <group|location|orgunit> [parentKey] | sort <manual|alphabetical|status|inventory> | move <key> <newParentKey> [tree type] | find <field> <text> [tree type] | filter <group|location|orgunit> <key> [subKey]")
            Console.WriteLine("          topal profile|ranges <cesFile> | topal import <cesFile> [pool-only] | topal connect <server> <captureAccount...> | topal invoices")
            Console.WriteLine("          topal export <cesFile> <docNr|0> <date> <account> <contraAccount> <text> <amount> [costCentre] [compound]")
            Console.WriteLine("          credi wizard <assetId|0> [groupKey [subGroupKey]] | credi invest|review <assetId> | credi list | credi accounts | credi options")
            Console.WriteLine("          (Topal server side: --topal=PROFILE (Topal) --topal-user=NAME --topal-password=PW --topal-client=N --topal-year=N --topal-range=NAME)")
            Return 2
        End If

        ' app is an Object from CreateObject, so every member call on it is bound late, at run
        ' time, and a misspelt member fails only when that command runs.
        Dim app = CreateObject("Columna.Api")
        Try
            Console.WriteLine("ReadLicense: " & app.ReadLicense())
            app.ProfileName = Opt(opts, "profile", "Demo")
            app.CurrentUser = Opt(opts, "user", Environment.UserName)
            app.BranchNumber = 1
            ' A non-numeric --client or --year makes CInt throw. Main reports this as exit code 1,
            ' and the Finally block still signs the user off.
            app.ClientNumber = CInt(Opt(opts, "client", "1"))
            app.BusinessYearNr = CInt(Opt(opts, "year", "1"))
            Run(app, cmd)
            Return 0
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
            Return 1
        Finally
            ' Finally runs after success and after failure alike. Every command, "signoff"
            ' included, is signed off here. If the failure came before CurrentUser was set, the
            ' sign-off uses whatever CurrentUser held then.
            app.RegisterSignOff(app.CurrentUser)
            app.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The Substring skips "--", the name and "=". For example, "--client=12" with name "client" (6
    ''' letters) gives Substring(9) = "12". The first match wins when an option is repeated, and
    ''' "--client" without "=" never matches, so it falls back to the default.
    ''' </summary>
    Private Function Opt(opts As List(Of String), name As String, dflt As String) As String
        Dim o = opts.FirstOrDefault(Function(a) a.StartsWith("--" & name & "="))
        Return If(o Is Nothing, dflt, o.Substring(name.Length + 3))
    End Function

    Private Sub Run(app As Object, cmd As String())
        ' A command with too few arguments throws IndexOutOfRangeException when cmd(n) is read,
        ' and Main reports that as exit code 1.
        Select Case cmd(0)
            Case "licence"
                Console.WriteLine("IsViewOnly: " & app.IsViewOnly)
                Console.WriteLine("LicensedCustomerName: " & app.LicensedCustomerName)
                Console.WriteLine("ActivatedModuleCode: " & app.GetActivatedModuleCode())
                Console.WriteLine("ValidModuleQuantity(1): " & app.GetValidModuleQuantity(1))
            Case "language"
                app.SetDisplayLanguage(cmd(1))
                Console.WriteLine("Culture: " & Threading.Thread.CurrentThread.CurrentCulture.Name)
            Case "periods"
                ' Date.Parse reads the dates in the thread's current culture, so the accepted
                ' format depends on the machine, or on an earlier SetDisplayLanguage in the same
                ' process.
                Dim s = Date.Parse(cmd(1)), e = Date.Parse(cmd(2))
                Console.WriteLine($"Months: {app.GetCountOfMonths(s, e)}, Quarters: {app.GetCountOfQuarters(s, e)}, Semesters: {app.GetCountOfSemesters(s, e)}")
            Case "period"
                Dim p = CInt(cmd(1))
                Dim d As Date = app.GetPeriodDate(p, Date.Parse(cmd(2)))
                ' The next period date is computed from the returned period date d, not from the
                ' date given on the command line.
                Console.WriteLine($"PeriodDate: {d:yyyy-MM-dd}, NextPeriodDate: {CDate(app.GetNextPeriodDate(p, d)):yyyy-MM-dd}")
            Case "zip"
                app.CreateZip(cmd.Skip(3).ToArray(), cmd(1), cmd(2))
                ' The count printed is the number of file arguments, not anything CreateZip
                ' reports.
                Console.WriteLine("Zipped " & (cmd.Length - 3) & " file(s) into " & cmd(1))
            Case "unzip"
                Console.WriteLine("Extracted: " & app.ExtractZip(cmd(1), cmd(2)))
            Case "signin"
                app.RegisterSignIn(app.CurrentUser)
                Console.WriteLine(If(app.LicCheckManager Is Nothing, "Sign-in not recorded: no licence check manager (demo state)", "Sign-in recorded: " & app.CurrentUser))
            Case "signoff"
                ' Nothing is done here; the actual sign-off happens in Main's Finally for every
                ' command.
                Console.WriteLine("Signing off: " & app.CurrentUser)
            Case "client"
                ' The word after "client" is not checked, so any word creates a client; cmd(2) is
                ' its name. The ClientId is printed after SaveClients.
                Dim c = app.AddNewClient()
                c.ClientName = cmd(2)
                Console.WriteLine($"SaveClients: {app.SaveClients()}, client {c.ClientId}: {c.ClientName}")
            Case "year"
                Dim y = app.AddNewBusinessYear()
                y.YearBeginning = Date.Parse(cmd(2))
                y.YearEnding = Date.Parse(cmd(3))
                Console.WriteLine($"SaveBusinessYears: {app.SaveBusinessYears()}, year {y.YearId}: {y}")
                ' The new year becomes the selected one first, so that CreateNewBussinesYearTable
                ' fills that year's booking groups from the profile in the user's language.
                ' Numbers the year already has are kept.
                app.BusinessYearNr = y.YearId
                Console.WriteLine($"CreateNewBussinesYearTable: {app.CreateNewBussinesYearTable()}, booking groups: {app.BookingGroups.Count}")
            Case "list"
                Dim n = 0
                ' CallByName reads the property named by cmd(1), so any enumerable collection of
                ' the Api can be listed by its property name.
                For Each itm In CallByName(app, cmd(1), CallType.Get)
                    n += 1
                    Dim props = itm.GetType().GetProperties()
                    ' Only those of the nine fixed property names that the item's type has are
                    ' printed, in the listed order. An item with none of them prints an empty
                    ' line.
                    Console.WriteLine(String.Join(", ", From f In {"Id", "Key", "SKey", "Number", "Name", "Description", "Value", "Beginning", "Ending"}
                                                        Let p = props.FirstOrDefault(Function(pi) pi.Name = f)
                                                        Where p IsNot Nothing Select $"{f}={p.GetValue(itm)}"))
                Next
                Console.WriteLine($"{n} item(s) in {cmd(1)}")
            Case "setting"
                ' Any word other than "set" acts as "get". After a set and save, the value is read
                ' back below, so the printed value shows what was stored.
                If cmd(1) = "set" Then
                    app.AnlProperties.SetPropertyValue(cmd(2), cmd(3), app.ClientNumber, app.BusinessYearNr)
                    Console.WriteLine("Save: " & app.AnlProperties.Save(False))
                End If
                Console.WriteLine($"{cmd(2)} = {app.AnlProperties.GetPropertyValue(cmd(2), "", app.ClientNumber, app.BusinessYearNr)}")
            Case "copy-asset"
                Dim copy = app.Assets.FindByKey(cmd(1)).Copy()
                Console.WriteLine($"Copied to {copy.Key}: {copy.Name}")
            Case "files"
                If cmd(1) = "export" Then
                    Console.WriteLine("Exported: " & app.ExportAllFileStoreData(cmd(2)))
                Else
                    Console.WriteLine("ImportAllFileStoreData: " & app.ImportAllFileStoreData(cmd(2)) & ", client " & app.ClientNumber)
                End If
            Case "deleteref"
                Console.WriteLine("DeleteRefData: " & app.DeleteRefData(cmd(1), cmd(2)))
            Case "label"
                If cmd(1) = "print" Then
                    Dim printer = CreateObject("Columna.PrintLabel")
                    printer.Application = app
                    Console.WriteLine($"IsActivated: {printer.IsActivated}, Print: {printer.Print(cmd(2))}")
                Else
                    ' The main program shows the settings control in its own window and saves on close.
                    Dim ctl = CreateObject("Columna.LabelPrinterSettings")
                    ' The window starts at the control's own size.
                    Using frm As New Windows.Forms.Form With {.Text = "Etiketten", .ClientSize = ctl.Size}
                        frm.Controls.Add(ctl)
                        ' The control gets Application only once the window is shown. On closing,
                        ' the control's settings are saved before AnlProperties is saved.
                        AddHandler frm.Shown, Sub() ctl.Application = app
                        AddHandler frm.FormClosing, Sub() Console.WriteLine($"SaveSettings: {ctl.SaveSettings()}, Save: {app.AnlProperties.Save(False)}")
                        frm.ShowDialog()
                    End Using
                End If
            Case "tree"
                Dim client = OpenTree(app, cmd(1))
                PrintTree(If(cmd.Length > 2, FindNode(client, cmd(2)), client), "")
            Case "sort"
                ' The values the tree sort setting (client_year_GruppenTVSort) is stored with.
                Dim value = {"", "Sorted", "Sorted nach Anlagenstatus", "Sorted-Inventar"}(Array.IndexOf({"manual", "alphabetical", "status", "inventory"}, cmd(1)))
                app.AnlProperties.SetPropertyValue("GruppenTVSort", value, app.ClientNumber, app.BusinessYearNr)
                ' The setting is stored first and the tree sort is updated after it, and the group
                ' tree is printed whichever tree was open before.
                app.UpdateTreeSort()
                Console.WriteLine("TreeSort: " & app.TreeSort.ToString())
                PrintTree(OpenTree(app, "group"), "")
            Case "move"
                ' The tree view's drop of one node onto another.
                Dim client = OpenTree(app, If(cmd.Length > 3, cmd(3), "group"))
                Dim src As TreeNode = FindNode(client, cmd(1)), dst As TreeNode = FindNode(client, cmd(2))
                ' The two-operand If prints DropOnto's result, or "refused" when that result is
                ' Nothing.
                Console.WriteLine("DropOnto: " & If(src.DropOnto(dst, client), "refused"))
                PrintTree(client, "")
            Case "find"
                OpenTree(app, If(cmd.Length > 3, cmd(3), "group"))
                Dim f As SearchAndFilterHelper = app.FilterHelper
                ' The field name is matched ignoring case and must name a SearchField member, or
                ' Enum.Parse throws.
                f.SearchField = [Enum].Parse(GetType(SearchField), cmd(1), True)
                f.SearchRequest = cmd(2)
                ' Each step starts from the state the previous one left: forward twice, then back
                ' once.
                For Each stp In {"next", "next", "previous"}
                    Dim hit = If(stp = "next", f.FindNextAsset(), f.FindPreviousAsset())
                    ' The null-conditional operators print blanks when no asset is found, and the
                    ' search state is still printed.
                    Console.WriteLine($"{stp}: {hit?.DisplayName} [{hit?.Key}] {f.SearchResultState}")
                Next
            Case "filter"
                ' As chosen in the filter combo boxes: main item, optionally a sub item.
                Dim client = OpenTree(app, cmd(1))
                ' Because Enum.Parse ignores case, n is the TreeType member name as the enum
                ' spells it. The helper's members are reached by building names from it: for a
                ' member spelt Group they would be GroupFilterItems, SelGroupFilter,
                ' SubGroupFilterItems, SelSubGroupFilter and GroupFilterState.
                Dim f As SearchAndFilterHelper = app.FilterHelper, n = client.TreeType.ToString()
                f.TreeTypeFilter = client.TreeType
                ' First throws InvalidOperationException when no main item has the key, which ends
                ' the command with exit code 1.
                CallByName(f, $"Sel{n}Filter", CallType.Let, CType(CallByName(f, n & "FilterItems", CallType.Get), IEnumerable(Of FilterItem)).First(Function(i) i.Key = cmd(2)))
                ' The sub items are walked as plain objects whose Value, read late-bound, is kept
                ' only where it is a FilterItem. The sub item is chosen after the main item, in
                ' the same order as the combo boxes.
                If cmd.Length > 3 Then CallByName(f, $"SelSub{n}Filter", CallType.Let, CType(CallByName(f, $"Sub{n}FilterItems", CallType.Get), IEnumerable).Cast(Of Object).Select(Function(c) c.Value).OfType(Of FilterItem).First(Function(i) i.Key = cmd(3)))
                f.RunFilter()
                Console.WriteLine("Filter: " & CallByName(f, n & "FilterState", CallType.Get))
                PrintTree(client, "")
            Case "locations"
                CreateObject("Columna.LocationsOrgUnitsDataManager").OpenFormLocations(app)
            Case "orgunits"
                CreateObject("Columna.LocationsOrgUnitsDataManager").OpenFormOrgUnits(app)
            Case "group"
                Dim mgr = CreateObject("Columna.LocationsOrgUnitsDataManager")
                If cmd(1) = "new" Then
                    Console.WriteLine("NewGroup: " & mgr.NewGroup(app, cmd(2), CInt(cmd(3))))
                Else
                    mgr.EditGroup(app, cmd(2))
                End If
            Case "account"
                Dim mgr = CreateObject("Columna.AccountDataManager")
                Select Case cmd(1)
                    Case "new" : mgr.CreateNewAccount(app)
                    ' "pool" counts wherever it appears among the arguments, not only in the
                    ' position after the key.
                    Case "edit" : mgr.EditAccountData(app, cmd(2), cmd.Contains("pool"))
                    Case "copy" : mgr.CopyAccount(app, cmd(2), cmd.Contains("pool"))
                End Select
            Case "method"
                Dim mgr = CreateObject("Columna.ManualDepreciationManager")
                If cmd(1) = "new" Then
                    mgr.NewDepreciationMethod(app)
                Else
                    mgr.EditDepreciationMethod(CInt(cmd(2)), cmd.Contains("viewonly"), app)
                End If
            Case "manual"
                Dim mgr = CreateObject("Columna.ManualDepreciationManager")
                Console.WriteLine("EditManualMethodValues: " & mgr.EditManualMethodValues(CInt(cmd(1)), CInt(cmd(2)), CInt(cmd(3)), CInt(cmd(4)), app))
            Case "wpf"
                ' Mono has no WPF: each window stops where WPF is first needed; the calls are the main program's.
                Try
                    ' Contact types take a separate path because the locations manager opens them,
                    ' not the window manager.
                    If cmd(1) = "contacttypes" Then WpfContactTypes(app) Else Wpf(app, cmd(1))
                Catch ex As Exception
                    ' GetBaseException shows the innermost cause rather than an outer wrapper
                    ' exception.
                    Console.WriteLine("WPF is not available here: " & ex.GetBaseException().Message)
                End Try
            Case "customfields"
                ' Nothing in the parts opens the custom input fields of a group: the main program does.
                Using frm As New Ixtelix.Columna.Api.UI.FormСustomFields
                    frm.ControlCustomFields1.App = app
                    frm.ControlCustomFields1.ParentKey = cmd(1)
                    frm.ControlCustomFields1.DataSource = app.CustomFields
                    frm.ShowDialog()
                End Using
            Case "assets"
                ' The asset tree: its buttons open the search and the legend, a double-click an asset or a group.
                Using frm As New Ixtelix.Columna.Api.UI.FormAssetsTree
                    frm.ControlAssetsTree1.App = app
                    frm.ShowDialog()
                End Using
            Case "asset"
                ' The asset window as the tree opens it; closing it asks to save the changes.
                Using tree As New Ixtelix.Columna.Api.UI.ControlAssetsTree With {.App = app}
                    tree.OpenAsset(app.Assets.FindByKey(cmd(1)))
                    ' Application.Run runs a message loop on the form that OpenAsset prepared,
                    ' until that form closes, instead of showing it as a dialog.
                    Windows.Forms.Application.Run(tree.FormAssetData)
                End Using
            Case "groupdetails"
                Using frm As New Ixtelix.Columna.Api.UI.FormGroupDetails
                    frm.ControlGroupDetails1.App = app
                    frm.ControlGroupDetails1.Group = app.Groups.FindByKey(cmd(1))
                    frm.ShowDialog()
                End Using
            Case "history"
                ' The main program shows an asset's history bookings and saves them after.
                Using frm As New Ixtelix.Columna.Api.UI.FormHistoryBooking
                    frm.ControlHistoryBooking1.App = app
                    frm.ControlHistoryBooking1.Asset = app.Assets.FindByKey(cmd(1))
                    frm.ShowDialog()
                End Using
                ' The bookings are saved after the dialog whichever way it was closed.
                Console.WriteLine("Save: " & app.Bookings.Save(False))
            Case "plans"
                ' The main program shows an asset's plans, of one ledger if given, and saves them after.
                Using frm As New Ixtelix.Columna.Api.UI.FormDepreciationPlans
                    Dim id As Integer = app.Assets.FindByKey(cmd(1)).Id
                    ' Casting to DepreciationPlans and capturing the asset id as an Integer make
                    ' the filter early-bound, although app is an Object here.
                    frm.ControlDepreciationPlans1.DataSource = CType(app.DepreciationPlans, DepreciationPlans).Where(Function(p) p.AssetId = id).ToList()
                    ' Without a ledger letter, Type is Nothing, so the plans of all ledgers are
                    ' shown.
                    frm.ControlDepreciationPlans1.Type = If(cmd.Length > 2, cmd(2), Nothing)
                    frm.ShowDialog()
                End Using
                Console.WriteLine("Save: " & app.DepreciationPlans.Save(False))
            Case "fibu"
                ' The main program talks to the fibu interface through its COM interface.
                Dim fibu As Ixtelix.Columna.Interface.IColumnaInterface = CreateObject("Columna.ColumnaFibuInterface")
                fibu.App = app
                ' Initialize runs before every subcommand. "fibu init" matches no Case below, so
                ' it only initializes.
                Console.WriteLine("Initialize: " & fibu.Initialize())
                Select Case cmd(1)
                    Case "base"
                        fibu.SetupBaseConnection()
                        Console.WriteLine("mirus_url: " & app.AnlProperties.GetValue("mirus_url", 0, 0))
                    Case "conn"
                        fibu.SetupConnection()
                        For Each c In app.SelectedBusinessYear.FibuConnections
                            Console.WriteLine($"Fibu connection: {c.ConnectionInfo}, {c.DateFrom:d} - {c.DateTo:d}, Nr.-Kreis {c.NumberRange}")
                        Next
                    Case "manager" : fibu.OpenConnectionManager()
                    Case "import"
                        fibu.ImportAccounts()
                        Console.WriteLine(app.PoolAccounts.Count & " pool account(s)")
                    ' The amount is parsed with CSng in the current culture, so it is single
                    ' precision before it is exported.
                    Case "export" : Console.WriteLine("ExportBuchung: " & fibu.ExportBuchung(Date.Parse(cmd(2)), cmd(3), cmd(4), cmd(5), CSng(cmd(6)), If(cmd.Length > 7, cmd(7), "")))
                End Select
            Case "attach"
                ' The attachments of an asset (by id); the main program saves them when its window closes.
                ShowPanel(Function() New Ixtelix.Columna.FileViewer.WrapperCtl.FileViewerWrapperCtrl,
                          Sub(ctl)
                              ctl.Application = app
                              ctl.AssetId = CInt(cmd(1))
                          End Sub,
                          Sub(ctl)
                              Console.WriteLine("HasChanges: " & ctl.HasChanges)
                              ' Save is called only when the control reports changes.
                              If ctl.HasChanges Then ctl.Save()
                          End Sub)
            Case "bookings"
                ShowPanel(Function() New Ixtelix.Columna.FileViewer.WrapperCtl.BookingWrapperCtrl, Sub(ctl) ctl.InitBookingControl(app, cmd(1)))
            Case "locations-panel"
                ShowPanel(Function() New Ixtelix.Columna.FileViewer.WrapperCtl.LocationsWrapperCtrl, Sub(ctl) ctl.InitLocationsControl(app))
            Case "topal"
                Topal(app, cmd)
            Case "credi"
                Credi(app, cmd)
            Case Else
                Throw New ArgumentException("unknown command " & cmd(0))
        End Select
    End Sub

    ''' <summary>The contact types, which the locations manager opens (not on its COM interface).</summary>
    Private Sub WpfContactTypes(app As Application)
        Call New Ixtelix.Columna.Api.UI.LocationsOrgUnitsDataManager(app).OpenContactTypesWindow(app)
    End Sub

    ''' <summary>The window manager's WPF windows, App set first.</summary>
    Private Sub Wpf(app As Application, window As String)
        Dim wm As New Ixtelix.Columna.Api.UI.WindowManager With {.App = app}
        Select Case window
            Case "tree" : wm.OpenAssetTreeWindow()
            Case "locations" : wm.OpenLocationsWindow()
            Case "orgunits" : wm.OpenOrgUnitsWindow()
            Case "clients" : wm.OpenClientWindow()
            Case "years" : wm.OpenBusinessYearsWindow()
            Case "modules" : Console.WriteLine("OpenActivatedModulesWindow: " & wm.OpenActivatedModulesWindow())
            Case "licence" : wm.OpenLicenseInformationWindow()
        End Select
    End Sub

    ''' <summary>
    ''' The main program drives the Topal import and export over COM and loads open invoices through
    ''' TopalManager; "connect" stores what its Fibu connection and CrediCapture settings store.
    ''' </summary>
    Private Sub Topal(app As Object, cmd As String())
        Select Case cmd(1)
            Case "connect"
                ' The server given as cmd(2) becomes the connection info of a new Fibu connection
                ' of the selected year.
                Dim conn = app.SelectedBusinessYear.FibuConnections.AddNew()
                conn.ConnectionInfo = cmd(2)
                conn.Username = Opt(opts, "topal-user", "")
                conn.Password = Opt(opts, "topal-password", "")
                conn.ExternalClientNumber = CInt(Opt(opts, "topal-client", "1"))
                conn.ExternalBusinessYearNr = CInt(Opt(opts, "topal-year", "1"))
                Console.WriteLine("Fibu connection saved: " & app.SelectedBusinessYear.FibuConnections.Save(False))
                For Each nr In cmd.Skip(3)
                    ' Each argument after the server becomes the Id of a new CrediCapture account.
                    app.CrediCaptureAccounts.AddNew().Id = nr
                Next
                Console.WriteLine("CrediCapture accounts saved: " & app.CrediCaptureAccounts.Save(False))
            Case "invoices"
                Dim mgr As Ixtelix.Columna.CrediCapture.IManager = New Ixtelix.Columna.CrediCapture.Topal.TopalManager(app)
                mgr.LoadOpenInvoices(0)
                For Each inv In app.OpenInvoices
                    Console.WriteLine($"{inv.Id}: {inv.CreditorName}, {inv.Text}, {inv.InvoiceAmount:0.00} (account {inv.AccountNr}, document {inv.DocId}, taken over {inv.OverTaken})")
                Next
                Console.WriteLine(app.OpenInvoices.Count & " open invoice(s)")
            Case Else
                ' Case Else covers profile, ranges, import and export. Any other word creates a
                ' TopalImport, matches no inner Case, and is only disposed.
                Dim export = cmd(1) = "export"
                Dim topal = CreateObject(If(export, "Columna.TopalExport", "Columna.TopalImport"))
                ' The import reads from the Topal side (From) into the selected client and year (To); the export writes to it.
                Dim columna = {CInt(app.ClientNumber), CInt(app.BusinessYearNr)}, server = {CInt(Opt(opts, "topal-client", "1")), CInt(Opt(opts, "topal-year", "1"))}
                ' From and To are swapped by direction. For example, with client 2, year 5,
                ' --topal-client=7 and --topal-year=3, export gives From 2/5 and To 7/3, and
                ' import gives From 7/3 and To 2/5. TopalExport logs in to ToClient and
                ' ToBusinessYear.
                Dim src = If(export, columna, server), dst = If(export, server, columna)
                topal.FromClient = src(0) : topal.FromBusinessYear = src(1) : topal.ToClient = dst(0) : topal.ToBusinessYear = dst(1)
                topal.ProfileName = app.ProfileName
                topal.TopalProfileName = Opt(opts, "topal", "Topal")
                topal.UserName = Opt(opts, "topal-user", "")
                topal.Password = Opt(opts, "topal-password", "")
                Select Case cmd(1)
                    Case "profile" : Console.WriteLine($"CheckTopalProfile: {topal.CheckTopalProfile(cmd(2))}, profile {topal.TopalProfileName}, server {topal.IP}")
                    Case "ranges" : Console.WriteLine("Number ranges: " & String.Join(", ", CType(topal.FillNumberRange(cmd(2)), String())))
                    Case "import"
                        ' Accounts and cost centres are imported unless "pool-only" appears among
                        ' the arguments.
                        Console.WriteLine("ImportAccountsAndCostcenter: " & topal.ImportAccountsAndCostcenter(cmd(2), Not cmd.Contains("pool-only"), 0))
                        Console.WriteLine($"{app.Accounts.Count} account(s), {app.PoolAccounts.Count} pool account(s)")
                    Case "export"
                        topal.NumberRangeName = Opt(opts, "topal-range", "")
                        ' CheckTopalProfile sets the IP that Login is then given, and AndAlso
                        ' makes Login run only after the profile has been found.
                        If topal.CheckTopalProfile(cmd(2)) AndAlso topal.Login(topal.IP, topal.UserName, topal.Password) Then
                            ' docNr 0 takes the next number of --topal-range. "compound" counts
                            ' only as the eleventh argument, so a cost-centre argument, which may
                            ' be empty, must come before it.
                            Console.WriteLine("ExportBooking: " & topal.ExportBooking(CInt(cmd(3)), Date.Parse(cmd(4)), cmd(5), cmd(6), cmd(7), CDec(cmd(8)),
                                                                             If(cmd.Length > 9, cmd(9), ""), cmd.Length > 10 AndAlso cmd(10) = "compound"))
                        End If
                        ' LastError is printed also when the profile check or the login failed, or
                        ' for a subcommand that set it.
                        If topal.LastError <> "" Then Console.WriteLine("LastError: " & topal.LastError)
                End Select
                ' Dispose logs the export out. It is not in a Finally block, so an exception above
                ' skips it.
                topal.Dispose()
        End Select
    End Sub

    ''' <summary>
    ''' CrediCapture as the main program opens it: the COM form manager for the takeover wizard, the
    ''' investments and the review of an asset (its events printed), the ActiveX list, accounts and
    ''' options controls in a window of its own (the options are saved when it closes).
    ''' </summary>
    Private Sub Credi(app As Application, cmd As String())
        ' The form manager is created through its COM ProgId and then used through its class type,
        ' so the event handlers below bind early.
        Dim credi As Ixtelix.Columna.CrediCapture.UI.FormManager = CreateObject("Columna.CrediCapture")
        credi.Application = app
        ' Setting Manager here means the form manager never creates one of its own, and the
        ' options control below reads and saves this same instance.
        credi.Manager = New Ixtelix.Columna.CrediCapture.Manager With {.Application = app}
        AddHandler credi.CrediCaptureStartWizard, Sub() Console.WriteLine("CrediCaptureStartWizard")
        ' The ByRef cancel is left unchanged, so each progress step goes on.
        AddHandler credi.CrediCaptureProgress, Sub(id As String, assetId As Integer, ByRef cancel As Boolean) Console.WriteLine($"CrediCaptureProgress: invoice {id}, new asset {assetId}")
        AddHandler credi.CrediCaptureEndWizard, Sub(canceled) Console.WriteLine("CrediCaptureEndWizard: canceled " & canceled)
        Select Case cmd(1)
            Case "wizard"
                ' Missing group keys are passed as "", not Nothing, and handle 0 gives the dialog
                ' no owner window from the host.
                Console.WriteLine("StartCrediCapture: " & credi.StartCrediCapture(CInt(cmd(2)), If(cmd.Length > 3, cmd(3), ""), If(cmd.Length > 4, cmd(4), ""), 0))
            Case "invest"
                ' TakeInvestmentsFromOP returns Nothing when cancelled; If turns that into an
                ' empty array, so an empty list is printed.
                Console.WriteLine("New bookings: " & String.Join(", ", If(credi.TakeInvestmentsFromOP(0, CInt(cmd(2))), {})))
            Case "review"
                credi.GetOpenInvoicesByAsset(CInt(cmd(2)))
            Case Else
                ' Only "list" and "accounts" are matched; any other word, "options" included,
                ' opens the takeover-options control.
                Dim ctl = CreateObject(If(cmd(1) = "list", "Columna.ControlOpenInvoices", If(cmd(1) = "accounts", "Columna.ControlCrediCaptureAccounts", "Taldadex.CtrlOverTakeOptWithGroups")))
                Using frm As New Windows.Forms.Form With {.Text = "CrediCapture", .ClientSize = ctl.Size}
                    ' The ClientSize was taken from the control before docking, so Fill keeps the
                    ' control at its own size until the window is resized.
                    ctl.Dock = Windows.Forms.DockStyle.Fill
                    frm.Controls.Add(ctl)
                    Select Case cmd(1)
                        Case "list"
                            ctl.OpenInvoices = app.OpenInvoices
                            ctl.CrediCaptureAccounts = app.CrediCaptureAccounts
                        Case "accounts"
                            ctl.PoolAccounts = app.PoolAccounts
                            ctl.CrediCaptureAccounts = app.CrediCaptureAccounts
                        Case Else
                            ctl.Application = app
                            ctl.OverTakeOptions = credi.Manager.OverTakeOptions
                            ' Mono cancels the close while a bound box fails validation (a blank subgroup); this window closes anyway.
                            AddHandler frm.FormClosing, Sub(s, e)
                                                            ' The options are saved on every close, confirmed or
                                                            ' not, and the close goes ahead.
                                                            credi.Manager.SaveOverTakeOptions()
                                                            e.Cancel = False
                                                        End Sub
                    End Select
                    frm.ShowDialog()
                End Using
        End Select
        ' After every subcommand, the invoices and CrediCapture accounts are printed, so their
        ' effect on takeover state, asset and accounts shows.
        For Each inv As OpenInvoice In app.OpenInvoices
            Console.WriteLine($"{inv.Id}: {inv.CreditorName}, {inv.Text}, {inv.AmountExclVAT:0.00} (show {inv.Show}, taken over {inv.OverTaken} by asset {inv.AssetId} as {inv.AcceptedAccountingType})")
        Next
        For Each acc As CrediCaptureAccount In app.CrediCaptureAccounts
            Console.WriteLine($"CrediCapture account {acc.Id} {acc.Name}")
        Next
    End Sub

    ''' <summary>
    ''' The main program creates the ActiveX panels (004, Columna.FileViewerWrapperCtrl, .BookingWrapperCtrl,
    ''' .LocationsWrapperCtrl) in a window of its own and sizes them with PBResize. They host WPF views
    ''' through WindowsFormsIntegration, which Mono lacks: there the panel is not created, which is printed.
    ''' </summary>
    Private Sub ShowPanel(create As Func(Of Object), init As Action(Of Object), Optional closing As Action(Of Object) = Nothing)
        Dim ctl As Object
        Try
            ctl = create()
        Catch ex As TypeLoadException
            Console.WriteLine("Panel not created: " & ex.Message)
            Return
        End Try
        ' Every panel window starts at a fixed 800 by 480 client area.
        Using frm As New Windows.Forms.Form With {.Text = ctl.GetType().Name, .ClientSize = New Drawing.Size(800, 480)}
            frm.Controls.Add(ctl)
            init(ctl)
            ' PBResize is called once, after init, with the window's client size. Nothing calls it
            ' again when the window is resized.
            ctl.PBResize(frm.ClientSize.Width, frm.ClientSize.Height)
            ' The closing action runs on FormClosing, while the control is still in the form and
            ' not yet disposed.
            If closing IsNot Nothing Then AddHandler frm.FormClosing, Sub() closing(ctl)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>Opens the tree as the tree view does: shared filter helper, tree type, sort-number check.</summary>
    Private Function OpenTree(app As Application, treeType As String) As Client
        ' The filter helper is created only when none exists, so find and filter see the state of
        ' the tree last opened in this process.
        If app.FilterHelper Is Nothing Then app.FilterHelper = New SearchAndFilterHelper(app)
        ' The tree type is set on the selected client before CheckSortNr, so the sort numbers of
        ' that tree are the ones checked.
        app.SelectedClient.TreeType = [Enum].Parse(GetType(TreeType), treeType, True)
        app.SelectedClient.CheckSortNr()
        Return app.SelectedClient
    End Function

    Private Function FindNode(root As ITreeNode, key As String) As ITreeNode
        ' The search is depth-first from the root's children, so the root itself is never matched.
        ' Each node's children are loaded before they are pushed, and an unknown key throws,
        ' ending the command with exit code 1.
        Dim stack As New Stack(Of ITreeNode)(root.Nodes)
        While stack.Count > 0
            Dim n = stack.Pop()
            n.LoadNodes(False)
            If n.Key = key Then Return n
            For Each c In n.Nodes
                stack.Push(c)
            Next
        End While
        Throw New ArgumentException("no tree node " & key)
    End Function

    ''' <summary>Siblings in the order the tree view shows them (TreeItemsSourceConverter): type, sort value, name.</summary>
    Private Sub PrintTree(node As ITreeNode, indent As String)
        ' Ordering TvType descending puts groups (1) above assets (0); siblings of the same type
        ' then go by sort value and then by name.
        For Each n In node.Nodes.OrderByDescending(Function(x) x.TvType).ThenBy(Function(x) x.SortValue).ThenBy(Function(x) x.DisplayName).ToList()
            ' The children are loaded before printing, so ChildernCount and the recursion below
            ' see them.
            n.LoadNodes(False)
            Console.WriteLine($"{indent}{n.DisplayName} [{n.Key}] {n.NodeType}, sort {n.SortNr}, children {n.ChildernCount}")
            PrintTree(n, indent & "  ")
        Next
    End Sub

End Module
