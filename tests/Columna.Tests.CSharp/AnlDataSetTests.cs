/*
 * Runs the shared AnlDataSet against a SQLite database reached over ODBC, with a new folder and
 * database file per test. The constructor sets the scope to branch 1, client 1 and year 1 and
 * connects. Dispose closes the connection and then deletes the folder. The tests cover how named
 * statements take the client number and arguments, reading a free SQL text into a DataTable, and
 * how DeleteRefData handles missing input and a delete that fails partway.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using Ixtelix.Columna.Dal;
using Xunit;

namespace Columna.Tests.CSharp
{
    /// <summary>
    /// The data set is one per process, so every test that uses it belongs to this collection and
    /// starts with its own SQLite file and scope.
    /// </summary>
    [CollectionDefinition("AnlDataSet", DisableParallelization = true)]
    public class AnlDataSetCollection
    {
    }

    [Collection("AnlDataSet")]
    public class AnlDataSetTests : IDisposable
    {
        /// <summary>
        /// A new GUID for each test instance keeps its database file apart from those of earlier
        /// runs; Dispose removes the folder again.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "columna-dal-tests", Guid.NewGuid().ToString("N"));
        private readonly AnlDataSet _ds = AnlDataSet.GetInstance;

        public AnlDataSetTests()
        {
            // The folder is created before SetConnection, so the database file named in the
            // connection string has a folder to go into.
            Directory.CreateDirectory(_dir);
            // The scope is reset here because the data set outlives each test, and an earlier test
            // may have left other values (the first test sets 2, 7 and 3).
            _ds.BranchNumber = 1;
            _ds.ClientNumber = 1;
            _ds.BusinessYearNr = 1;
            _ds.SetConnection("System.Data.Odbc", "Driver=SQLite3;Database=" + Path.Combine(_dir, "test.db"));
        }

        public void Dispose()
        {
            // The connection is closed first because an open database file can keep
            // Directory.Delete from removing the folder.
            _ds.CloseConnection();
            Directory.Delete(_dir, true);
        }

        [Fact]
        public void GetSqlStatement_PutsBranchClientAndYearInFrontOfTheArguments()
        {
            _ds.BranchNumber = 2;
            _ds.ClientNumber = 7;
            _ds.BusinessYearNr = 3;

            // Only client 7 appears in the expected texts. The argument '7_12' is inserted in
            // quotes after the client filter, and an unknown statement name is expected to give
            // null rather than throw.
            Assert.Equal("SELECT MAX([astr_sort]) FROM [anl_str] WHERE [astr_man] = 7", _ds.GetSqlStatement("Assets", "GetMaxOrder1"));
            Assert.Contains("[aere_man] = 7 AND [aere_astrkey] = '7_12'", _ds.GetSqlStatement("OpenInvoices", "HasDepreciation", new object[] { "7_12" }));
            Assert.Null(_ds.GetSqlStatement("Assets", "NoSuchStatement"));
        }

        [Fact]
        public void GetDataTableFromSql_ReadsAUserStatementOverOdbc()
        {
            // The database file starts empty, so the test creates the table it reads.
            _ds.ExecuteNonQuery("CREATE TABLE [anl_str] ([astr_num] INTEGER PRIMARY KEY, [astr_bez] TEXT)");
            _ds.ExecuteNonQuery("INSERT INTO [anl_str] ([astr_num], [astr_bez]) VALUES (1, 'Pump')");
            _ds.ExecuteNonQuery("INSERT INTO [anl_str] ([astr_num], [astr_bez]) VALUES (2, 'Press')");

            DataTable table = _ds.GetDataTableFromSql("SELECT [astr_num], [astr_bez] FROM [anl_str] ORDER BY [astr_num]");

            // The order comes from ORDER BY: row 1 Pump, then row 2 Press.
            Assert.Equal(new[] { "Pump", "Press" }, table.Rows.Cast<DataRow>().Select(r => (string)r["astr_bez"]));
        }

        /// <summary>
        /// Both tables have a column ending in EmployeeNr under different prefixes (eh_, en_). The
        /// failing-delete test shows DeleteRefData reaching both tables through the name
        /// "EmployeeNr" alone.
        /// </summary>
        private const string Dbdf = @"<?xml version=""1.0"" encoding=""utf-8""?>
<Dbdf Version=""1"">
  <Table Name=""emp_hours"" Active=""true"">
    <Column Name=""eh_num"" DataType=""Int32"" PrimaryKey=""true"" AutoIncrement=""true"" />
    <Column Name=""eh_EmployeeNr"" DataType=""Int32"" />
  </Table>
  <Table Name=""emp_notes"" Active=""true"">
    <Column Name=""en_EmployeeNr"" DataType=""Int32"" />
  </Table>
</Dbdf>";

        [Fact]
        public void DeleteRefData_WithoutColumnNameOrValue_ReturnsFalseAndDeletesNothing()
        {
            // Loading the schema must create the tables, since the insert that follows has no
            // CREATE TABLE of its own.
            _ds.LoadDbdfFromResx(Dbdf);
            _ds.ExecuteNonQuery("INSERT INTO [emp_hours] ([eh_EmployeeNr]) VALUES (5)");

            // An empty column name and a null value each give false. The count of 1 afterwards
            // shows the row survived both calls.
            Assert.False(_ds.DeleteRefData("", 5));
            Assert.False(_ds.DeleteRefData("EmployeeNr", null));
            Assert.Equal(1L, Convert.ToInt64(_ds.ExecuteScalar("SELECT COUNT(*) FROM [emp_hours]")));
        }

        [Fact]
        public void DeleteRefData_WhenALaterDeleteFails_KeepsTheEarlierRows()
        {
            // The schema lists emp_notes, but the database has lost it: its delete fails after
            // the one on emp_hours has run, and that one is rolled back with it.
            _ds.LoadDbdfFromResx(Dbdf);
            _ds.ExecuteNonQuery("INSERT INTO [emp_hours] ([eh_EmployeeNr]) VALUES (5)");
            _ds.ExecuteNonQuery("DROP TABLE [emp_notes]");

            // ThrowsAny accepts any exception type, so the test does not pin which error the
            // failed delete raises.
            Assert.ThrowsAny<Exception>(() => _ds.DeleteRefData("EmployeeNr", 5));
            Assert.Equal(1L, Convert.ToInt64(_ds.ExecuteScalar("SELECT COUNT(*) FROM [emp_hours]")));
        }
    }
}
