// Stand-in for the vendor's data framework (Ixtelix.Data): entity collections, a BindingList over an ADO.NET DataTable.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Linq;
using Ixtelix.DataAdapter;

namespace Ixtelix.Data
{
    /// <summary>
    /// A collection either loads its rows (resource statement DataTableName_Sel, schema DataTableName),
    /// is a filtered view over a source collection (getList + sourceList), or holds given entities.
    /// </summary>
    public abstract class DataTableObject<T> : BindingList<T>, IRowOwner, IScopedCollection where T : DataRowObject, new()
    {
        private DataTable _table;
        private object[] _dbArgs;
        private string _filter;
        private string _sort;
        private bool _noLoadData;
        private Func<IEnumerable<T>> _getList;
        private DataTableObject<T> _source;
        private bool _holdsGivenItems;
        private int _generation;
        private bool _quiet;
        private bool _busy;
        private readonly List<WeakReference<DataTableObject<T>>> _views = new List<WeakReference<DataTableObject<T>>>();
        private readonly List<T> _removed = new List<T>();
        private readonly Dictionary<string, object> _parentObjs = new Dictionary<string, object>();

        internal object ManagerObject;

        private protected DataTableObject()
        {
        }

        protected DataTableObject(object[] dbArgs, string filterExpression, string sort) : this(dbArgs, filterExpression, sort, false)
        {
        }

        protected DataTableObject(object[] dbArgs, string filterExpression, string sort, bool noLoadData)
        {
            InitLoad(dbArgs, filterExpression, sort, noLoadData);
        }

        // The view constructors take a trailing optional parameter only so that (null, null, null)
        // binds to the dbArgs constructor above.
        protected DataTableObject(Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList, object overloadGuard = null)
        {
            InitView(getList, sort, sourceList);
        }

        protected DataTableObject(IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList, object overloadGuard = null)
        {
            InitView(() => filteredList, sort, sourceList);
        }

        [Obsolete]
        protected DataTableObject(IEnumerable<T> list) : this(list, null)
        {
        }

        [Obsolete]
        protected DataTableObject(IEnumerable<T> list, string sort)
        {
            InitList(list, sort);
        }

        protected abstract object Connection { get; }
        protected abstract BaseDataSet DataSet { get; }

        private EntityClassMetadataAttribute Metadata =>
            (EntityClassMetadataAttribute)(Attribute.GetCustomAttribute(typeof(T), typeof(EntityClassMetadataAttribute))
                ?? Attribute.GetCustomAttribute(GetType(), typeof(EntityClassMetadataAttribute)));

        /// <summary>Name of the DataTable: the resource key prefix of its statements and schema.</summary>
        protected string TableName => Metadata?.DataTableName;

        public bool RaiseChangeEvents
        {
            get => RaiseListChangedEvents;
            set => RaiseListChangedEvents = value;
        }

        public bool HasChanges => Items.Concat(_removed).Any(item => item.HasChanges);

        private protected void InitLoad(object[] dbArgs, string filterExpression, string sort, bool noLoadData)
        {
            _dbArgs = dbArgs;
            _filter = filterExpression;
            _sort = string.IsNullOrWhiteSpace(sort) ? Metadata?.DefaultSort : sort;
            _noLoadData = noLoadData;
            Load(!noLoadData);
        }

        private protected void InitView(Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList)
        {
            _getList = getList;
            _sort = sort;
            _source = sourceList;
            _source?._views.Add(new WeakReference<DataTableObject<T>>(this));
            Refresh();
        }

        private protected void InitList(IEnumerable<T> list, string sort)
        {
            _holdsGivenItems = true;
            _sort = sort;
            SetItems(Sorted(list ?? Enumerable.Empty<T>()));
        }

        /// <summary>New table from the schema; with rows: filled by the _Sel statement, scope-filled, accepted.</summary>
        private void Load(bool withRows)
        {
            var ds = DataSet;
            var table = ds.CreateTable(TableName);
            if (withRows)
            {
                string sql = ds.GetSqlStatment(TableName, SqlStringTypes.Select, _dbArgs)
                    ?? throw new InvalidOperationException("SQL-Statement nicht gefunden: " + TableName + "_Sel");
                ds.LoadFromTable(table, sql, Connection, ds.Transaction, MissingSchemaAction.Ignore, false);
                ds.PrepareRowItems(table, table.Select());
                table.AcceptChanges();
            }
            _table = table;
            _removed.Clear();
            _generation = ds.Generation;
            SetItems(table.Select(_filter ?? "", _sort ?? "").Select(row =>
            {
                var item = new T();
                item.Bind(row, this, ManagerObject);
                return item;
            }).ToList());
        }

