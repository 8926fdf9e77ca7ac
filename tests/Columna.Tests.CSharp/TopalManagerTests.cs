/*
 * Loads open invoices through TopalManager from an XML server file into the business year's
 * OpenInvoices. The constructor writes that file into a temporary folder named by
 * TOPAL_SERVER_STORE and a Demo profile into the same folder. It then creates a client, a 2024
 * business year, a connection whose client and year ids match the XML, and capture account 1500.
 * Each test runs LoadOpenInvoices, requeries OpenInvoices and expects exactly one row for invoice
 * 101. The second test first saves a taken-over row for 101 and checks that loading leaves that
 * row's data unchanged.
 */
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Ixtelix.Columna.Api;
using Ixtelix.Columna.CrediCapture;
using Ixtelix.Columna.CrediCapture.Topal;
using Xunit;

namespace Columna.Tests.CSharp
{
    /// <summary>
    /// 010: open invoices from a Topal server (a store file of the server stand-in) into the year's
    /// OpenInvoices, on a Demo database of the test's own.
    /// </summary>
    [Collection("AnlDataSet")]
    public class TopalManagerTests : IDisposable
    {
        /// <summary>
        /// One folder per instance; Dispose deletes it with everything inside.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "columna-topal-tests", Guid.NewGuid().ToString("N"));
        private readonly Application _app;
        /// <summary>
        /// Static, so every test in the class shares these two GUIDs; Paid only appears in a
        /// posting and has no invoice element.
        /// </summary>
        private static readonly Guid Open = Guid.NewGuid(), Paid = Guid.NewGuid();

        public TopalManagerTests()
        {
            Directory.CreateDirectory(_dir);
            Environment.SetEnvironmentVariable("COLUMNA_PROFILES", Path.Combine(_dir, "profiles.xml"));
            // Both variables are set before the Application is constructed.
            Environment.SetEnvironmentVariable("TOPAL_SERVER_STORE", _dir);
            // Server "topal-test": open invoice 101 posted on 1500 (a capture account) and on 2000
            // (not one); document 6 posts on 1500 against invoice 102, which is paid (not open).
            new XElement("server", new XElement("user", new XAttribute("name", "fibu"), new XAttribute("password", "pw")),
                new XElement("client", new XAttribute("id", 3), new XAttribute("name", "Muster AG"),
                    new XElement("fiscalYear", new XAttribute("id", 2024),
                        Account(7, "1500"), Account(8, "2000"),
                        new XElement("invoice", new XAttribute("id", Open), new XAttribute("num", 101), new XAttribute("partyName", "Lieferant AG"),
                            new XAttribute("partyNum", 4711), new XAttribute("date", new DateTime(2024, 3, 1)), new XAttribute("total", 1296.0m)),
                        Transaction(5, Posting(7, 101, Open, "Laptop", 1200m), Posting(8, 101, Open, "Laptop", -1200m)),
                        Transaction(6, Posting(7, 102, Paid, "Drucker", 300m), Posting(8, -1, Guid.Empty, "Drucker", -300m)))))
                .Save(Path.Combine(_dir, "topal-test.xml"));

            _app = new Application();
            _app.ReadLicense();
            _app.ProfileName = "Demo";
            _app.CurrentUser = "tester";
            _app.BranchNumber = 1;
            _app.AddNewClient().ClientName = "Acme";
            _app.SaveClients();
            // Client 1 is saved before this line selects it, and the year is likewise saved before
            // BusinessYearNr selects it.
            _app.ClientNumber = 1;
            var year = _app.AddNewBusinessYear();
            year.YearBeginning = new DateTime(2024, 1, 1);
            year.YearEnding = new DateTime(2024, 12, 31);
            _app.SaveBusinessYears();
            _app.BusinessYearNr = 1;
            // SelectedBusinessYear depends on BusinessYearNr, which is set on the line above.
            var conn = _app.SelectedBusinessYear.FibuConnections.AddNew();
            // The surrounding spaces test the trimming noted in the first test.
            conn.ConnectionInfo = " topal-test ";
            conn.Username = "fibu";
            conn.Password = "pw";
            // 3 and 2024 match the client id and fiscalYear id in the XML.
            conn.ExternalClientNumber = 3;
            conn.ExternalBusinessYearNr = 2024;
            Assert.True(_app.SelectedBusinessYear.FibuConnections.Save(false));
            // Only 1500 is a capture account, so the postings on 2000 (account id 8) are expected
            // to load nothing.
            _app.CrediCaptureAccounts.AddNew().Id = "1500";
            Assert.True(_app.CrediCaptureAccounts.Save(false));
        }

