using System.IO;
using System.Resources;
using System.Runtime.CompilerServices;

namespace Ixtelix.Columna.Dal
{ 
    internal static class SchemaMngr
    {
        /// <summary>
        /// Reads the same TableSchemas resource as AnlDataSet, with invariant culture, so no
        /// localized schema variants are picked.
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

                using (var ms = new MemoryStream())
                {
                    string schemaStr = resMngr.GetString(schemaName, System.Globalization.CultureInfo.InvariantCulture);

                    if ( schemaStr is null || string.IsNullOrEmpty(schemaStr) )
                        throw new System.InvalidOperationException("Schema für die Tabelle wurde nicht gefunden!");

                    // The string is encoded with the system default code page before the XML
                    // reader decodes it, so non-ASCII characters depend on whether that matches
                    // the schema's declared encoding.
                    var ms_encoding = System.Text.Encoding.Default;

                    ms.Write(ms_encoding.GetBytes(schemaStr), 0, ms_encoding.GetBytes(schemaStr).Length);
                    ms.Seek(0L, SeekOrigin.Begin);

                    // Das XSD-Schema laden.
                    tbl.ReadXmlSchema(ms);

                    // result keeps a reference to a table that the using block disposes; it is
                    // returned after disposal.
                    result = tbl;
                }
            }

            // Every schema must declare a primary key; a table without one is rejected here
            // instead of failing later on updates.
            if (result.PrimaryKey.Length <= 0)
                throw new System.InvalidOperationException( string.Format("Bei der Tabelle \"{0}\" wurde kein Primärschlüssel gefunden! Bitte überprüfen Sie das XML-Schema.", schemaName));

            return result;
        }
    }
}
