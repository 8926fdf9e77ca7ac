// Stand-in for the vendor's utilities library: releases the database connections of a connection profile.
using System;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.SqlClient;
using Ixtelix.Ces.Api;

namespace Ixtelix.Utilities
{
    public static class AnyHelper
    {
        /// <summary>
        /// Closes the local database application of the profile. The local database of this stand-in is a
        /// SQLite file with no engine process of its own, so closing it means releasing its connections.
        /// </summary>
        public static bool CloseSQLAny(string profileName)
        {
            return DisconnectAllSQLConn(profileName, false);
        }

        /// <summary>
        /// Releases the pooled connections of the profile's provider; False when the profile is unknown.
        /// Connections are only kept in the pools here, so nothing remains open to check afterwards.
        /// </summary>
        public static bool DisconnectAllSQLConn(string profileName, bool checkRemainingOpenConn)
        {
            var info = new ConnectionInfo();
            try
            {
                info.ProfileName = profileName;
            }
            catch (InvalidOperationException)
            {
                return false;
            }
            switch (info.ProviderName)
            {
                case "System.Data.Odbc": OdbcConnection.ReleaseObjectPool(); break;
                case "System.Data.OleDb": OleDbConnection.ReleaseObjectPool(); break;
                case "System.Data.SqlClient": SqlConnection.ClearAllPools(); break;
            }
            return true;
        }
    }
}
