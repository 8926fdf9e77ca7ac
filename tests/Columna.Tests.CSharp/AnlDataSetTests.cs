using System;
using System.Data;
using System.IO;
using System.Linq;
using Ixtelix.Columna.Dal;
using Ixtelix.Data;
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
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "columna-dal-tests", Guid.NewGuid().ToString("N"));
        private readonly AnlDataSet _ds = AnlDataSet.GetInstance;

        public AnlDataSetTests()
        {
            Directory.CreateDirectory(_dir);
            _ds.BranchNumber = 1;
            _ds.ClientNumber = 1;
            _ds.BusinessYearNr = 1;
            _ds.SetConnection("System.Data.Odbc", "Driver=SQLite3;Database=" + Path.Combine(_dir, "test.db"));
        }

        public void Dispose()
        {
            _ds.CloseConnection();
            Directory.Delete(_dir, true);
        }

        [Fact]
        public void GetSqlStatement_PutsBranchClientAndYearInFrontOfTheArguments()
        {
            _ds.BranchNumber = 2;
            _ds.ClientNumber = 7;
            _ds.BusinessYearNr = 3;

            Assert.Equal("SELECT MAX([astr_sort]) FROM [anl_str] WHERE [astr_man] = 7", _ds.GetSqlStatement("Assets", "GetMaxOrder1"));
            Assert.Contains("[aere_man] = 7 AND [aere_astrkey] = '7_12'", _ds.GetSqlStatement("OpenInvoices", "HasDepreciation", new object[] { "7_12" }));
            Assert.Null(_ds.GetSqlStatement("Assets", "NoSuchStatement"));
        }

        [Fact]
        public void ExecuteNonQueryAndExecuteScalar_RunOnTheSharedConnection()
        {
            _ds.ExecuteNonQuery("CREATE TABLE [t] ([a] INTEGER)");
            Assert.Equal(1, _ds.ExecuteNonQuery("INSERT INTO [t] ([a]) VALUES (5)"));
            _ds.ExecuteNonQuery("INSERT INTO [t] ([a]) VALUES (7)");

            Assert.Equal(12L, Convert.ToInt64(_ds.ExecuteScalar("SELECT SUM([a]) FROM [t]")));
        }

        [Fact]
        public void TestSqlStatement_AcceptsValidSqlAndRejectsSyntaxErrors()
        {
            _ds.ExecuteNonQuery("CREATE TABLE [anl_str] ([astr_key] TEXT)");

            Assert.True(_ds.TestSqlStatement("SELECT [astr_key] FROM [anl_str] WHERE [astr_key] = 'x'"));
            Assert.False(_ds.TestSqlStatement("SELEC [astr_key] FROM [anl_str]"));
            Assert.Equal(0L, Convert.ToInt64(_ds.ExecuteScalar("SELECT COUNT(*) FROM [anl_str]")));
        }

        [Fact]
        public void GetDataTableFromSql_ReadsAUserStatementOverOdbc()
        {
            _ds.ExecuteNonQuery("CREATE TABLE [anl_str] ([astr_num] INTEGER PRIMARY KEY, [astr_bez] TEXT)");
            _ds.ExecuteNonQuery("INSERT INTO [anl_str] ([astr_num], [astr_bez]) VALUES (1, 'Pump')");
            _ds.ExecuteNonQuery("INSERT INTO [anl_str] ([astr_num], [astr_bez]) VALUES (2, 'Press')");

            DataTable table = _ds.GetDataTableFromSql("SELECT [astr_num], [astr_bez] FROM [anl_str] ORDER BY [astr_num]");

            Assert.Equal(new[] { "Pump", "Press" }, table.Rows.Cast<DataRow>().Select(r => (string)r["astr_bez"]));
        }

        private const string Dbdf = @"<?xml version=""1.0"" encoding=""utf-8""?>
<Dbdf Version=""1"">
  <Table Name=""emp_hours"" Active=""true"">
    <Column Name=""eh_num"" DataType=""Int32"" PrimaryKey=""true"" AutoIncrement=""true"" />
    <Column Name=""eh_EmployeeNr"" DataType=""Int32"" />
  </Table>
  <Table Name=""emp_notes"" Active=""true"">
    <Column Name=""en_id"" DataType=""Int32"" PrimaryKey=""true"" AutoIncrement=""true"" />
    <Column Name=""en_employeenr"" DataType=""String"" Size=""10"" />
  </Table>
  <Table Name=""other"" Active=""true"">
    <Column Name=""o_num"" DataType=""Int32"" PrimaryKey=""true"" />
  </Table>
