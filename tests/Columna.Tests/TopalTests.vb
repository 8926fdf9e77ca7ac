Imports System.Xml.Linq
Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.Interface.Topal
Imports Xunit

''' <summary>
''' 008: the Topal profile, number ranges, account import and booking export against a Topal
''' server stand-in (a store file in the test's folder) and a Demo database of the test's own.
''' </summary>
Public Class TopalTests
    Implements IDisposable

    Private ReadOnly app As Application = StartApi()
    ''' <summary>
    ''' The folder of the path in COLUMNA_PROFILES holds both files written below, so the profile
    ''' file and the store sit side by side.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.GetDirectoryName(Environment.GetEnvironmentVariable("COLUMNA_PROFILES"))
    Private ReadOnly cesFile As String = IO.Path.Combine(dir, "topal-ces.xml")
    Private ReadOnly storeFile As String = IO.Path.Combine(dir, "topal-test.xml")

    Public Sub New()
        ' The store folder is set before any import or export runs, and the profile's server value
        ' topal-test is the store file's name without its extension.
        Environment.SetEnvironmentVariable("TOPAL_SERVER_STORE", dir)
        ' The profile is stored as "Topal", but NewImport asks for "topal".
        ' TheProfileGivesTheServer shows that the check still finds it and rewrites
        ' TopalProfileName with the stored spelling.
        Call <profiles><profile name="Topal" server="topal-test"/></profiles>.Save(cesFile)
        ' Seven records are seeded here. ImportsActiveAccountsAndCostCentres expects four of them
        ' to arrive; the numRange is not counted, and ListsTheNumberRanges reads it.
        Server(<account id="1" code="1100" name="Debitoren" type="1"/>,
               <account id="2" code="2000" name="Kreditoren" type="3" balance="-500" startingBalance="-100"/>,
               <account id="3" code="3000" name="Alt" inactive="true"/>,
               <costCenter id="1" code="400" name="Verwaltung"/>,
               <costCenter id="2" code="500" name="Neubau" project="true"/>,
               <costCenter id="3" code="600" name="Umlage"><cell index="12" value="true"/></costCenter>,
               <costCenter id="4" code="700" name="Methode" method="true"/>,
               <numRange name="Anlagen" next="100"/>)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>Writes the server: user fibu/pw, client 3 with fiscal year 2024 holding the records.</summary>
    Private Sub Server(ParamArray records As XElement())
        ' Each call rewrites the whole store file, so a test that calls Server replaces the
        ' constructor's records instead of adding to them.
        Call <server><user name="fibu" password="pw"/><client id="3" name="Muster AG"><fiscalYear id="2024"><%= records %></fiscalYear></client></server>.Save(storeFile)
    End Sub

    Private Function NewImport(Optional password As String = "pw") As TopalImport
        ' The import reads from client 3 and fiscal year 2024, the ids that Server writes, and
        ' writes into client 1, year 1 of the Demo profile.
        Dim import = CType(CreateObject("Columna.TopalImport"), TopalImport)
        import.TopalProfileName = "topal"
        import.UserName = "fibu"
        import.Password = password
        import.FromClient = 3
        import.FromBusinessYear = 2024
        import.ToClient = 1
        import.ToBusinessYear = 1
        import.ProfileName = "Demo"
        Return import
    End Function

    Private Function Import(Optional password As String = "pw") As Integer
        ' The Using block disposes the import even when ImportAccountsAndCostcenter throws, as it
        ' does in ARefusedLoginEndsTheImport; the return value is the number of records taken
        ' over.
        Using topal = NewImport(password)
            Return topal.ImportAccountsAndCostcenter(cesFile, True, 0)
        End Using
    End Function

    <Fact>
    Public Sub TheProfileGivesTheServer()
        Dim topal = NewImport()
        Assert.True(topal.CheckTopalProfile(cesFile))
        Assert.Equal("Topal", topal.TopalProfileName)
        Assert.Equal("topal-test", topal.IP)
        topal.TopalProfileName = "Other"
        ' A profile name that is not in the file makes the check fail.
        Assert.False(topal.CheckTopalProfile(cesFile))
    End Sub

    <Fact>
    Public Sub ListsTheNumberRanges()
        Assert.Equal({"Anlagen"}, NewImport().FillNumberRange(cesFile))
    End Sub

    <Fact>
    Public Sub ImportsActiveAccountsAndCostCentres()
        ' The inactive account, the cost centre with cell 12 and the method are left out.
        Assert.Equal(4, Import())

        ' The import writes through its own object, so the collection is requeried before it is
        ' read.
        app.Accounts.Requery()
        ' The cost centres arrive in the Accounts collection under their codes, next to the two
        ' active accounts.
        Assert.Equal({"1100", "2000", "400", "500"}, app.Accounts.Select(Function(a) a.Id).OrderBy(Function(id) id))
        Dim creditors = app.Accounts.ItemById("2000", AccountingType.Fibu)
        Assert.Equal(AccountTypes.Supplier, creditors.Type)
        Assert.Equal(AccountSubTypes.CreditorCurrentAccount, creditors.SubType)
        ' Balance and balance forward come from the store's balance and startingBalance
        ' attributes.
        Assert.Equal(-500.0, creditors.Balance)
        Assert.Equal(-100.0, creditors.BalanaceForward)
        Assert.Equal(AccountTypes.Project, app.Accounts.ItemById("500", AccountingType.Fibu).Type)
        Assert.Equal(AccountTypes.CostCenter, app.Accounts.ItemById("400", AccountingType.Fibu).Type)
        ' Each of the four imported records also gets a pool account, every one with status 1.
        app.PoolAccounts.Requery()
        Assert.Equal(4, app.PoolAccounts.Count)
        Assert.All(app.PoolAccounts, Sub(p) Assert.Equal(1, p.Status))
    End Sub

    <Fact>
    Public Sub AnInactiveAccountIsSkipped()
        ' With only the inactive account on the server, nothing is imported and the Demo accounts
        ' stay empty.
        Server(<account id="3" code="3000" name="Alt" inactive="true"/>)
        Assert.Equal(0, Import())
        app.Accounts.Requery()
        Assert.Empty(app.Accounts)
    End Sub

    <Fact>
    Public Sub AReimportedAccountKeepsTheSubtypeOfANewOne()
        Server(<account id="9" code="2100" name="Quellensteuer" type="4"/>)
        Import()
        ' The second import finds the same server id again, counts it as one imported record and
        ' overwrites the name.
        Server(<account id="9" code="2100" name="Quellensteuer Personal" type="4"/>)
        Assert.Equal(1, Import())

        app.Accounts.Requery()
        Dim account = app.Accounts.Single()
        Assert.Equal("Quellensteuer Personal", account.Name)
        ' The subtype given on the first import is kept, both in the account and in its pool
        ' account.
        Assert.Equal(AccountSubTypes.WithholdingTaxHoldingAccount, account.SubType)
        app.PoolAccounts.Requery()
        Assert.Equal(AccountSubTypes.WithholdingTaxHoldingAccount, app.PoolAccounts.Single().SubType)
    End Sub

    <Fact>
    Public Sub ARefusedLoginEndsTheImport()
        ' A wrong password makes the import throw, and the Requery below shows that no account was
        ' written before the failure.
        Dim ex = Assert.Throws(Of InvalidOperationException)(Function() Import("wrong"))
        Assert.StartsWith("Login - Error: ", ex.Message)
        app.Accounts.Requery()
        Assert.Empty(app.Accounts)
    End Sub

    <Fact>
    Public Sub ExportsBookingsToTheServer()
        Using export = CType(CreateObject("Columna.TopalExport"), TopalExport)
            ' ToClient and ToBusinessYear point at the client and year that Server writes into the
            ' store.
            export.TopalProfileName = "Topal"
            export.ToClient = 3
            export.ToBusinessYear = 2024
            export.NumberRangeName = "Anlagen"
            Assert.True(export.CheckTopalProfile(cesFile))
            ' Unlike the import, Login reports a refused password by returning False instead of
            ' throwing.
            Assert.False(export.Login(export.IP, "fibu", "wrong"))
            Assert.True(export.Login(export.IP, "fibu", "pw"))
            ' Both checks return 0: one for an account marked inactive, one for a cost centre code
            ' the server does not have.
            Assert.Equal(0, export.CheckAccount("3000"))
            Assert.Equal(0, export.CheckCostCenter("999"))

            ' Document number 0 takes the next number of the range; a compound booking joins it.
            Dim docNr = export.ExportBooking(0, #12/31/2024#, "1100", "2000", "Abschreibung", 250D, "400")
            Assert.Equal(100, docNr)
            ' The trailing True adds this booking to the existing document number, so the same
            ' number comes back.
            Assert.Equal(docNr, export.ExportBooking(docNr, #12/31/2024#, "1100", "2000", "Zins", 20D, "", True))
            ' A booking on an existing number without that flag is refused with 0.
            Assert.Equal(0, export.ExportBooking(docNr, #12/31/2024#, "1100", "2000", "Doppelt", 1D))
            ' An inactive account refuses the booking, and LastError names the account code.
            Assert.Equal(0, export.ExportBooking(0, #12/31/2024#, "3000", "2000", "Inaktiv", 1D))
            Assert.Contains("3000", export.LastError)
        End Using

        Dim year = XDocument.Load(storeFile).Root.Element("client").Element("fiscalYear")
        ' Taking number 100 moved the range's next value to 101 in the store.
        Assert.Equal("101", year.Element("numRange").@next)
        Dim postings = year.Elements("transaction").Single(Function(t) t.@docNum = "100").Elements("posting").ToList()
        ' Each posting reads account id, cost centre id and rounded amount. The first booking of
        ' 250 on codes 1100/2000 with cost centre 400 gives 1:1:250 and 2:0:-250. The second
        ' booking has no cost centre, so both of its postings carry 0.
        Assert.Equal({"1:1:250", "2:0:-250", "1:0:20", "2:0:-20"},
                     postings.Select(Function(p) $"{p.@account}:{p.@costCenter}:{CDec(p.@amount):0}"))
    End Sub

End Class
