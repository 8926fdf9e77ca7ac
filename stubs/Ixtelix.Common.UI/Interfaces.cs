// Stand-in for the vendor's common UI library: the manager, client, business-year and fibu-connection interfaces its windows work on.
using System;
using System.Collections.Generic;

namespace Ixtelix.Common.UI
{
    /// <summary>Compression of postings passed to the financial accounting (stored as 0, 1, 2).</summary>
    public enum CompressOption
    {
        No = 0,
        Compress = 1,
        CompressDetailed = 2
    }

    public interface IClient
    {
        int ClientId { get; }
        string ClientName { get; set; }
        string ClientTxt { get; set; }
        void Cancel();
        void Save();
        bool Delete();
    }

    public interface IBusinessYear
    {
        int YearId { get; }
        DateTime YearBeginning { get; set; }
        DateTime YearEnding { get; set; }
        void Cancel();
        void Save();
        bool Delete();
    }

    public interface IFibuConnection
    {
        string FibuConnectionInfo { get; set; }
        DateTime FibuDateFrom { get; set; }
        DateTime FibuDateTo { get; set; }
        string FibuNumberRange { get; set; }
        CompressOption CompressOption { get; set; }
        bool IsCompressed { get; set; }
        void Cancel();
        void Save();
        bool Delete();
    }

    /// <summary>Clients and business years of an application, for the client and business-year windows.</summary>
    public interface ICommonManager
    {
        /// <summary>Registry path (under HKCU) of the application's settings.</summary>
        string RegistryKey { get; }
        IEnumerable<IClient> ClientsSrc { get; }
        IEnumerable<IBusinessYear> BusinessYearsSrc { get; }
        IClient CurrentClient { get; }
        IBusinessYear CurrentBusinessYear { get; }
        void SetClient(int nbr);
        void SetBusinessYear(int nbr);
        IClient AddNewClient();
        IBusinessYear AddNewBusinessYear();
        bool SaveClients();
        bool SaveBusinessYears();
        void RefreshClients();
        void RefreshBusinessYears();
    }

    /// <summary>Fibu connections of the selected business year, for the fibu connection window.</summary>
    public interface IFibuManager
    {
        IEnumerable<IFibuConnection> FibuConnectionsSrc { get; }
        IFibuConnection AddNewFibuConnection();
        bool SaveFibuConnections();
        bool RemoveFibuConnection(IFibuConnection itm);
        void RefreshFibuConnections();
        int GetFibuType();
    }
}