        private void SetItems(IEnumerable<T> items)
        {
            bool raise = RaiseListChangedEvents;
            RaiseListChangedEvents = false;
            _quiet = true;
            try
            {
                ClearItems();
                foreach (var item in items) Add(item);
            }
            finally
            {
                _quiet = false;
                RaiseListChangedEvents = raise;
            }
            ResetBindings();
        }

        /// <summary>Orders entities by the DataView sort expression over their table's rows.</summary>
        private List<T> Sorted(IEnumerable<T> items)
        {
            var list = items.ToList();
            var table = list.FirstOrDefault(item => item.Row != null)?.Row.Table;
            if (string.IsNullOrWhiteSpace(_sort) || table is null) return list;
            var rank = table.Select("", _sort).Select((row, i) => new { row, i }).ToDictionary(x => x.row, x => x.i);
            return list.OrderBy(item => item.Row != null && rank.TryGetValue(item.Row, out int i) ? i : int.MaxValue).ToList();
        }

        void IScopedCollection.ReloadIfStale()
        {
            var ds = DataSet;
            if (_holdsGivenItems || _generation == ds.Generation) return;
            if (_getList != null)
            {
                ((IScopedCollection)_source)?.ReloadIfStale();
                Refresh();
            }
            else
            {
                Load(!_noLoadData);
            }
        }

        /// <summary>Reloads from the database (a view reloads its source and is rebuilt).</summary>
        public void Requery()
        {
            if (_getList != null)
            {
                _source?.Requery();
                Refresh();
            }
            else if (!_holdsGivenItems)
            {
                Load(true);
            }
        }

        /// <summary>Same as Requery(); the flag is taken for the callers that pass it.</summary>
        public void Requery(bool force)
        {
            Requery();
        }

        /// <summary>Rebuilds the list without reading the database: a view evaluates its getList again.</summary>
        public void Refresh()
        {
            if (_getList is null)
            {
                ResetBindings();
                return;
            }
            if (_busy) return;
            _busy = true;
            try
            {
                _generation = DataSet.Generation;
                SetItems(Sorted(_getList()));
            }
            finally
            {
                _busy = false;
            }
        }

        /// <summary>
        /// Views over this list follow its changes (added, removed or edited entities), except a view
        /// whose change events are held (RaiseChangeEvents False) while its caller walks and edits it.
        /// </summary>
        protected override void OnListChanged(ListChangedEventArgs e)
        {
            base.OnListChanged(e);
            _views.RemoveAll(view => !view.TryGetTarget(out _));
            foreach (var view in _views.ToList())
                if (view.TryGetTarget(out var target) && target.RaiseListChangedEvents) target.Refresh();
        }

        protected override object AddNewCore()
        {
            var item = new T();
            Add(item);
            return item;
        }

        /// <summary>A detached entity gets a new row (scope-filled); a view hands it to its source list too.</summary>
        protected override void InsertItem(int index, T item)
        {
            if (!_quiet)
            {
                _removed.RemoveAll(x => ReferenceEquals(x, item));
                if (_source != null)
                {
                    _busy = true;
                    try { if (_source.IndexOfRef(item) < 0) _source.Add(item); } finally { _busy = false; }
                }
                else if (item.Row is null || item.Row.RowState == DataRowState.Detached)
                {
                    var ds = DataSet;
                    if (_table is null) _table = ds.CreateTable(TableName);
                    var row = _table.NewRow();
                    item.MoveValuesTo(row);
                    _table.Rows.Add(row);
                    ds.PrepareRowItems(_table, new[] { row });
                    item.Bind(row, this, ManagerObject);
                }
            }
            base.InsertItem(index, item);
        }

        /// <summary>Marks the row deleted (the next Save writes it); a view removes the entity from its source too.</summary>
        protected override void RemoveItem(int index)
        {
            T item = this[index];
            base.RemoveItem(index);
            if (_quiet) return;
            var row = item.Row;
            if (row != null && row.RowState != DataRowState.Deleted && row.RowState != DataRowState.Detached) row.Delete();
            if (row != null && row.RowState == DataRowState.Deleted) _removed.Add(item);
            _busy = true;
            try { _source?.RemoveRef(item); } finally { _busy = false; }
        }

