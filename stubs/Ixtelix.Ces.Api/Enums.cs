// Stand-in for the vendor's connection-profile library: product numbers and database kinds.
namespace Ixtelix.Ces.Api
{
    public enum Products
    {
        Columna = 25
    }

    /// <summary>Database kind of a profile; SQLite is the local file database the demo profile uses.</summary>
    public enum DatabaseType
    {
        MSSQLServer = 0,
        Oracle = 1,
        SQLite = 2
    }
}
