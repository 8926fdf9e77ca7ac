// Stand-in for the Topal accounting server's client library (TopalServerAPI): the records a session reads from and writes to the server.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace TopalServerAPI
{
    public class Client
    {
        internal readonly XElement Element;
        internal Client(XElement e) { Element = e; }
        public int ID => (int)Element.Attribute("id");
        public string Name => (string)Element.Attribute("name");
        public IEnumerable<FiscalYear> FiscalYears => Element.Elements("fiscalYear").Select(y => new FiscalYear(y));
    }

    public class FiscalYear
    {
        internal readonly XElement Element;
        internal FiscalYear(XElement e) { Element = e; }
        public int ID => (int)Element.Attribute("id");
    }

    /// <summary>AccTypeFID: 1 debtor current account, 2 suspense account, 3 creditor current account, 4 withholding tax; 0 other.</summary>
    public class Account
    {
        internal Account(XElement e)
        {
            ID = (int)e.Attribute("id");
            Code = (string)e.Attribute("code");
            Name = (string)e.Attribute("name") ?? "";
            IsInactiv = (bool?)e.Attribute("inactive") ?? false;
            AccTypeFID = (int?)e.Attribute("type") ?? 0;
            Balance = (double?)e.Attribute("balance") ?? 0;
            StartingBalance = (double?)e.Attribute("startingBalance") ?? 0;
        }
        public int ID { get; }
        public string Code { get; }
        public string Name { get; }
        public bool IsInactiv { get; }
        public int AccTypeFID { get; }
        public double Balance { get; }
        public double StartingBalance { get; }
    }

    public class CostCenter
    {
        private readonly XElement _e;
        internal CostCenter(XElement e) { _e = e; }
        public int ID => (int)_e.Attribute("id");
        public string Code => (string)_e.Attribute("code");
        public string Name => (string)_e.Attribute("name") ?? "";
        public bool IsInactive => (bool?)_e.Attribute("inactive") ?? false;
        public bool IsProject => (bool?)_e.Attribute("project") ?? false;
        public bool IsMethod => (bool?)_e.Attribute("method") ?? false;
        /// <summary>The user-defined cell with this index; an unset cell is empty (false).</summary>
        public Cell Cells(int index) =>
            new Cell((bool?)_e.Elements("cell").FirstOrDefault(c => (int)c.Attribute("index") == index)?.Attribute("value") ?? false);
    }

    public class Cell
    {
        internal Cell(bool value) { BooleanValue = value; }
        public bool BooleanValue { get; }
    }

    public class Invoice
    {
        internal Invoice(XElement e)
        {
            ID = (Guid)e.Attribute("id");
            InvoiceNum = (int)e.Attribute("num");
            PartyName = (string)e.Attribute("partyName") ?? "";
            PartyNum = (int?)e.Attribute("partyNum") ?? 0;
            InvoiceDate = (DateTime)e.Attribute("date");
            TotalAmount = (decimal)e.Attribute("total");
        }
        public Guid ID { get; }
        public int InvoiceNum { get; }
        public string PartyName { get; }
        public int PartyNum { get; }
        public DateTime InvoiceDate { get; }
        public decimal TotalAmount { get; }
    }

    /// <summary>A document: its postings balance to zero (positive amounts debit, negative amounts credit).</summary>
    public class Transaction
    {
        public Transaction() { }
        internal Transaction(XElement e)
        {
            DocNum = (int)e.Attribute("docNum");
            DocDate = (DateTime)e.Attribute("docDate");
            Postings.AddRange(e.Elements("posting").Select(p => new Posting
            {
                AccountFID = (int)p.Attribute("account"),
                CostCenterFID = (int?)p.Attribute("costCenter") ?? 0,
                InvoiceNum = (int?)p.Attribute("invoiceNum") ?? -1,
                InvoiceFID = (Guid?)p.Attribute("invoice") ?? Guid.Empty,
                Text = (string)p.Attribute("text") ?? "",
                Amount = (decimal)p.Attribute("amount")
            }));
        }
        public int DocNum { get; set; }
        public DateTime DocDate { get; set; }
        public List<Posting> Postings { get; } = new List<Posting>();

        internal XElement ToXml() => new XElement("transaction",
            new XAttribute("docNum", DocNum), new XAttribute("docDate", DocDate.Date),
            Postings.Select(p => new XElement("posting",
                new XAttribute("account", p.AccountFID), new XAttribute("costCenter", p.CostCenterFID),
                new XAttribute("invoiceNum", p.InvoiceNum), new XAttribute("invoice", p.InvoiceFID),
                new XAttribute("text", p.Text ?? ""), new XAttribute("amount", p.Amount))));
    }

    /// <summary>One line of a transaction; InvoiceNum -1 means no invoice, CostCenterFID 0 no cost centre.</summary>
    public class Posting
    {
        public int AccountFID { get; set; }
        public int CostCenterFID { get; set; }
        public int InvoiceNum { get; set; } = -1;
        public Guid InvoiceFID { get; set; }
        public string Text { get; set; }
        public decimal Amount { get; set; }
    }

    public interface INumRange
    {
        string Name { get; }
    }

    internal class NumRange : INumRange
    {
        internal readonly XElement Element;
        internal NumRange(XElement e) { Element = e; }
        public string Name => (string)Element.Attribute("name");
    }
}
