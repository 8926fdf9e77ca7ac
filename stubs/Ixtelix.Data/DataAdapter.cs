// Stand-in for the vendor's ADO.NET adapters (Ixtelix.DataAdapter): one provider-neutral core, typed front-ends per provider.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;

namespace Ixtelix.DataAdapter
{
    /// <summary>The work shared by the three front-ends, over System.Data.Common.</summary>
    internal static class DbAdapter
    {
        /// <summary>
        /// The Sql, Odbc and OleDb front-ends forward to DbAdapter, which opens a closed
        /// connection, builds commands on the given transaction and fills DataTables or DataSets.
        /// When the target table has a byte[] column, rows are filled into a scratch table and
        /// copied across, with X'..' text decoded to bytes. StoreTable takes the table and
        /// column-to-field map from the SELECT, writes each added, modified or deleted row,
        /// re-reads inserted rows by last_insert_rowid() and accepts them. The ODBC front-end
        /// rewrites two T-SQL forms for SQLite and checks statements through EXPLAIN.
        /// </summary>
        internal static void Open(DbConnection conn)
        {
            if (conn.State != ConnectionState.Open) conn.Open();
        }

        internal static DbCommand Command(string sql, DbConnection conn, DbTransaction tx, int commandTimeout = 0)
        {
            Open(conn);
            var cmd = conn.CreateCommand();
            cmd.CommandText = sql;
            cmd.Transaction = tx;
            if (commandTimeout > 0) cmd.CommandTimeout = commandTimeout;
            return cmd;
        }

        /// <summary>Adds a positional parameter ("?" for ODBC/OLE DB, "@pN" for SqlClient) and returns its marker.</summary>
        internal static string AddParameter(DbCommand cmd, object value)
        {
            var p = cmd.CreateParameter();
            p.ParameterName = "@p" + cmd.Parameters.Count;
            switch (value)
            {
                case null: value = DBNull.Value; break;
                case Guid g: value = g.ToString(); break;
                case decimal d: value = (double)d; break;
                case Enum e: value = Convert.ToInt32(e); break;
            }
            p.Value = value;
            if (value is byte[] bytes) { p.DbType = DbType.Binary; p.Size = Math.Max(bytes.Length, 1); }
            cmd.Parameters.Add(p);
            return cmd is SqlCommand ? p.ParameterName : "?";
        }