        public void Dispose()
        {
            _app.Dispose();
            Directory.Delete(_dir, true);
        }

        private static XElement Account(int id, string code) =>
            new XElement("account", new XAttribute("id", id), new XAttribute("code", code), new XAttribute("name", "Konto " + code));

        /// <summary>
        /// Every transaction gets docDate 2024-03-05, which the first test expects as PostingDate.
        /// </summary>
        private static XElement Transaction(int docNum, params XElement[] postings) =>
            new XElement("transaction", new XAttribute("docNum", docNum), new XAttribute("docDate", new DateTime(2024, 3, 5)), postings);

        /// <summary>
        /// The account argument is the account id, not its code; for example, 7 refers to
        /// Account(7, "1500"). A posting without an invoice passes -1 and Guid.Empty.
        /// </summary>
        private static XElement Posting(int account, int invoiceNum, Guid invoice, string text, decimal amount) =>
            new XElement("posting", new XAttribute("account", account), new XAttribute("invoiceNum", invoiceNum),
                new XAttribute("invoice", invoice), new XAttribute("text", text), new XAttribute("amount", amount));

        [Fact]
        public void LoadsTheOpenInvoicesPostedOnCaptureAccounts()
        {
            // The connection info has no "|": all of it, trimmed, is the server.
            IManager manager = new TopalManager(_app);
            manager.LoadOpenInvoices(0);
            // Loaded again by the same manager: a new status window and login, the same entry.
            manager.LoadOpenInvoices(0);

            _app.OpenInvoices.Requery();
            // Single throws on zero or several rows, so it also checks that the 2000 posting and
            // the paid invoice 102 added nothing.
            var invoice = _app.OpenInvoices.Single();
            Assert.Equal("101", invoice.Id);
            Assert.Equal("1500", invoice.AccountNr);
            Assert.Equal("Laptop", invoice.Text);
            Assert.Equal("Lieferant AG", invoice.CreditorName);
            Assert.Equal(4711, invoice.PersonAccountNr);
            Assert.Equal(new DateTime(2024, 3, 1), invoice.InvoiceDate);
            Assert.Equal(new DateTime(2024, 3, 5), invoice.PostingDate);
            // 1200 comes from the posting on 1500, and 1296 from the invoice's total.
            Assert.Equal(1200.0, invoice.AmountExclVAT);
            Assert.Equal(1296.0, invoice.InvoiceAmount);
            // DocId is the transaction's docNum.
            Assert.Equal(5, invoice.DocId);
            Assert.Equal((int)OpenInvoiceSource.FibuImported, invoice.Source);
            Assert.True(invoice.Show);
        }

        [Fact]
        public void AnInvoiceAlreadyTakenOverKeepsItsData()
        {
            var taken = _app.OpenInvoices.AddNew();
            taken.Id = "101";
            taken.Text = "Übernommen";
            // 1510 is not a capture account, so the assertions can tell whether the stored account
            // survives.
            taken.AccountNr = "1510";
            taken.OverTaken = true;
            Assert.True(_app.OpenInvoices.Save(false));
            // The connection info now uses the "|" form; the assertions below only look at the
            // taken-over row.
            _app.SelectedBusinessYear.FibuConnections[0].ConnectionInfo = "topal-test | 4000";

            new TopalManager(_app).LoadOpenInvoices(0);

            _app.OpenInvoices.Requery();
            // Still one row, so loading did not add a second entry for 101.
            var invoice = _app.OpenInvoices.Single();
            Assert.Equal("Übernommen", invoice.Text);
            Assert.Equal("1510", invoice.AccountNr);
        }
    }
}