</Dbdf>";

        private long Count(string sql) => Convert.ToInt64(_ds.ExecuteScalar(sql));

        [Fact]
        public void DeleteRefData_DeletesTheReferencingRowsInEveryDbdfTable()
        {
            _ds.LoadDbdfFromResx(Dbdf);
            _ds.ExecuteNonQuery("INSERT INTO [emp_hours] ([eh_EmployeeNr]) VALUES (5)");
            _ds.ExecuteNonQuery("INSERT INTO [emp_hours] ([eh_EmployeeNr]) VALUES (6)");
            _ds.ExecuteNonQuery("INSERT INTO [emp_notes] ([en_employeenr]) VALUES ('5')");
            _ds.ExecuteNonQuery("INSERT INTO [other] ([o_num]) VALUES (5)");

            Assert.True(_ds.DeleteRefData("EmployeeNr", 5));

            Assert.Equal(0, Count("SELECT COUNT(*) FROM [emp_hours] WHERE [eh_EmployeeNr] = 5"));
            Assert.Equal(1, Count("SELECT COUNT(*) FROM [emp_hours]"));
            Assert.Equal(0, Count("SELECT COUNT(*) FROM [emp_notes]"));
            Assert.Equal(1, Count("SELECT COUNT(*) FROM [other]"));
        }

        [Fact]
        public void DeleteRefData_WithoutColumnNameOrValue_ReturnsFalseAndDeletesNothing()
        {
            _ds.LoadDbdfFromResx(Dbdf);
            _ds.ExecuteNonQuery("INSERT INTO [emp_hours] ([eh_EmployeeNr]) VALUES (5)");

            Assert.False(_ds.DeleteRefData("", 5));
            Assert.False(_ds.DeleteRefData("EmployeeNr", null));
            Assert.Equal(1, Count("SELECT COUNT(*) FROM [emp_hours]"));
        }

        private void CreateCrediCaptureAccounts()
        {
            _ds.ExecuteNonQuery("CREATE TABLE [CrediCaptureAccounts] ([cca_man] INTEGER NOT NULL DEFAULT 0, [cca_Number] VARCHAR(20) NOT NULL DEFAULT '', " +
                "[cca_key] VARCHAR(50) GENERATED ALWAYS AS (cca_man || '_' || cca_Number) VIRTUAL, [cca_Name] VARCHAR(50), [cca_Description] VARCHAR(50), PRIMARY KEY ([cca_man], [cca_Number]))");
        }

        [Fact]
        public void ScopeChange_DiscardsLoadedTables_SoCachedCollectionsReloadForTheNewClient()
        {
            CreateCrediCaptureAccounts();
            _ds.ExecuteNonQuery("INSERT INTO [CrediCaptureAccounts] ([cca_man], [cca_Number], [cca_Name]) VALUES (1, '100', 'Client one')");
            _ds.ExecuteNonQuery("INSERT INTO [CrediCaptureAccounts] ([cca_man], [cca_Number], [cca_Name]) VALUES (2, '200', 'Client two')");
            using (var manager = new TestManager())
            {
                var accounts = manager.Accounts;
                Assert.Equal(new[] { "Client one" }, accounts.Select(a => a.Name));

                _ds.ClientNumber = 2;

                Assert.Same(accounts, manager.Accounts);
                Assert.Equal(new[] { "2_200" }, manager.Accounts.Select(a => a.Key));
            }
        }

        [Fact]
        public void NewRows_GetTheScopeFilledIn_AndSaveWritesThemWithTheKeyFromTheDatabase()
        {
            CreateCrediCaptureAccounts();
            _ds.ClientNumber = 4;
            using (var manager = new TestManager())
            {
                var account = manager.Accounts.AddNew();
                account.Id = "300";
                account.Name = "Fuel";

                Assert.True(manager.Accounts.Save());

                Assert.Equal(4, account.ClientNumber);
                Assert.Equal("4_300", account.Key);
                Assert.Equal("Fuel", _ds.ExecuteScalar("SELECT [cca_Name] FROM [CrediCaptureAccounts] WHERE [cca_man] = 4 AND [cca_Number] = '300'"));
            }
        }
    }

    /// <summary>A manager over the shared data set, caching its collections like the Api's Application.</summary>
    public class TestManager : BaseManager<AnlDataSet>
    {
        public TestManager() : base(AnlDataSet.GetInstance)
        {
        }

        public TestAccounts Accounts
        {
            get
            {
                if (GetCollection("Accounts") is null) SetCollection("Accounts", new TestAccounts(this));
                return (TestAccounts)GetCollection("Accounts");
            }
        }
    }

    [EntityClassMetadata(TableName = "CrediCaptureAccounts", DataTableName = "CrediCaptureAccounts", ConflictOption = ConflictOption.OverwriteChanges)]
    public class TestAccounts : Table<TestAccount, TestManager>
    {
        public TestAccounts(TestManager manager) : base(manager)
        {
        }
    }

    [EntityClassMetadata(TableName = "CrediCaptureAccounts", DataTableName = "CrediCaptureAccounts", ConflictOption = ConflictOption.OverwriteChanges)]
    public class TestAccount : DataRowObject<TestManager>
    {
        public int ClientNumber => GetRowValue("ClientNumber", 0);
        public string Key => GetRowValue("Key", "");
        public string Id { get => GetRowValue("Id", ""); set => SetRowValue("Id", value); }
        public string Name { get => GetRowValue("Name", ""); set => SetRowValue("Name", value); }

        protected override bool Validating()
        {
            if (string.IsNullOrEmpty(Id)) SetColumnError("Id is required.", "Id");
            return true;
        }

        protected override bool SaveReferenceData() => true;
        protected override bool DeleteReferenceData() => true;
    }
}
