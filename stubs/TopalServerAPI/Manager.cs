// Stand-in for the Topal accounting server's client library (TopalServerAPI): a session with a server. The
// server is a local store file per server name, in the folder the environment variable TOPAL_SERVER_STORE
// names (default %APPDATA%/Ixtelix/Topal); the address given to Login is never contacted.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace TopalServerAPI
{
    public interface IManager : IDisposable
    {
        bool IsLogined { get; }
        IEnumerable<Client> Clients { get; }
        Client Client { get; }
        IReadOnlyList<Account> Accounts { get; }
        IReadOnlyList<CostCenter> CostCenters { get; }
        IReadOnlyList<Invoice> Invoices { get; }
        IReadOnlyList<Transaction> Transactions { get; }
        IReadOnlyList<INumRange> NumRanges { get; }
        bool Login(string ip, string user, string password, out string message);
        void Logout();
        void SetGlobalClient(Client client);
        void SetGlobalFiscalYear(FiscalYear fiscalYear);
        void LoadAccounts();
        void LoadCostCenters();
        int LoadInvoices();
        void LoadTransactions();
        void LoadNumRanges();
        int TakeNextDocNum(INumRange numRange);
        void SaveTransaction(Transaction transaction);
    }

    /// <summary>
    /// Store file: &lt;server&gt; with &lt;user name password/&gt; and &lt;client id name&gt;, each client with
    /// &lt;fiscalYear id&gt; holding &lt;account&gt;, &lt;costCenter&gt;, &lt;invoice&gt;, &lt;transaction&gt; and
    /// &lt;numRange name next/&gt; (attributes as the record classes read them).
    /// </summary>
    public class Manager : IManager
    {
        public const string StoreVariable = "TOPAL_SERVER_STORE";
        private XDocument _store;
        private string _file;
        private FiscalYear _fiscalYear;

        public static string StoreFile(string server)
        {
            var dir = Environment.GetEnvironmentVariable(StoreVariable);
            if (string.IsNullOrWhiteSpace(dir))
                dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ixtelix", "Topal");
            var name = string.Concat(server.Trim().Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c));
            return Path.Combine(dir, name + ".xml");
        }

        public bool IsLogined => _store != null;
        public IEnumerable<Client> Clients => IsLogined ? _store.Root.Elements("client").Select(e => new Client(e)).ToList() : new List<Client>();
        public Client Client { get; private set; }
        public IReadOnlyList<Account> Accounts { get; private set; } = new Account[0];
        public IReadOnlyList<CostCenter> CostCenters { get; private set; } = new CostCenter[0];
        public IReadOnlyList<Invoice> Invoices { get; private set; } = new Invoice[0];
        public IReadOnlyList<Transaction> Transactions { get; private set; } = new Transaction[0];
        public IReadOnlyList<INumRange> NumRanges { get; private set; } = new INumRange[0];

        /// <summary>False with the reason in message when the server has no store or the user or password does not match.</summary>
        public bool Login(string ip, string user, string password, out string message)
        {
            Logout();
            var file = StoreFile(ip);
            if (!File.Exists(file))
            {
                message = $"Der Topal-Server '{ip}' ist nicht erreichbar.";
                return false;
            }
            var store = XDocument.Load(file);
            if (!store.Root.Elements("user").Any(u => (string)u.Attribute("name") == user && ((string)u.Attribute("password") ?? "") == (password ?? "")))
            {
                message = $"Anmeldung von '{user}' am Topal-Server '{ip}' abgelehnt.";
                return false;
            }
            _store = store;
            _file = file;
            message = "";
            return true;
        }

        public void Logout()
        {
            _store = null;
            Client = null;
            _fiscalYear = null;
        }

        public void Dispose() => Logout();

        public void SetGlobalClient(Client client)
        {
            Client = client;
            _fiscalYear = null;
        }

        public void SetGlobalFiscalYear(FiscalYear fiscalYear) => _fiscalYear = fiscalYear;

        private XElement Year
        {
            get
            {
                if (!IsLogined) throw new InvalidOperationException("Nicht am Topal-Server angemeldet.");
                if (Client == null || _fiscalYear == null || _fiscalYear.Element.Parent != Client.Element)
                    throw new InvalidOperationException("Kein Mandant oder Geschäftsjahr gewählt.");
                return _fiscalYear.Element;
            }
        }

        public void LoadAccounts() => Accounts = Year.Elements("account").Select(e => new Account(e)).ToList();
        public void LoadCostCenters() => CostCenters = Year.Elements("costCenter").Select(e => new CostCenter(e)).ToList();
        public void LoadTransactions() => Transactions = Year.Elements("transaction").Select(e => new Transaction(e)).ToList();
        public void LoadNumRanges() => NumRanges = Year.Elements("numRange").Select(e => new NumRange(e)).ToList();

        /// <summary>Loads the open invoices and returns how many there are.</summary>
        public int LoadInvoices()
        {
            Invoices = Year.Elements("invoice").Select(e => new Invoice(e)).ToList();
            return Invoices.Count;
        }

        /// <summary>Takes the next document number of the number range and advances the range on the server.</summary>
        public int TakeNextDocNum(INumRange numRange)
        {
            var e = ((NumRange)numRange).Element;
            if (e.Parent != Year) throw new ArgumentException("Der Nummernkreis gehört nicht zum gewählten Geschäftsjahr.", nameof(numRange));
            var next = (int?)e.Attribute("next") ?? 1;
            e.SetAttributeValue("next", next + 1);
            _store.Save(_file);
            return next;
        }

        /// <summary>Writes the transaction into the fiscal year, replacing the one with the same document number.</summary>
        public void SaveTransaction(Transaction transaction)
        {
            if (transaction.Postings.Sum(p => p.Amount) != 0)
                throw new InvalidOperationException($"Der Beleg {transaction.DocNum} ist nicht ausgeglichen.");
            var year = Year;
            year.Elements("transaction").Where(t => (int)t.Attribute("docNum") == transaction.DocNum).Remove();
            year.Add(transaction.ToXml());
            _store.Save(_file);
        }
    }

    /// <summary>A session without dialogs; the parts use no dialog of the server library, so it is the same session.</summary>
    public class ManagerNoGUI : Manager
    {
    }
}
