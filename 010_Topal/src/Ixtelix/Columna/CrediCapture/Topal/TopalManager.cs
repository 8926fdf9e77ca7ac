/*
 * Imports open invoices from a Topal accounting server into the open invoices of the selected
 * Columna business year. LoadOpenInvoices reads the server address, credentials, client number and
 * fiscal year number from the year's first Fibu connection. SetObjects then logs in through Login
 * and selects the client and fiscal year found by GetClient and GetYear. Next it loads accounts,
 * cost centers, invoices and transactions, and matches each posting to a CrediCapture account by
 * account code. A match creates or updates one open invoice per invoice number. The Topal session
 * in topalManager is shared by all methods, created on demand and disposed by Logout at the end of
 * a run.
 */
using Ixtelix.Columna.Api;
using Ixtelix.Data;
using Ixtelix.Utilities;
using System;
using System.Windows.Forms;
using TopalServerAPI;

namespace Ixtelix.Columna.CrediCapture.Topal
{
    public class TopalManager : IManager
    {
        private Api.Application _app;
        private string _userName;
        private string _password;
        private string _ip;
        private int _fromClient;
        private int _fromBusinessYear;

        /// <summary>
        /// Null means no session; GetClient, GetYear and Login create it on demand, and Logout
        /// disposes it and sets it back to null.
        /// </summary>
        private TopalServerAPI.IManager topalManager;
        /// <summary>
        /// Progress window for one LoadOpenInvoices run; it is created at the start of the run and
        /// closed, disposed and cleared at the end.
        /// </summary>
        private StatusInfo status;

        public string UserName
        {
            get { return _userName; }
            set { _userName = value; }
        }

        public string Password
        {
            get { return _password; }
            set { _password = value; }
        }

        public string IP
        {
            get { return _ip; }
            set { _ip = value; }
        }

        public Api.Application Application
        {
            get { return _app; }
            set { _app = value; }
        }

        public int FromClient
        {
            get { return _fromClient; }
            set { _fromClient = value; }
        }

        public int FromBusinessYear
        {
            get { return _fromBusinessYear; }
            set { _fromBusinessYear = value; }
        }

        public TopalManager(Api.Application appParam)
        {
            Application = appParam;
        }

        /// <summary>
        /// Searches the server's clients one by one for the given ID; returns null when the session
        /// is not logged in or no client has that ID.
        /// </summary>
        TopalServerAPI.Client GetClient(int id)
        {
            if (topalManager == null) topalManager = new TopalServerAPI.Manager();
            if (!topalManager.IsLogined) return null;
            foreach (TopalServerAPI.Client client in topalManager.Clients)
            {
                if (client.ID == id) return client;
            }
            return null;
        }

        /// <summary>
        /// Same lookup as the ID overload, but by name, ignoring case.
        /// </summary>
        TopalServerAPI.Client GetClient(string name)
        {
            if (topalManager == null) topalManager = new TopalServerAPI.Manager();
            if (!topalManager.IsLogined) return null;
            foreach (TopalServerAPI.Client client in topalManager.Clients)
            {
                if (String.Equals(client.Name, name, StringComparison.OrdinalIgnoreCase))
                    return client;
            }
            return null;
        }

        /// <summary>
        /// Looks only in the fiscal years of topalManager.Client, so it must run after
        /// SetGlobalClient, as SetObjects does.
        /// </summary>
        FiscalYear GetYear(int id)
        {
            if (topalManager == null) topalManager = new TopalServerAPI.Manager();
            if (!topalManager.IsLogined) return null;
            foreach (FiscalYear year in topalManager.Client.FiscalYears)
            {
                if (year.ID == id) return year;
            }
            return null;
        }

