// Stand-in for the financial-accounting interface's query library (Ixtelix.ThirdParty.FibuInterface): queries of
// the accounting web service. The service is a local store file that the environment variable FIBU_SERVICE_STORE
// names (default %APPDATA%/Ixtelix/Fibu/service.xml); the connection address is compared, never contacted. No one
// can answer the setup dialogs here, so they take what they would offer: the service's own login, and the
// current (else the first) client, business year and number range.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Ixtelix.ThirdParty.PreInterface;

namespace Ixtelix.ThirdParty.FibuInterface
{
    public interface IQuery
    {
        void SetupBaseConnection();
        bool SetupManGjahr();
        bool ReadConnectionSettings(NConnection connection, bool baseOnly);
        NConnection GetConnectionSettings();
        bool IsReadyToQuery();
        NResult<IEnumerable<NAccount>> GetKontoList(bool includeInactive);
        NResult<IEnumerable<NAccount>> GetKostenstelleList();
        NResult<int> ImportBuchung(NBooking booking);
        NResult<IEnumerable<NNrRange>> GetNrKreisList();
    }

    public static class QueryFactory
    {
        public static IQuery CreateQueryInstance(FibuEnum fibuType)
        {
            if (fibuType == FibuEnum.MirusFibuc) return new FibucQuery();
            throw new NotSupportedException("Keine Fibu-Abfrage für den Fibu-Typ " + (int)fibuType + ".");
        }
    }

    /// <summary>
    /// Store file: &lt;fibuService uri user password&gt; with &lt;client nr name&gt;, each with &lt;year nr from to&gt;
    /// holding &lt;nrRange name oid last/&gt;, &lt;account id name balance subType oid inactive/&gt;,
    /// &lt;costCenter id name oid/&gt; and the &lt;booking belegNr date art nrRange&gt; documents written to it, each
    /// with &lt;position konto costCenter betrag sollhaben text/&gt;.
    /// </summary>
    internal class FibucQuery : IQuery
    {
        public const string StoreVariable = "FIBU_SERVICE_STORE";
        private NConnection _conn = new NConnection();
        private bool _loggedIn;
        private bool _ready;

        private static string StoreFile()
        {
            var file = Environment.GetEnvironmentVariable(StoreVariable);
            return string.IsNullOrWhiteSpace(file)
                ? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ixtelix", "Fibu", "service.xml")
                : file;
        }

        private static XDocument LoadStore() => File.Exists(StoreFile()) ? XDocument.Load(StoreFile()) : null;

        private static string Attr(XElement e, string name) => (string)e.Attribute(name) ?? "";

        private static XElement FindYear(XDocument store, int clientNr, int yearNr) =>
            store?.Root.Elements("client").Where(c => (int)c.Attribute("nr") == clientNr)
                .SelectMany(c => c.Elements("year")).FirstOrDefault(y => (int)y.Attribute("nr") == yearNr);

        private static bool LoginMatches(XDocument store, NConnection conn) =>
            store != null && conn != null &&
            string.Equals(Attr(store.Root, "uri").TrimEnd('/'), (conn.ConnectionUri ?? "").Trim().TrimEnd('/'), StringComparison.OrdinalIgnoreCase) &&
            Attr(store.Root, "user") == conn.Username && Attr(store.Root, "password") == conn.Password;

        private static NResult<T> Fail<T>(string message) => new NResult<T> { Code = NResponseCode.Error, Message = message };

        private static NResult<T> Ok<T>(T value) => new NResult<T> { Code = NResponseCode.Ok, Value = value };

        private static NConnection Copy(NConnection c) => new NConnection
        {
            ConnectionUri = c.ConnectionUri, Username = c.Username, Password = c.Password,
            ConnectionDescription = c.ConnectionDescription, FibuClientNr = c.FibuClientNr, FibuGjahr = c.FibuGjahr,
            GjahrFrom = c.GjahrFrom, GjahrTo = c.GjahrTo, NrKreis = c.NrKreis
        };

        /// <summary>The login dialog: logs in with the service's login.</summary>
        public void SetupBaseConnection()
        {
            var store = LoadStore();
            if (store == null) return;
            _conn.ConnectionUri = Attr(store.Root, "uri");
            _conn.Username = Attr(store.Root, "user");
            _conn.Password = Attr(store.Root, "password");
            _loggedIn = true;
            _ready = false;
        }

        /// <summary>The client and business-year dialog: False (cancelled) when not logged in or the service has
        /// no business year.</summary>
        public bool SetupManGjahr()
        {
            var store = LoadStore();
            if (!_loggedIn || !LoginMatches(store, _conn)) return false;
            var year = FindYear(store, _conn.FibuClientNr, _conn.FibuGjahr) ?? store.Root.Elements("client").Elements("year").FirstOrDefault();
            if (year == null) return false;
            var ranges = year.Elements("nrRange").Select(r => Attr(r, "name")).ToList();
            _conn.FibuClientNr = (int)year.Parent.Attribute("nr");
            _conn.FibuGjahr = (int)year.Attribute("nr");
            _conn.GjahrFrom = (DateTime)year.Attribute("from");
            _conn.GjahrTo = (DateTime)year.Attribute("to");
            _conn.ConnectionDescription = Attr(year.Parent, "name") + " " + _conn.FibuGjahr;
            _conn.NrKreis = ranges.Contains(_conn.NrKreis) ? _conn.NrKreis : ranges.FirstOrDefault() ?? "";
            _ready = true;
            return true;
        }

