// Stand-in for the vendor's core library: combo-box item lists with a leading empty entry, built from live lists.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Ixtelix.Core
{
    /// <summary>One combo-box entry: Name is shown, Value is selected, SubList feeds a dependent combo box.</summary>
    public class CboItem
    {
        public CboItem(object value, string name) : this(value, name, null) { }

        public CboItem(object value, string name, CboItems subList)
        {
            Value = value;
            Name = name;
            SubList = subList;
        }

        public object Value { get; }
        public string Name { get; }
        public CboItems SubList { get; }

        public override string ToString() => Name;
    }

    /// <summary>
    /// A bindable list of <see cref="CboItem"/>. Built from a source it starts with the empty entry
    /// (emptyValue, emptyText) and follows the source on <see cref="Refresh"/>.
    /// </summary>
    public class CboItems : BindingList<CboItem>
    {
        private readonly Func<IEnumerable> _source;
        private readonly Func<object, CboItems> _subItems;
        private readonly object _emptyValue;
        private readonly string _emptyText;

        public CboItems() { }

        /// <summary>
        /// One entry per item of <paramref name="source"/>; each entry's SubList holds the items of the
        /// member that <paramref name="subSource"/> is bound to (its DataMember), e.g. a group's SubGroups.
        /// </summary>
        public CboItems(BindingSource source, BindingSource subSource, object emptyValue, string emptyText)
            : this(() => source.List, emptyValue, emptyText,
                   subSource == null ? null : (Func<object, CboItems>)(item => SubItems(item, subSource.DataMember, emptyValue, emptyText)))
        {
        }

        protected CboItems(Func<IEnumerable> source, object emptyValue, string emptyText, Func<object, CboItems> subItems = null)
        {
            _source = source;
            _emptyValue = emptyValue;
            _emptyText = emptyText;
            _subItems = subItems;
            Refresh();
        }

        /// <summary>Rebuilds the entries from the source; a list made with New() keeps what was added.</summary>
        public void Refresh()
        {
            if (_source == null) return;
            RaiseListChangedEvents = false;
            try
            {
                Clear();
                if (_emptyText != null)
                    Add(new CboItem(_emptyValue, _emptyText, _subItems == null ? null : FromList(null, _emptyValue, _emptyText)));
                foreach (var item in _source() ?? new object[0])
                {
                    var cbo = item as IComboBoxSource;
                    Add(new CboItem(cbo != null ? cbo.CboValueMember : item,
                                    cbo != null ? cbo.CboDisplayMember : Convert.ToString(item),
                                    _subItems?.Invoke(item)));
                }
            }
            finally
            {
                RaiseListChangedEvents = true;
            }
            ResetBindings();
        }

        private static CboItems SubItems(object item, string member, object emptyValue, string emptyText)
        {
            var prop = string.IsNullOrEmpty(member) ? null : TypeDescriptor.GetProperties(item)[member];
            return FromList(prop?.GetValue(item) as IEnumerable, emptyValue, emptyText);
        }

        private static CboItems FromList(IEnumerable list, object emptyValue, string emptyText)
        {
            var items = list?.Cast<object>().ToList() ?? new List<object>();
            return new CboItems(() => items, emptyValue, emptyText);
        }
    }

    /// <summary>Wraps a live list: when the list raises CollectionChanged the entries are rebuilt.</summary>
    public class CboItems<T> : CboItems where T : IComboBoxSource
    {
        public CboItems(IEnumerable<T> list, object emptyValue, string emptyText)
            : base(() => list, emptyValue, emptyText)
        {
            if (list is INotifyCollectionChanged observable)
                observable.CollectionChanged += (s, e) => Refresh();
        }
    }
}
