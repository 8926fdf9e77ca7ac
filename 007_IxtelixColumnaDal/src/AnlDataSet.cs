using Ixtelix.Core;
using Ixtelix.Data;
using Ixtelix.Data.Encryption;
using Ixtelix.DataAdapter;
using Entity.DBShema;
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace Ixtelix.Columna.Dal
{
    [DisplayName("AnlDataSet")]
    [Description("Lädt die Daten aus der Danbank und ermöglicht den Zugriff auf die Entitätsklassen.")]
    public sealed class AnlDataSet : BaseDataSet
    {
        /// <summary> EInzigartige Instanz des Datasets. </summary>
        private static AnlDataSet _instance;

        /// <summary>
        /// Ressourcen-Manager der SQL-Statements.
        /// </summary>
        private ResourceManager _resMngrSql;

        /// <summary>
        /// Ressourcen-Manager der Schemas.
        /// </summary>
        private ResourceManager _resMngrTbl;

        private string _currentUser;
        private int _branchNumber;
        private int _clientNumber;
        private int _businessYearNr;

        /// <summary>
        /// Sperrt Threads die es versuchen während wichtiger Initialisierungsroutinen auf die Instanz zuzugreifen.
        /// </summary>
        private static object _lock = new object();

        /// <summary>
        /// Initialisiert das Dataset.
        /// </summary>
        private AnlDataSet() : base()
        {
            // Starts as the operating-system login name; CurrentUser can overwrite it later.
            this._currentUser = Environment.UserName;
        }

        /// <summary>
        /// Einzige Instanz des Datasets inkl. Threadsicherung
        /// </summary>
        public static AnlDataSet GetInstance
        {
            get
            {
                // The lock covers only creation and return; the scope properties and the resource
                // managers are read and written afterwards without it.
                lock (_lock)
                {
                    // wenn die Instanz noch nicht existiert, dann muss sie einmalig erstellt werden.
                    if (_instance is null)
                        _instance = new AnlDataSet();

                    return _instance;
                }
            }
        }

        /// <summary>
        /// Schreibgeschützter Ressourcen-Manager für die SQL-Statements.
        /// </summary>
        /// <remarks>
        /// Die Ressourcen-Datei muss von Haus aus im Namespace des Projektes existieren!
        /// </remarks>
        protected override ResourceManager RMSqlStrings
        {
            get
            {
                if (_resMngrSql is null)
                    _resMngrSql = new ResourceManager(typeof(AnlDataSet).Namespace + ".SqlStrings", typeof(AnlDataSet).Assembly);

                return _resMngrSql;
            }
        }

        /// <summary>
        /// Schreibgeschützter Ressourcen-Manager für die XSD-Schemas.
        /// </summary>
        protected override ResourceManager RMTableSchemas
        {
            get
            {
                if (_resMngrTbl is null)
                    _resMngrTbl = new ResourceManager(typeof(AnlDataSet).Namespace + ".TableSchemas", typeof(AnlDataSet).Assembly);

                return _resMngrTbl;
            }
        }

        /// <summary>
        /// Gibt den aktuellen Namen des Benutzers wieder der auf die Datenbank zugreifen möchte.
        /// </summary>
        public string CurrentUser
        {
            get
            {
                return this._currentUser;
            }
            set
            {
                // object.Equals treats two nulls as equal, so setting null twice raises no change
                // events.
                if (!object.Equals(this._currentUser, value))
                {
                    this.OnPropertyChanging("CurrentUser");
                    
                    this._currentUser = value;
                    
                    this.OnPropertyChanged("CurrentUser");
                }
            }
        }

        /// <summary>
        /// Nummer der Betriebsstätte
        /// </summary>
        public int BranchNumber
        {
            get
            {
                return this._branchNumber;
            }
            set
            {
                // Nothing happens when the value is unchanged; a real change goes through
                // OnPropertyChanged, which discards the loaded data.
                if (value != this._branchNumber)
                {
                    this.OnPropertyChanging("BranchNumber");
                    
                    this._branchNumber = value;
                    
                    this.OnPropertyChanged("BranchNumber");
                }
            }
        }


        /// <summary>
        /// Nummer des Mandanten
        /// </summary>
        public int ClientNumber
        {
            get
            {
                return this._clientNumber;
            }
            set
            {
                if (value != this._clientNumber)
                {
                    this.OnPropertyChanging("ClientNumber");
                    
                    this._clientNumber = value;
                    
                    this.OnPropertyChanged("ClientNumber");
                }
            }
        }

        /// <summary>
        /// Nummer des Wirtschaftsjahres
        /// </summary>
        public int BusinessYearNr
        {
            get
            {
                return this._businessYearNr;
            }
            set
            {
                if (value != this._businessYearNr)
                {
                    this.OnPropertyChanging("BusinessYearNr");
                    
                    this._businessYearNr = value;
                    
                    this.OnPropertyChanged("BusinessYearNr");
                }
            }
        }


        /// <summary>
        /// Wird aufgerufen wenn Zeilen hinzugefuegt wurden, sich die Table und das DataSet noch im Ladevorgang befinden.
        /// Im Ladevorgang wird AcceptChanges aufgerufen. (Siehe SQLAdapter.LoadFromTable, lngCounter = 0 )
        /// </summary>
        protected override void PrepareRowItems(DataTable table, DataRow[] dataRows)
        {
            // A null table, a null row array or an empty row array skips the fill but still
            // reaches the base call below.
            if (table is object && dataRows is object && dataRows.Length > 0)
            {
                var loopTo = dataRows.Length - 1;
                for (int i = 0; i <= loopTo; i++)
                {
                    dataRows[i].BeginEdit();

                    // BranchNumber, ClientNumber und BusinessYearNr können in bestimmten Tabellen eine PRIMARY KEY und UNIQUE-Spalte sein.
                    // Beim Laden der Daten darf dies nicht gesetzt werden.

                    // BranchNumber
                    if ((table.Columns["BranchNumber"] is object) && !table.Columns["BranchNumber"].Unique && !table.Columns["BranchNumber"].IgnoreAutoFill())
                    {
                        dataRows[i]["BranchNumber"] = this.BranchNumber;
                    }

                    // ClientNumber
                    if ((table.Columns["ClientNumber"] is object) && !table.Columns["ClientNumber"].Unique && !table.Columns["ClientNumber"].IgnoreAutoFill())
                    {
                        dataRows[i]["ClientNumber"] = this.ClientNumber;
                    }

                    // BusinessYearNr
                    if ((table.Columns["BusinessYearNr"] is object) && !table.Columns["BusinessYearNr"].Unique && !table.Columns["BusinessYearNr"].IgnoreAutoFill())
                    {
                        dataRows[i]["BusinessYearNr"] = this.BusinessYearNr;
                    }

                    // The rows are left modified here; they rely on the load process accepting
                    // changes so they are not written back as edits.
                    dataRows[i].EndEdit();
                    
                    // hier mache ich nicht AcceptChanges, wird aber auf jeden Fall von der DataTable vorher im LoadFromTable-Prozess ausgefuehrt!
                }
            }

            base.PrepareRowItems(table, dataRows);
        }

        /// <summary>
        /// Ermittelt das SQL-Statment der unter einer ResourceManager geladenen Tabelle anhand des Namens und dem Typ.
        /// <para>Es gibt zwei Typen:</para>
        /// <para>1. tableName + "_Upd"</para>
        /// <para>2. tableName + "_Sel"</para>
        /// </summary>
        /// <param name="tableName">Name der Tabelle die ein Statement verlangt.</param>
        /// <param name="type">Art des SQL-Statments.</param>
        /// <param name="args">Argumente die das Statement benötigt.</param>
        /// <returns>SQL-Statment das als Parameter der SqlCommand-Klasse übergeben werden kann.</returns>
        protected override string GetSqlStatment(string tableName, SqlStringTypes type, params object[] args)
        {
            // DeleteAll statements get the caller's arguments unchanged; every other type gets
            // branch, client and fiscal year placed first.
            if (type != SqlStringTypes.DeleteAll)
            {
                // The scope values always come first: with args {42} the statement receives
                // {BranchNumber, ClientNumber, BusinessYearNr, 42}, so placeholders 0 to 2 are the
                // scope and caller arguments start at index 3.
                object[] dbDfltsArray = new object[] { this.BranchNumber, this.ClientNumber, this.BusinessYearNr };

                if (args is object)
                {
                    var standardArgs = dbDfltsArray.Concat(args).ToArray();

                    return base.GetSqlStatment(tableName, type, standardArgs);
                }
                else
                {
                    return base.GetSqlStatment(tableName, type, dbDfltsArray);
                }
            }
            else
            {
                return base.GetSqlStatment(tableName, type, args);
            }
        }

        /// <summary>
        /// Custom suffixes always get the three scope values in front, including delete statements;
        /// there is no DeleteAll exception here.
        /// </summary>
        protected override string GetSqlStatment(string tableName, string customSuffix, params object[] args)
        {
            object[] dbDfltsArray = new object[] { this.BranchNumber, this.ClientNumber, this.BusinessYearNr };

            if (args is object)
            {
                var standardArgs = dbDfltsArray.Concat(args).ToArray();

                return base.GetSqlStatment(tableName, customSuffix, standardArgs);
            }
            else
            {
                return base.GetSqlStatment(tableName, customSuffix, dbDfltsArray);
            }
        }

        /// <summary>
        /// Führt die Abfrage auf der Datenbank durch und zwingt diese nach dem Prinzip "TCP/IP" immer das passende Schema zu senden.
        /// </summary>
        /// <param name="dt">Liste der Daten zum füllen.</param>
        /// <param name="sql">SQL-Statment.</param>
        /// <param name="conn">Connection zur Datenbank.</param>
        /// <param name="tx">Transaktion.</param>
        /// <param name="missingSchemaAction">Schemabehandlung.</param>
        /// <param name="acceptChanges">Annehmen aller Änderungen.</param>
        protected override DataTable LoadFromTable(DataTable dt, string sql, object conn, object tx, MissingSchemaAction missingSchemaAction, bool acceptChanges = true)
        {
            // Dispatch uses the exact runtime type, so a subclass of a supported connection falls
            // through to the exception. tx must have the matching transaction type or null, or the
            // cast throws.
            switch (conn.GetType())
            {   // Normalerweise unterstützt jede Connection eine ConnectionString-Eigenschaft, dies ist aber nicht Bestandteil eines Interfaces.
                // Diese Fall-Unterscheidung wird benötigt um den je nach Datenbank SQL-String auszuführen.
                // Die Statments sind identisch, aber es besteht ein technischer unterschied bei der Auführung.
                case var @case when @case == typeof(System.Data.SqlClient.SqlConnection):
                    {
                        return SqlAdapter.LoadFromTable(dt, sql, ((System.Data.SqlClient.SqlConnection)conn), (System.Data.SqlClient.SqlTransaction)tx, missingSchemaAction, acceptChanges);
                    }

                case var case1 when case1 == typeof(System.Data.Odbc.OdbcConnection):
                    {
                        return OdbcAdapter.LoadFromTable(dt, sql, ((System.Data.Odbc.OdbcConnection)conn), ((System.Data.Odbc.OdbcTransaction)tx), missingSchemaAction, acceptChanges);
                    }

                case var case2 when case2 == typeof(System.Data.OleDb.OleDbConnection):
                    {
                        return OleDbAdapter.LoadFromTable(dt, sql, ((System.Data.OleDb.OleDbConnection)conn), (System.Data.OleDb.OleDbTransaction)tx, missingSchemaAction, acceptChanges);
                    }

                default:
                    {
                        throw new InvalidOperationException("Unbekannter Connection Typ");
                    }
            }
        }

        /// <summary>
        /// Führt die Abfrage auf der Datenbank durch und zwingt diese nach dem Prinzip "TCP/IP" immer das passende Schema zu senden.
        /// </summary>
        /// <param name="ds">Masterliste mit Tabellen.</param>
        /// <param name="tableName">Name der zu ladenden oder zu erstellenden Tabelle</param>
        /// <param name="sql">SQL-Statment.</param>
        /// <param name="conn">Connection zur Datenbank.</param>
        /// <param name="tx">Transaktion.</param>
        /// <param name="missingSchemaAction">Schemabehandlung.</param>
        /// <param name="acceptChanges">Annehmen aller Änderungen.</param>
        protected override DataSet LoadFromTable(DataSet ds, string tableName, string sql, object conn, object tx, MissingSchemaAction missingSchemaAction, bool acceptChanges = true)
        {
            switch (conn.GetType())
            {
                case var @case when @case == typeof(System.Data.SqlClient.SqlConnection):
                    {
                        return SqlAdapter.LoadFromTable(ds, tableName, sql, (System.Data.SqlClient.SqlConnection)conn, (System.Data.SqlClient.SqlTransaction)tx, missingSchemaAction, acceptChanges);
                    }

                case var case1 when case1 == typeof(System.Data.Odbc.OdbcConnection):
                    {
                        return OdbcAdapter.LoadFromTable(ds, tableName, sql, (System.Data.Odbc.OdbcConnection)conn, (System.Data.Odbc.OdbcTransaction)tx, missingSchemaAction, acceptChanges);
                    }

                case var case2 when case2 == typeof(System.Data.OleDb.OleDbConnection):
                    {
                        return OleDbAdapter.LoadFromTable(ds, tableName, sql, (System.Data.OleDb.OleDbConnection)conn, (System.Data.OleDb.OleDbTransaction)tx, missingSchemaAction, acceptChanges);
                    }

                default:
                    {
                        throw new InvalidOperationException("Unbekannter Connection Typ");
                    }
            }
        }

        /// <summary>
        /// Speichert die Datentabelle auf der SQL-Datenbank.
        /// </summary>
        /// <param name="dataTable">Tabelle mit Daten </param>
        /// <param name="sql">SQL-Statment zum Update.</param>
        /// <param name="conflictOption">Konflikttoleranz.</param>
        /// <param name="conn">Connection.</param>
        /// <param name="tx">Transaktion.</param>
        /// <param name="sourceIdx">Spalten-Mapping.</param>
        protected override bool StoreTable(DataTable dataTable, string sql, ConflictOption conflictOption, object conn, object tx, int sourceIdx)
        {
            switch (conn.GetType())
            {
                case var @case when @case == typeof(System.Data.SqlClient.SqlConnection):
                    {
                        return SqlAdapter.StoreTable(dataTable, sql, conflictOption, (System.Data.SqlClient.SqlConnection)conn, (System.Data.SqlClient.SqlTransaction)tx, sourceIdx);
                    }

                case var case1 when case1 == typeof(System.Data.Odbc.OdbcConnection):
                    {
                        return OdbcAdapter.StoreTable(dataTable, sql, conflictOption, (System.Data.Odbc.OdbcConnection)conn, (System.Data.Odbc.OdbcTransaction)tx, sourceIdx);
                    }

                case var case2 when case2 == typeof(System.Data.OleDb.OleDbConnection):
                    {
                        return OleDbAdapter.StoreTable(dataTable, sql, conflictOption, (System.Data.OleDb.OleDbConnection)conn, (System.Data.OleDb.OleDbTransaction)tx, sourceIdx);
                    }

                default:
                    {
                        throw new InvalidOperationException("Unbekannter Connection Typ");
                    }
            }
        }

        /// <summary>
        /// Führt ein SQL-Statement ohne Rückgabewert aus.
        /// </summary>
        /// <param name="sqlStr">SQL-Statment.</param>
        /// <param name="conn">Connection.</param>
        /// <param name="tx">Transaktion.</param>
        protected override int ExecuteNonQuery(string sqlStr, object conn, object tx, int commandTimeout)
        {
            switch (conn.GetType())
            {
                case var @case when @case == typeof(System.Data.SqlClient.SqlConnection):
                    {
                        return SqlAdapter.ExecuteNonQuery(sqlStr, (System.Data.SqlClient.SqlConnection)conn, (System.Data.SqlClient.SqlTransaction)tx, commandTimeout);
                    }

                case var case1 when case1 == typeof(System.Data.Odbc.OdbcConnection):
                    {
                        return OdbcAdapter.ExecuteNonQuery(sqlStr, (System.Data.Odbc.OdbcConnection)conn, (System.Data.Odbc.OdbcTransaction)tx, commandTimeout);
                    }

                case var case2 when case2 == typeof(System.Data.OleDb.OleDbConnection):
                    {
                        return OleDbAdapter.ExecuteNonQuery(sqlStr, (System.Data.OleDb.OleDbConnection)conn, (System.Data.OleDb.OleDbTransaction)tx, commandTimeout);
                    }

                default:
                    {
                        throw new InvalidOperationException("Unbekannter Connection Typ");
                    }
            }
        }

        /// <summary>
        /// Führt ein Statment mit Rückgabewert aus.
        /// </summary>
        /// <param name="sqlStr">SQL</param>
        /// <param name="conn">Verbindung</param>
        /// <param name="tx">Sql-Transaktion</param>
        /// <returns>Ein Objekt.</returns>
        protected override object ExecuteScalar(string sqlStr, object conn, object tx, int commandTimeout)
        {
            switch (conn.GetType())
            {
                case var @case when @case == typeof(System.Data.SqlClient.SqlConnection):
                    {
                        return SqlAdapter.ExecuteScalar(sqlStr, (System.Data.SqlClient.SqlConnection)conn, (System.Data.SqlClient.SqlTransaction)tx, commandTimeout);
                    }

                case var case1 when case1 == typeof(System.Data.Odbc.OdbcConnection):
                    {
                        return OdbcAdapter.ExecuteScalar(sqlStr, (System.Data.Odbc.OdbcConnection)conn, (System.Data.Odbc.OdbcTransaction)tx, commandTimeout);
                    }

                case var case2 when case2 == typeof(System.Data.OleDb.OleDbConnection):
                    {
                        return OleDbAdapter.ExecuteScalar(sqlStr, (System.Data.OleDb.OleDbConnection)conn, (System.Data.OleDb.OleDbTransaction)tx, commandTimeout);
                    }

                default:
                    {
                        throw new InvalidOperationException("Unbekannter Connection Typ");
                    }
            }
        }

        /// <summary>
        /// Testet ein SQL-Statement zur Prüfung auf Syntaxfehler anhand des NOEXEC-Befehls.
        /// </summary>
        /// <param name="sql">SQL-Statment das geprüft werden soll.</param>
        /// <returns>Wenn False, dann ist das Statement nicht auszuführen.</returns>
        public bool TestSqlStatement(string sql)
        {
            try
            {
                // Always casts to OdbcConnection, so this throws InvalidCastException when the
                // shared connection is SQL Server or OLE DB.
                return OdbcAdapter.TestSQLStatement(sql, (System.Data.Odbc.OdbcConnection)this.Connection);
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Ermittelt aus einem theoretischen User-SQL-Statement eine DataTable.
        /// </summary>
        /// <param name="sql">SQL-Statment das geprüft werden soll.</param>
        public DataTable GetDataTableFromSql(string sql)
        {
            try
            {
                DataTable table = null;
                // The table is passed as null and the adapter builds it with key information
                // from the result.
                return this.LoadFromTable(table, sql, this.Connection, this.Transaction, MissingSchemaAction.AddWithKey);
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        public string GetSqlStatement(string tableName, string customSuffix, object[] args)
        {
            return GetSqlStatment(tableName, customSuffix, args);
        }

        public string GetSqlStatement(string tableName, string customSuffix)
        {
            return GetSqlStatment(tableName, customSuffix);
        }

        public object ExecuteScalar(string sqlStr)
        {
            // Uses the shared connection and transaction with a fixed command timeout of 120.
            return ExecuteScalar(sqlStr, this.Connection, this.Transaction, 120);
        }

        public int ExecuteNonQuery(string sqlStr)
        {
            return ExecuteNonQuery(sqlStr, this.Connection, this.Transaction, 120);
        }

        /// <summary>
        /// Gibt die Instanz des AnlDataSet wieder frei.
        /// </summary>
        public static void Close()
        {
            if (_instance is object)
                _instance.Dispose();
        }

        protected override void OnPropertyChanged(string propertyName)
        {
            // Changing any scope number calls DestroyDS, which throws away loaded tables so that
            // they are not kept under the old scope; the notification is raised afterwards.
            switch (propertyName)
            {
                case "BranchNumber":
                case "ClientNumber":
                case "BusinessYearNr":
                    {
                        base.DestroyDS();
                        break;
                    }
            }
            base.OnPropertyChanged(propertyName);
        }

        /// <summary>
        /// Löscht alle Datensätze die z.B. für einen bestimmten Mitarbeiter (EmployeeNr) gepsiehert sind.
        /// Vorhandene Abhängigkeiten mit der Datenbankschemadatei sind zu prüfen.
        /// </summary>
        /// <param name="partialColName">Referenz Spalten-Name.</param>
        /// <param name="colValue">Wert des Datensatzes der zu entfernen ist.</param>
        public bool DeleteRefData(string partialColName, object colValue)
        {
            // The schema file is needed to enumerate the tables. A missing schema throws, while an
            // empty column name or a null value returns false without touching the database.
            if (this.DbdfVersion is null)
                throw new ArgumentNullException("DbdfVersion", string.Format("Die Datenbankschemadatei \"{0}\" konnte nicht gefunden werden oder wurde nicht angegeben." + "\r\n" + "Diese wird benötigt um die Abhängigkeiten-Prüfung durchführen zu können.", this.DbdfFilePath));

            if ( string.IsNullOrWhiteSpace(partialColName) )
            {
                return false;
            }
            else if ( colValue is null )
            {
                return false;
            }

            var delStatements = new System.Collections.Generic.List<string>();

            // The delete is built per table: every active table whose first column matches the
            // partial name gets one DELETE on that column.
            foreach (var table in this.DbdfVersion.ActiveTables)
            {
                // relevante Spalte suchen
                
                var column = FindColumn(table.Columns, partialColName);

                // wenn gefunden, dann das DELETE-Statement erstellen ...

                if ( column is object )
                {
                    var sb = new System.Text.StringBuilder();

                    sb.Append("DELETE ");
                    sb.Append(table.Name.AddBrackets('[', ']'));
                    
                    sb.Append(" WHERE ");
                    sb.Append("(");
                    sb.Append($"[{column.Name}]");
                    sb.Append(" = ");
                    // The value is embedded as a literal, formatted from the schema column's data
                    // type, not passed as a parameter.
                    sb.Append(SqlSringHelper.SqlGetValueString(colValue, column.DataType.GetNetType()));
                    sb.Append(")");

                    delStatements.Add(sb.ToString());
                }
            }

            // ... und ausführen

            try
            {
                // All statements share one transaction, so when a later one fails the deletes
                // that already ran are rolled back with it.
                this.BeginTransaction();

                foreach (var sql in delStatements)
                {
                    this.ExecuteNonQuery(sql);
                }

                this.CommitTransaction();

                // True means every statement ran, including when no table matched and nothing was
                // deleted.
                return true;
            }
            catch (Exception ex)
            {
                this.RollbackTransaction();

                throw;
            }
        }

        Entity.DBShema.Column FindColumn(Entity.DBShema.Columns columns, string partialColName)
        {
            if ( columns is null )
            {
                return null;
            }
            else if ( string.IsNullOrWhiteSpace(partialColName) )
            {
                return null;
            }
            else
            {
                // Matches by substring, ignoring case under the current culture, and takes the
                // first hit; "Nr" matches both "EmployeeNr" and "BranchNumber"-free names like
                // "OrderNr", so in a table with several matches only the first one is used.
                return columns.Where(itm => itm.Name.IndexOf(partialColName, StringComparison.CurrentCultureIgnoreCase) > -1).FirstOrDefault();
            }
        }
    }
}
