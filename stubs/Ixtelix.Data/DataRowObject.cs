// Stand-in for the vendor's data framework (Ixtelix.Data): the entity base classes, one entity per DataRow.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Linq;

namespace Ixtelix.Data
{
    public interface IDataRowObject
    {
        bool HasChanges { get; }
        bool HasErrors { get; }
        string Error { get; }
    }

    /// <summary>What an entity asks of the collection whose table holds its row.</summary>
    internal interface IRowOwner
    {
        bool SaveItems(IEnumerable<DataRowObject> items, bool collectionSave);
        void CancelItem(DataRowObject item);
        bool DeleteItem(DataRowObject item);
        byte[] ReadBinary(DataRowObject item, string fieldName);
        bool WriteBinary(DataRowObject item, string fieldName, byte[] data);
    }

#pragma warning disable CS0660, CS0661 // == and != follow Equals, which derived classes may override
    public abstract class DataRowObject : IDataRowObject, INotifyPropertyChanged, IEditableObject, IDataErrorInfo
    {
        private DataRow _row;
        private IRowOwner _owner;
        private object _manager;
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();
        private readonly Dictionary<string, string> _errors = new Dictionary<string, string>();
        private readonly Dictionary<string, object> _relObjects = new Dictionary<string, object>();

        /// <summary>A detached entity: values set now are kept until it is added to a collection.</summary>
        public DataRowObject()
        {
        }

        public event PropertyChangedEventHandler PropertyChanged;

        public bool RaiseChangeEvents { get; set; } = true;

        internal DataRow Row => _row;
        internal object ManagerObject => _manager;

        internal void Bind(DataRow row, IRowOwner owner, object manager)
        {
            _row = row;
            _owner = owner;
            _manager = manager;
        }

        /// <summary>Once its deletion is written, or its addition cancelled, the entity is detached again and keeps its last values.</summary>
        internal void Unbind()
        {
            foreach (DataColumn column in _row.Table.Columns) _values[column.ColumnName] = _row[column, _row.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Default];
            _row = null;
            _owner = null;
        }

        /// <summary>Moves the values kept while detached into the new row's columns.</summary>
        internal void MoveValuesTo(DataRow row)
        {
            foreach (var entry in _values.ToList())
            {
                var column = row.Table.Columns[entry.Key];
                if (column is null || column.ReadOnly) continue;
                row[column] = ToColumnType(entry.Value, column);
                _values.Remove(entry.Key);
            }
        }

        private DataColumn ColumnOf(string columnName) => _row?.Table?.Columns[columnName];

        protected T GetRowValue<T>(string columnName)
        {
            return GetRowValue(columnName, default(T));
        }

        /// <summary>The column's value converted to T; defaultValue when missing or DBNull.</summary>
        protected T GetRowValue<T>(string columnName, T defaultValue)
        {
            object value;
            var column = ColumnOf(columnName);
            if (column != null)
            {
                var version = _row.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Default;
                if (!_row.HasVersion(version)) return defaultValue;
                value = _row[column, version];
            }
            else if (!_values.TryGetValue(columnName, out value))
            {
                return defaultValue;
            }
            if (value is null || value is DBNull) return defaultValue;
            if (value is T typed) return typed;
            var target = Nullable.GetUnderlyingType(typeof(T)) ?? typeof(T);
            if (target.IsEnum)
                return (T)(value is string text ? Enum.Parse(target, text) : Enum.ToObject(target, Convert.ToInt64(value, CultureInfo.InvariantCulture)));
            return (T)Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
        }

        /// <summary>Writes the column (or keeps the value while detached) and reports the change.</summary>
        protected void SetRowValue<T>(string columnName, T value)
        {
            var column = ColumnOf(columnName);
            if (column != null)
            {
                object newValue = ToColumnType(value, column);
                if (Equals(_row[column], newValue)) return;
                _row[column] = newValue;
            }
            else
            {
                object newValue = (object)value ?? DBNull.Value;
                if (_values.TryGetValue(columnName, out object old) && Equals(old, newValue)) return;
                _values[columnName] = newValue;
            }
            OnPropertyChanged(columnName);
        }

        private static object ToColumnType(object value, DataColumn column)
        {
            if (value is null || value is DBNull) return DBNull.Value;
            if (column.DataType == value.GetType() || column.DataType == typeof(object)) return value;
            return Convert.ChangeType(value, column.DataType, CultureInfo.InvariantCulture);
        }