        /// <summary>Logs in with the given settings and, unless baseOnly, opens their client and business year.</summary>
        public bool ReadConnectionSettings(NConnection connection, bool baseOnly)
        {
            var store = LoadStore();
            _loggedIn = LoginMatches(store, connection);
            _ready = _loggedIn && !baseOnly && FindYear(store, connection.FibuClientNr, connection.FibuGjahr) != null;
            if (_loggedIn) _conn = Copy(connection);
            return _loggedIn && (baseOnly || _ready);
        }

        public NConnection GetConnectionSettings() => Copy(_conn);

        public bool IsReadyToQuery() => _ready;

        private NResult<IEnumerable<T>> List<T>(string element, Func<XElement, T> select, Func<XElement, bool> where = null)
        {
            var year = _ready ? FindYear(LoadStore(), _conn.FibuClientNr, _conn.FibuGjahr) : null;
            if (year == null) return Fail<IEnumerable<T>>("Keine Verbindung zum Fibu-Geschäftsjahr.");
            return Ok<IEnumerable<T>>(year.Elements(element).Where(where ?? (e => true)).Select(select).ToList());
        }

        private static NAccount ToAccount(XElement e) => new NAccount
        {
            Id = Attr(e, "id"), Name = Attr(e, "name"), Balance = (double?)e.Attribute("balance") ?? 0,
            Oid = (Guid?)e.Attribute("oid") ?? Guid.Empty,
            SubType = Enum.TryParse(Attr(e, "subType"), out NSubType t) ? t : NSubType.None
        };

        public NResult<IEnumerable<NAccount>> GetKontoList(bool includeInactive) =>
            List("account", ToAccount, e => includeInactive || !((bool?)e.Attribute("inactive") ?? false));

        public NResult<IEnumerable<NAccount>> GetKostenstelleList() => List("costCenter", ToAccount);

        public NResult<IEnumerable<NNrRange>> GetNrKreisList() =>
            List("nrRange", e => new NNrRange { Name = Attr(e, "name"), Oid = (Guid?)e.Attribute("oid") ?? Guid.Empty });

        /// <summary>Books a document: its number range, date, accounts and cost centres must exist in the
        /// business year and debit must equal credit. Returns the document number.</summary>
        public NResult<int> ImportBuchung(NBooking booking)
        {
            var store = LoadStore();
            var year = _ready ? FindYear(store, _conn.FibuClientNr, _conn.FibuGjahr) : null;
            if (year == null) return Fail<int>("Keine Verbindung zum Fibu-Geschäftsjahr.");
            var range = year.Elements("nrRange").FirstOrDefault(r => ((Guid?)r.Attribute("oid") ?? Guid.Empty) == booking.OidnrKreis && booking.OidnrKreis != Guid.Empty);
            if (range == null) return Fail<int>("Kein gültiger Nummernkreis.");
            if (booking.Datum < (DateTime)year.Attribute("from") || booking.Datum > (DateTime)year.Attribute("to"))
                return Fail<int>("Das Belegdatum liegt ausserhalb des Fibu-Geschäftsjahres.");
            var positions = (booking.Positionen ?? Enumerable.Empty<NBookPosition>()).ToList();
            var accounts = new HashSet<string>(year.Elements("account").Select(a => Attr(a, "id")));
            var costCenters = new HashSet<string>(year.Elements("costCenter").Select(a => Attr(a, "id")));
            var unknown = positions.FirstOrDefault(p => !accounts.Contains(p.KontoNr ?? "") ||
                                                        (!string.IsNullOrEmpty(p.CostCenterNr) && !costCenters.Contains(p.CostCenterNr)));
            if (positions.Count == 0 || unknown != null)
                return Fail<int>(string.Format("Unbekanntes Konto oder Kostenstelle: {0} {1}", unknown?.KontoNr, unknown?.CostCenterNr));
            if (positions.Any(p => p.Sollhaben != 1 && p.Sollhaben != 2) ||
                positions.Where(p => p.Sollhaben == 1).Sum(p => p.Betrag) != positions.Where(p => p.Sollhaben == 2).Sum(p => p.Betrag))
                return Fail<int>("Soll und Haben sind nicht ausgeglichen.");
            int docNr;
            if (string.IsNullOrEmpty(booking.BelegNr))
                range.SetAttributeValue("last", docNr = ((int?)range.Attribute("last") ?? 0) + 1);
            else if (!int.TryParse(booking.BelegNr, out docNr))
                return Fail<int>("Ungültige Beleg-Nr. " + booking.BelegNr);
            year.Add(new XElement("booking",
                new XAttribute("belegNr", docNr), new XAttribute("date", booking.Datum.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)),
                new XAttribute("art", booking.Buchungsart), new XAttribute("nrRange", booking.OidnrKreis),
                positions.Select(p => new XElement("position",
                    new XAttribute("konto", p.KontoNr), new XAttribute("costCenter", p.CostCenterNr ?? ""),
                    new XAttribute("betrag", p.Betrag), new XAttribute("sollhaben", p.Sollhaben),
                    new XAttribute("text", p.Beschreibung ?? "")))));
            store.Save(StoreFile());
            return Ok(docNr);
        }
    }
}
