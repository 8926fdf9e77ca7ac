// Stand-in for the vendor's data framework (Ixtelix.Data): the manager base that owns the data set and caches collections.
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Ixtelix.Data
{
    public abstract class BaseManager<TDataSet> : IDisposable, INotifyPropertyChanged where TDataSet : BaseDataSet
    {
        private readonly Dictionary<string, object> _collections = new Dictionary<string, object>();

        /// <summary>Keeps the data set, relays its change notifications and then calls Init.</summary>
        protected BaseManager(TDataSet ds)
        {
            DS = ds;
            DS.PropertyChanged += DataSet_PropertyChanged;
            Init();
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected TDataSet DS { get; }
        public string ConnectionString => DS.ConnectionString;
        protected string ProviderName => DS.ProviderName;

        protected virtual void Init()
        {
        }

        private void DataSet_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnPropertyChanged(e.PropertyName);
        }

        protected virtual void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>The collection stored under key, brought up to the current scope; null if none is stored.</summary>
        protected object GetCollection(string key)
        {
            if (!_collections.TryGetValue(key, out object collection)) return null;
            (collection as IScopedCollection)?.ReloadIfStale();
            return collection;
        }

        protected void SetCollection(string key, object collection)
        {
            _collections[key] = collection;
        }

        /// <summary>Drops the collection so the next access builds it anew; dispose also disposes it.</summary>
        protected void RemoveCollection(string key, bool dispose)
        {
            if (_collections.TryGetValue(key, out object collection) && dispose) (collection as IDisposable)?.Dispose();
            _collections.Remove(key);
        }

        public void Dispose()
        {
            DS.PropertyChanged -= DataSet_PropertyChanged;
            _collections.Clear();
        }
    }

    /// <summary>A collection that knows which scope its rows were loaded under.</summary>
    internal interface IScopedCollection
    {
        void ReloadIfStale();
    }
}
