// Stand-in for the vendor's data framework (Ixtelix.Data): the data set that holds connection, SQL resources and schemas.
using System;
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.IO;
using System.Resources;
using System.Text;
using Entity.DBShema;

namespace Ixtelix.Data
{
    public abstract class BaseDataSet : IDisposable, INotifyPropertyChanging, INotifyPropertyChanged
    {
        private DbConnection _connection;
        private DbTransaction _transaction;

        protected BaseDataSet()
        {
        }

        public event PropertyChangingEventHandler PropertyChanging;
        public event PropertyChangedEventHandler PropertyChanged;

        protected abstract ResourceManager RMSqlStrings { get; }
        protected abstract ResourceManager RMTableSchemas { get; }

        public object Connection => _connection;
        public string ConnectionString { get; private set; }
        public string ProviderName { get; private set; }
        protected internal object Transaction => _transaction;
        protected DbdfVersion DbdfVersion { get; private set; }
        /// <summary>The definition comes from a resource, so there is no file path to report.</summary>
        protected string DbdfFilePath => null;

        /// <summary>Counts DestroyDS calls; collections loaded under an older count reload on their next use.</summary>
        internal int Generation { get; private set; }

        /// <summary>Creates the connection for the provider; it is opened on demand.</summary>
        public void SetConnection(string providerName, string connectionString)
        {
            _connection?.Dispose();
            _transaction = null;
            switch (providerName)
            {
                case "System.Data.SqlClient": _connection = new SqlConnection(connectionString); break;
                case "System.Data.OleDb": _connection = new OleDbConnection(connectionString); break;
                case "System.Data.Odbc": _connection = new OdbcConnection(connectionString); break;
                default: throw new NotSupportedException("Unbekannter Provider: " + providerName);
            }
            ProviderName = providerName;
            ConnectionString = connectionString;
            DestroyDS();
            CreateTables();
        }

        public void CloseConnection()
        {
            if (_transaction is null) _connection?.Close();
        }

        public void LoadDbdfFromResx(string value)
        {
            DbdfVersion = DbdfVersion.Parse(value);
            CreateTables();
        }

        /// <summary>Creates every active dbdf table that does not exist yet (needs both dbdf and connection).</summary>
        private void CreateTables()
        {
            if (DbdfVersion is null || _connection is null) return;
            foreach (var table in DbdfVersion.ActiveTables)
                ExecuteNonQuery(table.CreateSql(), _connection, _transaction, 0);
        }

        protected void BeginTransaction()
        {
            if (_connection.State != ConnectionState.Open) _connection.Open();
            _transaction = _connection.BeginTransaction();
        }

        protected void CommitTransaction()
        {
            _transaction?.Commit();
            _transaction = null;
        }

        protected void RollbackTransaction()
        {
            _transaction?.Rollback();
            _transaction = null;
        }

        /// <summary>Throws away what was loaded: collections reload under the current scope on their next use.</summary>
        protected void DestroyDS()
        {
            Generation++;
        }

        protected void OnPropertyChanging(string propertyName)
        {
            PropertyChanging?.Invoke(this, new PropertyChangingEventArgs(propertyName));
        }

        protected virtual void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>Hook for rows just loaded or added, before they are accepted.</summary>
        protected internal virtual void PrepareRowItems(DataTable table, DataRow[] dataRows)
        {
        }

        /// <summary>Formats the resource statement tableName + "_Sel" / "_Upd" / "_DelAll"; null if there is none.</summary>
        protected internal virtual string GetSqlStatment(string tableName, SqlStringTypes type, params object[] args)
        {
            string suffix = type == SqlStringTypes.Select ? "Sel" : type == SqlStringTypes.Update ? "Upd" : "DelAll";
            return FormatStatement(tableName + "_" + suffix, args);
        }

        /// <summary>Formats the resource statement tableName + "_" + customSuffix; null if there is none.</summary>
        protected internal virtual string GetSqlStatment(string tableName, string customSuffix, params object[] args)
        {
            return FormatStatement(tableName + "_" + customSuffix, args);
        }

        private string FormatStatement(string key, object[] args)
        {
            string template = RMSqlStrings.GetString(key);
            return template is null ? null : string.Format(template, args ?? new object[0]);
        }

        /// <summary>An empty DataTable shaped by the XSD in the TableSchemas resource.</summary>
        internal DataTable CreateTable(string dataTableName)
        {
            string xsd = RMTableSchemas.GetString(dataTableName);
            if (string.IsNullOrEmpty(xsd)) throw new InvalidOperationException("Schema für die Tabelle wurde nicht gefunden: " + dataTableName);
            var table = new DataTable(dataTableName) { Locale = System.Globalization.CultureInfo.InvariantCulture };
            using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(xsd)))
                table.ReadXmlSchema(ms);
            return table;
        }

        protected internal abstract DataTable LoadFromTable(DataTable dt, string sql, object conn, object tx, MissingSchemaAction missingSchemaAction, bool acceptChanges = true);
        protected internal abstract DataSet LoadFromTable(DataSet ds, string tableName, string sql, object conn, object tx, MissingSchemaAction missingSchemaAction, bool acceptChanges = true);
        protected internal abstract bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, object conn, object tx, int sourceIdx);
        protected internal abstract int ExecuteNonQuery(string sqlStr, object conn, object tx, int commandTimeout);
        protected internal abstract object ExecuteScalar(string sqlStr, object conn, object tx, int commandTimeout);

        public DataTable LoadFromTable(DataTable dt, string sql)
        {
            return LoadFromTable(dt, sql, _connection, _transaction, MissingSchemaAction.Add, true);
        }

        public DataTable LoadFromTable(DataTable dt, string sql, MissingSchemaAction missingSchemaAction, bool acceptChanges)
        {
            return LoadFromTable(dt, sql, _connection, _transaction, missingSchemaAction, acceptChanges);
        }

        public void Dispose()
        {
            RollbackTransaction();
            _connection?.Dispose();
            _connection = null;
        }
    }
}