        internal static DataTable LoadFromTable(DbDataAdapter adapter, DataTable dt, string sql, DbConnection conn, DbTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
        {
            using (adapter)
            using (adapter.SelectCommand = Command(sql, conn, tx))
            {
                adapter.MissingSchemaAction = missingSchemaAction;
                adapter.AcceptChangesDuringFill = acceptChanges;
                dt = dt ?? new DataTable();
                if (!dt.Columns.Cast<DataColumn>().Any(c => c.DataType == typeof(byte[])))
                {
                    adapter.Fill(dt);
                    return dt;
                }
                // The SQLite ODBC driver hands BLOB columns over as text, so the rows are read
                // as they come and copied in with the bytes decoded.
                var raw = new DataTable();
                adapter.MissingSchemaAction = MissingSchemaAction.Add;
                adapter.Fill(raw);
                dt.BeginLoadData();
                foreach (DataRow source in raw.Rows)
                {
                    var row = dt.NewRow();
                    foreach (DataColumn c in raw.Columns)
                    {
                        var target = dt.Columns[c.ColumnName];
                        if (target is null && missingSchemaAction == MissingSchemaAction.Ignore) continue;
                        if (target is null && missingSchemaAction == MissingSchemaAction.Error) throw new InvalidOperationException("Missing column " + c.ColumnName);
                        target = target ?? dt.Columns.Add(c.ColumnName, c.DataType);
                        row[target] = FromDb(source[c], target.DataType);
                    }
                    dt.Rows.Add(row);
                }
                dt.EndLoadData();
                if (acceptChanges) dt.AcceptChanges();
                return dt;
            }
        }

        /// <summary>Decodes the text X'0A1B…' in which the SQLite ODBC driver delivers a BLOB.</summary>
        internal static object FromDb(object value, Type type)
        {
            if (type != typeof(byte[]) || !(value is string text) || !text.StartsWith("X'") || !text.EndsWith("'")) return value;
            return Enumerable.Range(0, (text.Length - 3) / 2).Select(i => Convert.ToByte(text.Substring(2 + 2 * i, 2), 16)).ToArray();
        }

        internal static DataSet LoadFromTable(DbDataAdapter adapter, DataSet ds, string tableName, string sql, DbConnection conn, DbTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
        {
            using (adapter)
            using (adapter.SelectCommand = Command(sql, conn, tx))
            {
                adapter.MissingSchemaAction = missingSchemaAction;
                adapter.AcceptChangesDuringFill = acceptChanges;
                ds = ds ?? new DataSet();
                adapter.Fill(ds, tableName);
                return ds;
            }
        }

        internal static int ExecuteNonQuery(string sql, DbConnection conn, DbTransaction tx, int commandTimeout)
        {
            using (var cmd = Command(sql, conn, tx, commandTimeout))
                return cmd.ExecuteNonQuery();
        }

        internal static object ExecuteScalar(string sql, DbConnection conn, DbTransaction tx, int commandTimeout)
        {
            using (var cmd = Command(sql, conn, tx, commandTimeout))
                return cmd.ExecuteScalar();
        }

        /// <summary>
        /// Table and field↔column mapping of an "_Upd" statement:
        /// SELECT [field] AS [Column], … FROM [table].
        /// </summary>
        internal static UpdMap ParseUpd(string sql)
        {
            var m = Regex.Match(sql ?? "", @"^\s*SELECT\s+(?<list>.+?)\s+FROM\s+\[?(?<table>[^\]\s]+)\]?\s*;?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success) throw new InvalidOperationException("Update statement is not a plain single-table SELECT: " + sql);
            var map = new UpdMap { Select = sql.Trim().TrimEnd(';'), Table = m.Groups["table"].Value };
            foreach (var item in m.Groups["list"].Value.Split(','))
            {
                var f = Regex.Match(item, @"^\s*\[?(?<field>[^\]\s]+)\]?(\s+AS\s+\[?(?<col>[^\]\s]+)\]?)?\s*$", RegexOptions.IgnoreCase);
                if (!f.Success) throw new InvalidOperationException("Unsupported select item in update statement: " + item);
                map.Fields[f.Groups["col"].Success ? f.Groups["col"].Value : f.Groups["field"].Value] = f.Groups["field"].Value;
            }
            return map;
        }

        internal sealed class UpdMap
        {
            public string Select;
            public string Table;
            public readonly Dictionary<string, string> Fields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Writes the added, changed and deleted rows with parameters: INSERT of the
        /// writable non-null columns followed by a re-read of the new row, UPDATE of the changed columns
        /// and DELETE, both by the original primary key. Accepts each written row.
        /// </summary>
        internal static bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, DbConnection conn, DbTransaction tx, int sourceIdx)
        {
            var map = ParseUpd(sql);
            var mapped = dataTable.Columns.Cast<DataColumn>().Where(c => map.Fields.ContainsKey(c.ColumnName)).ToList();
            foreach (var row in dataTable.Rows.Cast<DataRow>().ToList())
            {
                switch (row.RowState)
                {
                    case DataRowState.Added:
                        using (var cmd = Command("", conn, tx))
                        {
                            var cols = mapped.Where(c => !c.ReadOnly && !c.AutoIncrement && !(row[c] is DBNull)).ToList();
                            var values = cols.Select(c => AddParameter(cmd, row[c])).ToList();
                            cmd.CommandText = cols.Count == 0
                                ? $"INSERT INTO [{map.Table}] DEFAULT VALUES"
                                : $"INSERT INTO [{map.Table}] ({string.Join(", ", cols.Select(c => "[" + map.Fields[c.ColumnName] + "]"))}) VALUES ({string.Join(", ", values)})";
                            cmd.ExecuteNonQuery();
                        }
                        ReadBack(row, mapped, map.Select + " WHERE rowid = last_insert_rowid()", conn, tx);
                        break;
                    case DataRowState.Modified:
                        using (var cmd = Command("", conn, tx))
                        {
                            var cols = mapped.Where(c => !c.ReadOnly && !Equals(row[c, DataRowVersion.Original], row[c, DataRowVersion.Current])).ToList();
                            if (cols.Count == 0) break;
                            var sets = cols.Select(c => $"[{map.Fields[c.ColumnName]}] = {AddParameter(cmd, row[c])}").ToList();
                            cmd.CommandText = $"UPDATE [{map.Table}] SET {string.Join(", ", sets)} WHERE {KeyWhere(cmd, row, map, DataRowVersion.Original)}";
                            cmd.ExecuteNonQuery();
                        }
                        break;
                    case DataRowState.Deleted:
                        using (var cmd = Command("", conn, tx))
                        {
                            cmd.CommandText = $"DELETE FROM [{map.Table}] WHERE {KeyWhere(cmd, row, map, DataRowVersion.Original)}";
                            cmd.ExecuteNonQuery();
                        }
                        break;
                    default:
                        continue;
                }
                row.AcceptChanges();
            }
            return true;
        }

        /// <summary>"[field] = ? AND …" over the primary key, with the key values of the given row version as parameters.</summary>
        internal static string KeyWhere(DbCommand cmd, DataRow row, UpdMap map, DataRowVersion version)
        {
            var keys = row.Table.PrimaryKey;
            if (keys.Length == 0) throw new InvalidOperationException($"Table \"{row.Table.TableName}\" has no primary key.");
            return string.Join(" AND ", keys.Select(k => $"[{map.Fields[k.ColumnName]}] = {AddParameter(cmd, row[k, version])}"));
        }

        /// <summary>Copies every column of the freshly inserted DB row back into the DataRow (Id, Key, defaults).</summary>
        static void ReadBack(DataRow row, List<DataColumn> mapped, string sql, DbConnection conn, DbTransaction tx)
        {
            using (var cmd = Command(sql, conn, tx))
            using (var reader = cmd.ExecuteReader())
            {
                if (!reader.Read()) return;
                foreach (var c in mapped)
                {
                    bool readOnly = c.ReadOnly;
                    c.ReadOnly = false;
                    row[c] = FromDb(reader[c.ColumnName], c.DataType);
                    c.ReadOnly = readOnly;
                }
            }
        }
    }

    public static class SqlAdapter
    {
        public static DataTable LoadFromTable(DataTable dt, string sql, SqlConnection conn, SqlTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new SqlDataAdapter(), dt, sql, conn, tx, missingSchemaAction, acceptChanges);

        public static DataSet LoadFromTable(DataSet ds, string tableName, string sql, SqlConnection conn, SqlTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new SqlDataAdapter(), ds, tableName, sql, conn, tx, missingSchemaAction, acceptChanges);

        public static bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, SqlConnection conn, SqlTransaction tx, int sourceIdx)
            => DbAdapter.StoreTable(dataTable, sql, conflictOption, conn, tx, sourceIdx);

        public static int ExecuteNonQuery(string sql, SqlConnection conn, SqlTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteNonQuery(sql, conn, tx, commandTimeout);

        public static object ExecuteScalar(string sql, SqlConnection conn, SqlTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteScalar(sql, conn, tx, commandTimeout);
    }

    public static class OdbcAdapter
    {
        /// <summary>
        /// SQLite has no T-SQL "CONVERT(varchar(10), x, 104)" (date as dd.MM.yyyy); that one construct
        /// is turned into "strftime('%d.%m.%Y', x)" before it runs.
        /// </summary>
        public static DataTable LoadFromTable(DataTable dt, string sql, OdbcConnection conn, OdbcTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new OdbcDataAdapter(), dt, Regex.Replace(sql, @"CONVERT\(\s*varchar\(10\)\s*,\s*([^,()]+?)\s*,\s*104\s*\)", "strftime('%d.%m.%Y', $1)", RegexOptions.IgnoreCase), conn, tx, missingSchemaAction, acceptChanges);

        public static DataSet LoadFromTable(DataSet ds, string tableName, string sql, OdbcConnection conn, OdbcTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new OdbcDataAdapter(), ds, tableName, sql, conn, tx, missingSchemaAction, acceptChanges);

        public static bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, OdbcConnection conn, OdbcTransaction tx, int sourceIdx)
            => DbAdapter.StoreTable(dataTable, sql, conflictOption, conn, tx, sourceIdx);

        /// <summary>
        /// SQLite has no "DELETE [table] WHERE" (T-SQL without FROM); that one construct is
        /// turned into "DELETE FROM [table] WHERE" before it runs.
        /// </summary>
        public static int ExecuteNonQuery(string sql, OdbcConnection conn, OdbcTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteNonQuery(Regex.Replace(sql, @"^(\s*DELETE)\s+(\[[^\]]+\]\s+WHERE\b)", "$1 FROM $2", RegexOptions.IgnoreCase), conn, tx, commandTimeout);

        public static object ExecuteScalar(string sql, OdbcConnection conn, OdbcTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteScalar(sql, conn, tx, commandTimeout);

        /// <summary>
        /// Checks the statement for errors without running it. SQLite has no NOEXEC, so the
        /// statement is prepared through "EXPLAIN", which compiles it but changes nothing.
        /// </summary>
        public static bool TestSQLStatement(string sql, OdbcConnection conn)
        {
            try
            {
                using (var cmd = DbAdapter.Command("EXPLAIN " + sql, conn, null))
                using (cmd.ExecuteReader())
                    return true;
            }
            catch (OdbcException)
            {
                return false;
            }
        }
    }

    public static class OleDbAdapter
    {
        public static DataTable LoadFromTable(DataTable dt, string sql, OleDbConnection conn, OleDbTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new OleDbDataAdapter(), dt, sql, conn, tx, missingSchemaAction, acceptChanges);

        public static DataSet LoadFromTable(DataSet ds, string tableName, string sql, OleDbConnection conn, OleDbTransaction tx, MissingSchemaAction missingSchemaAction, bool acceptChanges)
            => DbAdapter.LoadFromTable(new OleDbDataAdapter(), ds, tableName, sql, conn, tx, missingSchemaAction, acceptChanges);

        public static bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, OleDbConnection conn, OleDbTransaction tx, int sourceIdx)
            => DbAdapter.StoreTable(dataTable, sql, conflictOption, conn, tx, sourceIdx);

        public static int ExecuteNonQuery(string sql, OleDbConnection conn, OleDbTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteNonQuery(sql, conn, tx, commandTimeout);

        public static object ExecuteScalar(string sql, OleDbConnection conn, OleDbTransaction tx, int commandTimeout)
            => DbAdapter.ExecuteScalar(sql, conn, tx, commandTimeout);
    }
}
