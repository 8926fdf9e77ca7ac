/*
 * Builds an empty DataTable from an XSD schema string stored under the given name in the
 * assembly's TableSchemas resources, read with the invariant culture, and throws when the schema
 * is missing, empty or defines no primary key.
 */
using System.IO;
using System.Resources;
using System.Runtime.CompilerServices;

namespace Ixtelix.Columna.Dal
{ 
    internal static class SchemaMngr
    {
        /// <summary>
        /// Created once when the class is first used; it resolves the same TableSchemas resource
        /// base name that AnlDataSet.RMTableSchemas uses.
        /// </summary>
        static readonly ResourceManager resMngr = new ResourceManager(typeof(SchemaMngr).Namespace + ".TableSchemas", typeof(SchemaMngr).Assembly);

        /// <summary>
        /// Ermittelt das Schema aus der Resource-Infrastruktur und laedt dieses in die DataTable.
        /// </summary>
        /// <param name="schemaName">Name des Schemas.</param>
        public static System.Data.DataTable GetTableSchema(string schemaName)
        {
            System.Data.DataTable result;

            using (var tbl = new System.Data.DataTable(schemaName))
            {
                tbl.Locale = System.Globalization.CultureInfo.InvariantCulture;

                string schemaStr = resMngr.GetString(schemaName, System.Globalization.CultureInfo.InvariantCulture);

                // GetString returns null for an unknown name, so both an unknown name and an empty
                // entry end here with an exception.
                if ( schemaStr is null || string.IsNullOrEmpty(schemaStr) )
                    throw new System.InvalidOperationException("Schema für die Tabelle wurde nicht gefunden!");

                // Das XSD-Schema laden.
                using (var sr = new StringReader(schemaStr))
                    tbl.ReadXmlSchema(sr);

                result = tbl;
            }

            // A schema with no primary key throws here, so every table returned has at least one
            // key column.
            if (result.PrimaryKey.Length <= 0)
                throw new System.InvalidOperationException( string.Format("Bei der Tabelle \"{0}\" wurde kein Primärschlüssel gefunden! Bitte überprüfen Sie das XML-Schema.", schemaName));

            return result;
        }
    }
}
