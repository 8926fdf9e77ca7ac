Imports System.Reflection
Imports System.Xml.Linq
Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.Interface
Imports Ixtelix.ThirdParty.PreInterface
Imports Xunit

''' <summary>
''' 006: the fibu interface against an accounting-service stand-in (a store file in the test's
''' folder) and a Demo database of the test's own with client 1, business year 2024 and the fibu
''' type Mirus.
''' </summary>
Public Class FibuTests
    Implements IDisposable

    ''' <summary>
    ''' Being Shared, one Guid serves every test of the class in a run. It is written into the store
    ''' as the number range's oid.
    ''' </summary>
    Private Shared ReadOnly RangeOid As Guid = Guid.NewGuid()
    ''' <summary>
    ''' xUnit makes a new instance per test, so each test starts its own Api on a fresh Demo
    ''' database.
    ''' </summary>
    Private ReadOnly app As Application = StartApiWithYear()
    ''' <summary>
    ''' Field initializers run in order. StartApiWithYear has therefore already set COLUMNA_PROFILES
    ''' when this reads it, and the store lands in that test's folder.
    ''' </summary>
    Private ReadOnly storeFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetEnvironmentVariable("COLUMNA_PROFILES")), "fibu-service.xml")

    Public Sub New()
        ' The variable points the service at the file before the file is written.
        Environment.SetEnvironmentVariable("FIBU_SERVICE_STORE", storeFile)
        ' Call lets the XML literal's Save run as a statement.
        Call <fibuService uri="https://fibu.invalid/fibuc" user="columna" password="geheim">
                 <client nr="10" name="Muster AG">
                     <year nr="2024" from="2024-01-01" to="2024-12-31">
                         <nrRange name="Anlagen" oid=<%= RangeOid %> last="500"/>
                         <account id="1500" name="Maschinen" balance="12000" subType="SollBestandskonto"/>
                         <account id="6800" name="Abschreibungen" subType="Betriebsaufwand"/>
                         <costCenter id="100" name="Produktion"/>
                         <costCenter id="900" name="Verwaltung"/>
                     </year>
                 </client>
             </fibuService>.Save(storeFile)
        ' Nothing in the parts stores the fibu type: the main program's setup does.
        RunSql("INSERT INTO [def_ver] ([dver_key], [dver_num]) VALUES ('fibu_typ', ?)", CInt(FibuTypes.Mirus))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the Api is the only cleanup this class does.
        app.Dispose()
    End Sub

    ''' <summary>Runs the two setup steps, then builds the handler anew as Initialize does.</summary>
    Private Function Connected() As FibuHandlerUI
        ' The setup handler does the two steps. A fresh handler then reads the stored results, as
        ' a new start would.
        Dim setup As New FibuHandlerUI(app, app.GetFibuType())
        setup.SetupBaseConnection()
        setup.SetupManGjahr()
        Return New FibuHandlerUI(app, app.GetFibuType())
    End Function

    <Fact>
    Public Sub WithoutABaseConnectionTheFibuIsNotReadyAndOldSettingsAreDropped()
        ' An old path setting is stored first, so the test can see it removed.
        app.AnlProperties.AddOrUpdateValue("fibu_path", 0, 0, "C:\Fibu")
        app.AnlProperties.Save(False)
        ' Building the handler and asking FibuIsReady without a base connection clears fibu_path.
        Assert.False(New FibuHandlerUI(app, app.GetFibuType()).FibuIsReady())
        Assert.Null(app.AnlProperties.GetValue("fibu_path", 0, 0))
    End Sub

    <Fact>
    Public Sub SetupStoresTheLoginAndReplacesTheYearsConnection()
        ' An old connection is saved first, so the single connection left afterwards shows it was
        ' replaced.
        app.SelectedBusinessYear.FibuConnections.AddNew().ConnectionInfo = "Alt"
        app.SelectedBusinessYear.FibuConnections.Save(False)
        Dim handler = Connected()
        Assert.True(handler.FibuIsReady())
        Assert.Equal("https://fibu.invalid/fibuc", app.AnlProperties.GetValue("mirus_url", 0, 0))
        app.SelectedBusinessYear.FibuConnections.Requery()
        Dim conn = app.SelectedBusinessYear.FibuConnections.Single()
        ' The connection info joins the client's name and the year.
        Assert.Equal("Muster AG 2024", conn.ConnectionInfo)
        Assert.Equal(10, conn.ExternalClientNumber)
        Assert.Equal("Anlagen", conn.NumberRange)
        ' A wrong stored password makes the next start not ready.
        app.AnlProperties.AddOrUpdateValue("mirus_password", 0, 0, "falsch")
        app.AnlProperties.Save(False)
        ' The wrong password is saved, so only a fresh handler picks it up.
        Assert.False(New FibuHandlerUI(app, app.GetFibuType()).FibuIsReady())
    End Sub

    <Fact>
    Public Sub ASecondImportUpdatesThePoolAccountsOfTheFirst()
        ' The import's fibu queries show WPF message boxes, which Mono cannot load, so the step
        ' that adds or updates the converted accounts runs here on its own.
        Dim import = GetType(FibuHandler).GetMethod("ImportPoolAccount", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' This turns one fibu account with the given balance into pool accounts, as the import
        ' would.
        Dim fromFibu = Function(balance As Double) BasicUtility.ConvertAll(Of NAccount, PoolAccount, KontoDenormalizer)(
            {New NAccount With {.Id = "1500", .Name = "Maschinen", .Balance = balance, .SubType = NSubType.SollBestandskonto}})
        Dim handler As New FibuHandler(app, app.GetFibuType())
        ' The counts go from {1, 0} to {0, 1} because the second run finds the account added by
        ' the first.
        Assert.Equal({1, 0}, import.Invoke(handler, {fromFibu(12000), app.PoolAccounts}))
        Assert.Equal({0, 1}, import.Invoke(handler, {fromFibu(9000), app.PoolAccounts}))
        app.PoolAccounts.Requery()
        ' The balance from the second run replaced the 12000.
        Assert.Equal(9000.0, app.PoolAccounts.Single().Balance)
    End Sub

    <Fact>
    Public Sub TheManagerClosesOnlyOnOneConnectionWithinTheYearWithANumberRange()
        Dim validator As New FibuConnValidator(app)
        Dim msg = ""
        ' Each check stops at the first failure and writes its text into msg.
        Assert.False(validator.CheckAll3(msg))
        Assert.Equal("Kein Fibu-Verzeichnis angegeben.", msg)
        Dim conn = app.SelectedBusinessYear.FibuConnections.AddNew()
        conn.DateFrom = #1/1/2023#
        conn.DateTo = #1/1/2024#
        ' 1/1/2023 to 1/1/2024 starts before the business year, so the date check fails.
        Assert.False(validator.CheckAll3(msg))
        Assert.Equal("Das Fibu-Verzeichnis liegt ausserhalb des Anlagenbuchhaltungs-GJs(01.2024 - 12.2024).", msg)
        ' Only DateTo changes here, and the next failure is already the number range although
        ' DateFrom still lies in 2023.
        conn.DateTo = #6/30/2024#
        Assert.False(validator.CheckAll3(msg))
        Assert.Equal("Kein gültigen NrKreis ausgewählt", msg)
        conn.NumberRange = "Anlagen"
        ' With the range name set, all three checks pass.
        Assert.True(validator.CheckAll3(msg))
    End Sub

End Class