        /// <summary>
        /// Move open invoices from topal to the Open Invoices of the columna business year.
        /// </summary>
        public void LoadOpenInvoices(int handle)
        {
            if (status == null) status = new StatusInfo();
            // Value goes up once before invoices load, once before transactions load, and once for
            // each CrediCapture account.
            status.Minimum = 0;
            status.Maximum = 2 + 1; // The total steps to be done
            // The handle goes through WindowWrapper to become the owner of the status window, and
            // DoEvents lets the window paint before the blocking server calls start.
            status.Show(new WindowWrapper(handle));
            status.Focus();
            status.UseWaitCursor = true;
            System.Windows.Forms.Application.DoEvents();
            System.Windows.Forms.Application.UseWaitCursor = true;

            // The server address is the part of the connection info before a "|" (all of it when
            // there is none), trimmed of spaces.
            var index = Application.SelectedBusinessYear.FibuConnections[0].ConnectionInfo.IndexOf("|");
            if (index < 0) index = Application.SelectedBusinessYear.FibuConnections[0].ConnectionInfo.Length;
            // Example: " srv01 |db" gives index 7, so Substring gives " srv01 " and Trim gives
            // "srv01".
            IP = Application.SelectedBusinessYear.FibuConnections[0].ConnectionInfo.Substring(0, index).Trim(new char[] { ' ' });
            // The business year must have at least one Fibu connection, or the indexing above
            // throws.
            UserName = Application.SelectedBusinessYear.FibuConnections[0].Username;
            Password = Application.SelectedBusinessYear.FibuConnections[0].Password;
            FromClient = Application.SelectedBusinessYear.FibuConnections[0].ExternalClientNumber;
            FromBusinessYear = Application.SelectedBusinessYear.FibuConnections[0].ExternalBusinessYearNr;

            // False only when Login fails; the import is then skipped, but Logout and the status
            // cleanup below still run.
            if (SetObjects())
            {
                topalManager.LoadAccounts();
                topalManager.LoadCostCenters();

                status.Value += 1;
                status.InfoText = "Invoices loading";
                // The checked cast throws OverflowException when the server reports more than
                // 65535 invoices.
                UInt16 invoicesLoaded = checked((UInt16)topalManager.LoadInvoices());
                status.InfoText = "Transactions loading";
                status.Value += 1;
                topalManager.LoadTransactions();
                // Tests every posting of every transaction against each account, so the work grows
                // with accounts times postings. Postings whose account ID is unknown give "" and
                // match no account.
                foreach (CrediCaptureAccount account in Application.CrediCaptureAccounts)
                {
                    foreach (Transaction transaction in topalManager.Transactions)
                    {
                        foreach (Posting p in transaction.Postings)
                        {
                            // Postings with InvoiceNum -1 are skipped.
                            if (GetTopalAccountNumber(p.AccountFID)==account.Id && p.InvoiceNum != -1)
                            {
                                // Null when no loaded (open) invoice has this id; the posting is
                                // then skipped.
                                Invoice Invoice = GetInvoiceById(p.InvoiceFID);
                                if (Invoice == null) continue;
                                // Open invoices are keyed by the Topal invoice number as a string,
                                // so several postings of one invoice update the same item, and the
                                // last matching posting sets its text and amount.
                                OpenInvoice item = Application.OpenInvoices.get_ItemById(Invoice.InvoiceNum.ToString());
                                if (item == null)
                                {
                                    item = Application.OpenInvoices.AddNew();
                                    item.Id = Invoice.InvoiceNum.ToString();
                                    item.Show = true;
                                    item.Source = (int)OpenInvoiceSource.FibuImported;
                                }
                                // Items already marked OverTaken keep their data, but EndEdit is
                                // called for every matched item.
                                if (!item.OverTaken)
                                {
                                    item.AccountNr = account.Id;
                                    item.Text = p.Text;
                                    item.CreditorName = Invoice.PartyName;
                                    item.InvoiceDate = Invoice.InvoiceDate;
                                    item.PostingDate = transaction.DocDate;
                                    item.AmountExclVAT = Convert.ToDouble(p.Amount);
                                    item.InvoiceAmount = Convert.ToDouble(Invoice.TotalAmount);
                                    item.PersonAccountNr = Invoice.PartyNum;
                                    item.DocId = transaction.DocNum;
                                }
                                item.EndEdit();
                            }
                        }

                    }
                    status.Value += 1;

                }
                // Saves once, after all accounts have been processed.
                Application.OpenInvoices.Save(false);
            }
            Logout();
            if (status != null)
                status.Close();
            if (status != null)
                status.Dispose();
            status = null;
            System.Windows.Forms.Application.UseWaitCursor = false;
        }