        // Entities may define Equals by their values (two new clients are equal), so the
        // framework finds its own items by reference.
        private int IndexOfRef(T item)
        {
            for (int i = 0; i < Count; i++) if (ReferenceEquals(this[i], item)) return i;
            return -1;
        }

        private bool RemoveRef(T item)
        {
            int i = IndexOfRef(item);
            if (i >= 0) RemoveAt(i);
            return i >= 0;
        }

        private void RemoveQuietly(T item)
        {
            _quiet = true;
            try { RemoveRef(item); } finally { _quiet = false; }
        }

        private void AddQuietly(T item)
        {
            _quiet = true;
            try { Add(item); } finally { _quiet = false; }
        }

        /// <summary>Saves added, changed and removed entities; False if one has column errors or a reference save fails.</summary>
        public bool Save(bool flag = false)
        {
            return SaveItems(Items.Concat(_removed).ToList(), true);
        }

        protected virtual void OnAfterSaving(bool hasItemAddedOrRemoved)
        {
        }

        bool IRowOwner.SaveItems(IEnumerable<DataRowObject> items, bool collectionSave) => SaveItems(items, collectionSave);

        private bool SaveItems(IEnumerable<DataRowObject> candidates, bool collectionSave)
        {
            foreach (var row in candidates.Select(item => item.Row).Where(row => row != null && row.HasVersion(DataRowVersion.Proposed))) row.EndEdit();
            var items = candidates.Where(item => item.Row != null && (item.Row.RowState == DataRowState.Added
                || item.Row.RowState == DataRowState.Modified || item.Row.RowState == DataRowState.Deleted)).Distinct(ReferenceComparer.Instance).ToList();
            if (items.Count == 0) return true;
            if (items.Any(item => item.Row.RowState != DataRowState.Deleted && !item.Validate())) return false;

            var states = items.ToDictionary(item => item, item => item.Row.RowState, ReferenceComparer.Instance);
            var ds = DataSet;
            foreach (var group in items.GroupBy(item => item.Row.Table))
            {
                var saved = group.ToList();
                var rows = saved.Select(item => item.Row).ToList();
                var part = group.Key.Clone();
                foreach (var row in rows) part.ImportRow(row);
                string sql = ds.GetSqlStatment(group.Key.TableName, SqlStringTypes.Update, null)
                    ?? throw new InvalidOperationException("SQL-Statement nicht gefunden: " + group.Key.TableName + "_Upd");
                ds.StoreTable(part, sql, Metadata?.ConflictOption ?? ConflictOption.OverwriteChanges, Connection, ds.Transaction, 0);
                for (int i = 0; i < rows.Count; i++)
                {
                    if (rows[i].RowState == DataRowState.Deleted) saved[i].Unbind(); else CopyValues(part.Rows[i], rows[i]);
                    rows[i].AcceptChanges();
                }
            }

            bool ok = true;
            foreach (var item in items)
                ok &= states[item] == DataRowState.Deleted ? item.RunDeleteReferenceData() : item.RunSaveReferenceData();
            _removed.RemoveAll(item => item.Row is null);
            foreach (var item in items)
                item.RunAfterSaving(states[item] != DataRowState.Modified);
            if (collectionSave) OnAfterSaving(states.Values.Any(state => state != DataRowState.Modified));
            return ok;
        }

        private static void CopyValues(DataRow from, DataRow to)
        {
            foreach (DataColumn column in to.Table.Columns)
            {
                bool readOnly = column.ReadOnly;
                column.ReadOnly = false;
                to[column] = from[column.ColumnName];
                column.ReadOnly = readOnly;
            }
        }

        /// <summary>Discards all pending changes: new entities leave the list, removed ones come back.</summary>
        public void Cancel()
        {
            foreach (var item in Items.Concat(_removed).ToList()) CancelItem(item);
            ResetBindings();
        }

        void IRowOwner.CancelItem(DataRowObject item) => CancelItem((T)item);

        private void CancelItem(T item)
        {
            var row = item.Row;
            if (row is null || row.RowState == DataRowState.Detached) return;
            var state = row.RowState;
            if (state == DataRowState.Added) item.Unbind();
            row.RejectChanges();
            AfterReject(item, state);
        }

        private void AfterReject(T item, DataRowState state)
        {
            if (state == DataRowState.Added) RemoveQuietly(item);
            if (state == DataRowState.Deleted && _removed.RemoveAll(x => ReferenceEquals(x, item)) > 0) AddQuietly(item);
            _source?.AfterReject(item, state);
        }

