using System;
using System.Diagnostics;
using System.IO;
using System.Resources;
using Ixtelix.Data; // muss aus Shared Framework entnommen werden.

namespace Ixtelix.Columna.Dal
{
    public static class Extensions
    {
        public static string GetSchemaFilePath()
        {
            // Resolved next to the running executable, not the current working directory.
            string appDir = Path.GetDirectoryName( Process.GetCurrentProcess().MainModule.FileName );

            var dataDir = Path.Combine( appDir, "ColumnaDBShema.dbdf" );

            // pfad so anpassen das er mit der realen Verzeichnis-Struktur ibereinstimmt
            dataDir = Path.GetFullPath( dataDir );

            // Throws instead of returning a path, so callers always receive an existing file.
            if ( !File.Exists( dataDir ) )
                throw new InvalidOperationException( string.Format( "Die angegebene Datei \"{0}\" konnte nicht gefunden werden.", dataDir ) );

            return dataDir;
        }
    }
}
