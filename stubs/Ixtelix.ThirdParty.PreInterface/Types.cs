// Stand-in for the financial-accounting interface's presentation library (Ixtelix.ThirdParty.PreInterface): the
// data types the accounting web service's queries take and return.
using System;
using System.Collections.Generic;

namespace Ixtelix.ThirdParty.PreInterface
{
    /// <summary>Settings of a connection to the accounting web service: the base part (address and login) and
    /// the accounting client and business year with its number range.</summary>
    public class NConnection
    {
        public string ConnectionUri { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string ConnectionDescription { get; set; }
        public int FibuClientNr { get; set; }
        public int FibuGjahr { get; set; }
        public DateTime GjahrFrom { get; set; }
        public DateTime GjahrTo { get; set; }
        public string NrKreis { get; set; }
    }

    public enum NSubType { None, Betriebsertrag, Betriebsaufwand, HabenBestandskonto, SollBestandskonto }

    /// <summary>An account or a cost centre of the accounting.</summary>
    public class NAccount
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Balance { get; set; }
        public Guid Oid { get; set; }
        public NSubType SubType { get; set; }
    }

    /// <summary>A booking document; BelegNr Nothing lets the accounting take the next number of the range.</summary>
    public class NBooking
    {
        public string BelegNr { get; set; }
        public int Buchungsart { get; set; }
        public DateTime Datum { get; set; }
        public Guid OidnrKreis { get; set; }
        public IEnumerable<NBookPosition> Positionen { get; set; }
    }

    /// <summary>One position of a booking; Sollhaben 1 is debit, 2 is credit.</summary>
    public class NBookPosition
    {
        public string Beschreibung { get; set; }
        public double Betrag { get; set; }
        public string KontoNr { get; set; }
        public string CostCenterNr { get; set; }
        public int Sollhaben { get; set; }
    }

    /// <summary>A number range ("Nummernkreis") that document numbers are drawn from.</summary>
    public class NNrRange
    {
        public string Name { get; set; }
        public Guid Oid { get; set; }
    }

    public enum NResponseCode { Ok, Error }

    public class NResult<T>
    {
        public NResponseCode Code { get; set; }
        public string Message { get; set; }
        public T Value { get; set; }
    }

    /// <summary>How postings are compacted when passed to the accounting (stored as 0, 1, 2).</summary>
    public enum VerdichtOption { Keine = 0, Verdichtet = 1, Detailliert = 2 }
}