        bool IRowOwner.DeleteItem(DataRowObject item)
        {
            if (!RemoveRef((T)item) && item.Row.RowState != DataRowState.Deleted)
            {
                item.Row.Delete();
                if (item.Row.RowState == DataRowState.Deleted) _removed.Add((T)item);
            }
            return true;
        }

        byte[] IRowOwner.ReadBinary(DataRowObject item, string fieldName)
        {
            if (item.Row.RowState == DataRowState.Added) return null;
            using (var cmd = FieldCommand(item, out var map))
            {
                cmd.CommandText = $"SELECT [{fieldName}] FROM [{map.Table}] WHERE {DbAdapter.KeyWhere(cmd, item.Row, map, DataRowVersion.Current)}";
                return DbAdapter.FromDb(cmd.ExecuteScalar(), typeof(byte[])) as byte[];
            }
        }

        bool IRowOwner.WriteBinary(DataRowObject item, string fieldName, byte[] data)
        {
            if (item.Row.RowState == DataRowState.Added) return false;
            using (var cmd = FieldCommand(item, out var map))
            {
                cmd.CommandText = $"UPDATE [{map.Table}] SET [{fieldName}] = {DbAdapter.AddParameter(cmd, data)} WHERE {DbAdapter.KeyWhere(cmd, item.Row, map, DataRowVersion.Current)}";
                return cmd.ExecuteNonQuery() > 0;
            }
        }

        /// <summary>A command on the connection, with the mapping of the row's _Upd statement (DB table and fields).</summary>
        private DbCommand FieldCommand(DataRowObject item, out DbAdapter.UpdMap map)
        {
            var ds = DataSet;
            map = DbAdapter.ParseUpd(ds.GetSqlStatment(item.Row.Table.TableName, SqlStringTypes.Update, null));
            return DbAdapter.Command("", (DbConnection)Connection, (DbTransaction)ds.Transaction);
        }

        protected void SetParentObj<TP>(string key, TP value)
        {
            _parentObjs[key] = value;
        }

        protected TP GetParentObj<TP>(string key)
        {
            return _parentObjs.TryGetValue(key, out object value) ? (TP)value : default(TP);
        }
    }

    public abstract class DataTableObject<T, TManager> : DataTableObject<T> where T : DataRowObject<TManager>, new()
    {
        /// <summary>Keeps the manager only; Init loads.</summary>
        protected DataTableObject(TManager manager)
        {
            ManagerObject = manager;
        }

        protected DataTableObject(TManager manager, object[] dbArgs, string filterExpression) : this(manager, dbArgs, filterExpression, false)
        {
        }

        protected DataTableObject(TManager manager, object[] dbArgs, string filterExpression, bool noLoadData) : this(manager)
        {
            InitLoad(dbArgs, filterExpression, null, noLoadData);
        }

        protected DataTableObject(TManager manager, object[] dbArgs, string filterExpression, string sort) : this(manager)
        {
            InitLoad(dbArgs, filterExpression, sort, false);
        }

        protected DataTableObject(TManager manager, Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList) : this(manager)
        {
            InitView(getList, sort, sourceList);
        }

        protected DataTableObject(TManager manager, IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList) : this(manager)
        {
            InitView(() => filteredList, sort, sourceList);
        }

        [Obsolete]
        protected DataTableObject(TManager manager, IEnumerable<T> list) : this(manager)
        {
            InitList(list, null);
        }

        // The trailing optional parameter keeps (manager, null, null) bound to the dbArgs constructor.
        [Obsolete]
        protected DataTableObject(TManager manager, IEnumerable<T> list, string sort, object overloadGuard = null) : this(manager)
        {
            InitList(list, sort);
        }

        /// <summary>Loads with the given arguments; the last three are passed by callers with neutral values and carry no meaning here.</summary>
        protected void Init(TManager manager, object[] dbArgs, string filterExpression, string sort, bool noLoadData, bool unusedFlag, string unusedText, bool unusedFlag2)
        {
            ManagerObject = manager;
            InitLoad(dbArgs, filterExpression, sort, noLoadData);
        }

        public TManager Manager => ManagerObject is TManager manager ? manager : default(TManager);
    }

    internal sealed class ReferenceComparer : IEqualityComparer<DataRowObject>
    {
        internal static readonly ReferenceComparer Instance = new ReferenceComparer();
        public bool Equals(DataRowObject a, DataRowObject b) => ReferenceEquals(a, b);
        public int GetHashCode(DataRowObject obj) => System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj);
    }
}
