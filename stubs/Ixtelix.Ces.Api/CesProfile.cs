// Stand-in for the vendor's connection-profile library: one named profile and the file that stores the profiles.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Ixtelix.InterfaceTo")]

namespace Ixtelix.Ces.Api
{
    /// <summary>A named database profile: where the database is and how ADO.NET reaches it.</summary>
    public class CesProfile
    {
        public CesProfile(string name, DatabaseType dbType, string dbServerName, string dbName, string dbUser,
                          string providerName, string connectionString)
        {
            Name = name;
            DBType = dbType;
            DBServerName = dbServerName;
            DBName = dbName;
            DBUser = dbUser;
            ProviderName = providerName;
            ConnectionString = connectionString;
        }

        public string Name { get; }
        public DatabaseType DBType { get; }
        public string DBServerName { get; }
        public string DBName { get; }
        public string DBUser { get; }
        /// <summary>ADO.NET provider invariant name, e.g. System.Data.Odbc.</summary>
        public string ProviderName { get; }
        public string ConnectionString { get; }
    }

    /// <summary>
    /// The profile file: the path in the environment variable COLUMNA_PROFILES, else
    /// %APPDATA%/Ixtelix/Ces/profiles.xml. Each profile is one &lt;profile&gt; element.
    /// </summary>
    internal static class ProfileStore
    {
        public const string PathVariable = "COLUMNA_PROFILES";

        public static string FilePath
        {
            get
            {
                var path = Environment.GetEnvironmentVariable(PathVariable);
                return string.IsNullOrWhiteSpace(path)
                    ? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ixtelix", "Ces", "profiles.xml")
                    : path;
            }
        }

        public static List<CesProfile> Load() => Load(FilePath);

        /// <summary>The profiles of a profile file; none when the file does not exist.</summary>
        public static List<CesProfile> Load(string file)
        {
            if (!File.Exists(file)) return new List<CesProfile>();
            return XDocument.Load(file).Root.Elements("profile").Select(e => new CesProfile(
                (string)e.Attribute("name"),
                (DatabaseType)Enum.Parse(typeof(DatabaseType), (string)e.Attribute("dbType") ?? "MSSQLServer"),
                (string)e.Attribute("server") ?? "",
                (string)e.Attribute("database") ?? "",
                (string)e.Attribute("user") ?? "",
                (string)e.Attribute("provider") ?? "",
                (string)e.Attribute("connectionString") ?? "")).ToList();
        }

        public static void Save(IEnumerable<CesProfile> profiles)
        {
            var file = FilePath;
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
            new XDocument(new XElement("profiles", profiles.Select(p => new XElement("profile",
                new XAttribute("name", p.Name),
                new XAttribute("dbType", p.DBType),
                new XAttribute("server", p.DBServerName),
                new XAttribute("database", p.DBName),
                new XAttribute("user", p.DBUser),
                new XAttribute("provider", p.ProviderName),
                new XAttribute("connectionString", p.ConnectionString))))).Save(file);
        }

        public static CesProfile Find(string name)
        {
            var profile = Load().FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
            if (profile == null)
                throw new InvalidOperationException($"The profile '{name}' is not in {FilePath}.");
            return profile;
        }
    }
}