        /// <summary>Called for every changed value; raises PropertyChanged unless RaiseChangeEvents is off.</summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            if (RaiseChangeEvents) PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>Sets the column errors of the entity; the result is not used, errors block the save.</summary>
        protected abstract bool Validating();

        /// <summary>Runs after this row was written (dependent rows are saved here).</summary>
        protected abstract bool SaveReferenceData();

        /// <summary>Runs after the deletion of this row was written.</summary>
        protected abstract bool DeleteReferenceData();

        protected virtual void OnAfterSaving(bool hasItemAddedOrRemoved)
        {
        }

        internal bool Validate()
        {
            ClearErrors();
            Validating();
            return _errors.Count == 0;
        }

        internal bool RunSaveReferenceData() => SaveReferenceData();
        internal bool RunDeleteReferenceData() => DeleteReferenceData();
        internal void RunAfterSaving(bool hasItemAddedOrRemoved) => OnAfterSaving(hasItemAddedOrRemoved);

        protected void SetColumnError(string message, string columnName)
        {
            _errors[columnName] = message;
        }

        protected void ClearErrors()
        {
            _errors.Clear();
        }

        /// <summary>Validates the entity and tells whether column errors were set.</summary>
        public bool HasErrors => !Validate();

        /// <summary>The column error messages after validation, one per line.</summary>
        public string Error
        {
            get
            {
                Validate();
                return string.Join(Environment.NewLine, _errors.Values);
            }
        }

        string IDataErrorInfo.this[string columnName] => _errors.TryGetValue(columnName, out string message) ? message : "";

        public bool IsNew => _row is null || _row.RowState == DataRowState.Added || _row.RowState == DataRowState.Detached;

        public bool HasChanges => _row is null
            ? _values.Count > 0
            : (_row.RowState & (DataRowState.Added | DataRowState.Modified | DataRowState.Deleted)) != 0 || (_row.HasVersion(DataRowVersion.Proposed)
                && (_row.RowState == DataRowState.Detached || _row.Table.Columns.Cast<DataColumn>().Any(c => !Equals(_row[c, DataRowVersion.Proposed], _row[c, DataRowVersion.Current]))));

        /// <summary>Saves this row only; an unchanged row saves nothing and reports success.</summary>
        public bool Save(bool flag = false)
        {
            return _owner != null && _owner.SaveItems(new[] { this }, false);
        }

        public void Cancel()
        {
            if (_owner is null) _values.Clear(); else _owner.CancelItem(this);
        }

        /// <summary>Removes the entity from its collection and marks the row deleted; the next Save writes it.</summary>
        public bool Delete()
        {
            return _owner != null && _owner.DeleteItem(this);
        }

        private bool Editable => _row != null && _row.RowState != DataRowState.Deleted && _row.RowState != DataRowState.Detached;

        public virtual void BeginEdit()
        {
            if (Editable) _row.BeginEdit();
        }

        public virtual void EndEdit()
        {
            if (Editable) _row.EndEdit();
        }

        public virtual void CancelEdit()
        {
            if (Editable) _row.CancelEdit();
        }

        protected T GetRelObject<T>(string key)
        {
            return _relObjects.TryGetValue(key, out object value) ? (T)value : default(T);
        }

        protected void SetRelObject(string key, object value)
        {
            _relObjects[key] = value;
        }

        /// <summary>Reads one DB field of this row that the DataTable does not hold.</summary>
        protected byte[] ReadBinaryData(string fieldName)
        {
            return _owner?.ReadBinary(this, fieldName);
        }

        /// <summary>Writes one DB field of this (stored) row directly; False when no row was written.</summary>
        protected bool WriteBinaryData(string fieldName, byte[] data)
        {
            return _owner != null && _owner.WriteBinary(this, fieldName, data);
        }

        public static bool operator ==(DataRowObject a, DataRowObject b) => Equals(a, b);
        public static bool operator !=(DataRowObject a, DataRowObject b) => !Equals(a, b);
    }
#pragma warning restore CS0660, CS0661

    public abstract class DataRowObject<TManager> : DataRowObject
    {
        public DataRowObject()
        {
        }

        protected DataRowObject(DataRow dataRow, TManager manager)
        {
            Bind(dataRow, null, manager);
        }

        /// <summary>The owning manager; Nothing for a detached entity.</summary>
        public TManager Manager => ManagerObject is TManager manager ? manager : default(TManager);
    }
}