        /// <summary>
        /// Linear search in the invoices fetched by LoadInvoices, so only those invoices can be
        /// found.
        /// </summary>
        private Invoice GetInvoiceById(Guid invoiceFID)
        {
            foreach (Invoice invoice in topalManager.Invoices)
            {
                if (invoice.ID==invoiceFID)
                {
                    return invoice;
                }
            }
            return null;
        }

        /// <summary>
        /// Any earlier session is logged out first, so each call starts a new login. Exceptions are
        /// rethrown, and the status window cleanup in LoadOpenInvoices does not run then. A client
        /// or year number that is not found passes null to the Set calls.
        /// </summary>
        private bool SetObjects()
        {
            bool success = true;
            try
            {
                if (topalManager != null)
                    Logout();
                success = Login(IP, UserName, Password);
                if (!success) return success;
                topalManager.SetGlobalClient(GetClient(FromClient));
                topalManager.SetGlobalFiscalYear(GetYear(FromBusinessYear));
                success = true;
            }
            catch (Exception)
            {
                success = false;
                throw;
            }
            return success;
        }

        /// <summary>
        /// The manager is disposed and the field cleared, so the next login creates a new one.
        /// </summary>
        private void Logout()
        {
            if (topalManager != null)
            {
                topalManager.Logout();
                topalManager.Dispose();
                topalManager = null;
            }
        }

        /// <summary>
        /// An empty or whitespace server or user name throws ArgumentException before any
        /// connection attempt.
        /// </summary>
        private bool Login(string ip, string username, string password)
        {
            if (ip == null || String.IsNullOrWhiteSpace(ip))
                throw new ArgumentException("Es wurde keine IP oder Servername angegeben.", "ip");
            if (username == null || String.IsNullOrWhiteSpace(username))
                throw new ArgumentException("Es wurde kein Benutzername angegeben.", "username");

            if (topalManager == null) topalManager = new TopalServerAPI.Manager();
            bool success = false;
            string res = "";
            int attempts = 0;

            try
            {
                // The first attempt sets attempts to 1. The loop allows two more logins, after
                // attempts reaches 2 and 3, and then throws with the server's message in res. That
                // makes at most three Login calls.
                success = topalManager.Login(ip, username, password, out res);
                ++attempts;
                // Wenn eine Domäne benutzt wird, muss man sich 
                // zweimal einloggen
                while (!success)
                {
                    if (attempts > 2)
                    {
                        throw new InvalidOperationException(res);
                    }
                    // Logs out before each retry, so the next Login starts from a clean session
                    // state.
                    topalManager.Logout();
                    success = topalManager.Login(ip, username, password, out res);
                    ++attempts; // See if we can login again.
                }
            }
            catch (InvalidOperationException saExc)
            {
                // Only the retry-limit failure is caught here; it shows the server message and
                // Login returns false. Other exceptions reach the caller.
                MessageBox.Show(saExc.Message, "Login failed",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            catch (Exception)
            {
                throw;
            }
            return success;
        }

        /// <summary>
        /// Returns the code of the account with the given ID, or "" when none matches. It needs a
        /// live session with accounts already loaded by LoadAccounts.
        /// </summary>
        public string GetTopalAccountNumber(int topalAccountFid)
        {
            foreach (TopalServerAPI.Account account in topalManager.Accounts)
            {
                if (account.ID == topalAccountFid)
                {
                    return account.Code;
                }
            }
            return "";
        }
    }
}
