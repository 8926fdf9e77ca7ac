// Stand-in for the vendor's connection-profile library: creates the demo profile over a local SQLite file.
using System;
using System.IO;
using System.Linq;
using System.Xml;

namespace Ixtelix.Ces.Api
{
    public static class CesHelper
    {
        public const string DemoProfileName = "Demo";

        /// <summary>
        /// Adds the profile "Demo" when the profile file has none: a SQLite file beside the profile file
        /// (e.g. columna-demo.db), reached through the ODBC driver SQLite3. False when the file cannot be
        /// read or written.
        /// </summary>
        public static bool CreateDemoProfileWhenMissing(Products product)
        {
            try
            {
                var profiles = ProfileStore.Load();
                if (profiles.Any(p => string.Equals(p.Name, DemoProfileName, StringComparison.OrdinalIgnoreCase))) return true;
                var dbFile = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(ProfileStore.FilePath)),
                                          product.ToString().ToLowerInvariant() + "-demo.db");
                profiles.Add(new CesProfile(DemoProfileName, DatabaseType.SQLite, "", dbFile, "",
                                            "System.Data.Odbc", "Driver=SQLite3;Database=" + dbFile));
                ProfileStore.Save(profiles);
                return true;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is XmlException)
            {
                return false;
            }
        }
    }
}
