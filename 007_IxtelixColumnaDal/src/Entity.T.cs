/*
 * Three generic table base classes tie row-object lists to the AnlDataSet singleton. Each
 * constructor only passes its filter, sort, source-list or manager arguments on to the matching
 * DataTableObject base constructor, so loading and filtering happen in those bases. The sealed
 * DataSet override returns AnlDataSet.GetInstance, and Connection reads that dataset's Connection.
 * As a result, every derived table in all three variants shares one dataset instance and one
 * connection, and none can redirect either.
 */
using System;
using System.Collections.Generic;
using Ixtelix.Data;
using Ixtelix.Data.Encryption;

namespace Ixtelix.Columna.Dal
{
    /// <summary>
    /// Base for plain row objects that have no manager; the new() constraint requires T to have a
    /// public parameterless constructor.
    /// </summary>
    public class Table<T> : DataTableObject<T> where T : DataRowObject, new()
    {
        /// <summary>
        /// Passes null for dbArgs, filter expression and sort, so the base gets no extra database
        /// arguments, no filter and no sort order.
        /// </summary>
        protected Table() : base(null, null, null)
        {
        }

        protected Table(bool noLoadData) : base(null, null, null, noLoadData)
        {
        }

        protected Table(object[] dbArgs, string filterExpression, string sort) : base(dbArgs, filterExpression, sort)
        {
        }

        /// <summary>
        /// Chains to the three-argument constructor with dbArgs set to null, so only the filter and
        /// the sort reach the base.
        /// </summary>
        protected Table(string filterExpression, string sort) : this(null, filterExpression, sort)
        {
        }

        protected Table(Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList) : base(getList, sort, sourceList)
        {
        }

        protected Table(IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList) : base(filteredList, sort, sourceList)
        {
        }

        [Obsolete]
        protected Table(IEnumerable<T> list) : base(list)
        {
        }

        [Obsolete]
        protected Table(IEnumerable<T> list, string sort) : base(list, sort)
        {
        }

        /// <summary>
        /// Sealed, so derived tables cannot choose another connection; it is read through DataSet
        /// on each access and so follows whatever connection the singleton holds at that moment.
        /// </summary>
        protected sealed override object Connection
        {
            get
            {
                return this.DataSet.Connection;
            }
        }

        /// <summary>
        /// Each access goes through AnlDataSet.GetInstance, which locks and creates the instance on
        /// first use, so the first table that touches DataSet causes the dataset to be constructed.
        /// </summary>
        protected sealed override BaseDataSet DataSet
        {
            get
            {
                return AnlDataSet.GetInstance;
            }
        }


    }

    /// <summary>
    /// Variant whose rows are bound to a TManager; every constructor hands the manager to the base
    /// as its first argument.
    /// </summary>
    public class Table<T, TManager> : DataTableObject<T, TManager> where T : DataRowObject<TManager>, new()
    {
        protected Table(TManager manager) : base(manager, null, null)
        {
        }

        protected Table(TManager manager, bool noLoadData) : base(manager, null, null, noLoadData)
        {
        }

        protected Table(TManager manager, object[] dbArgs, string filterExpression, string sort) : base(manager, dbArgs, filterExpression, sort)
        {
        }

        /// <summary>
        /// Unlike the other constructors, this one does not pass filter and sort to a base
        /// constructor; it calls base(manager) and then Init with dbArgs null, the filter, the
        /// sort, and fixed false and empty-string values.
        /// </summary>
        protected Table(TManager manager, string filterExpression, string sort) : base(manager)
        {
            base.Init(manager, null, filterExpression, sort, false, false, "", false);
        }

        protected Table(TManager manager, Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList) : base(manager, getList, sort, sourceList)
        {
        }

        protected Table(TManager manager, IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList) : base(manager, filteredList, sort, sourceList)
        {
        }

        [Obsolete]
        protected Table(TManager manager, IEnumerable<T> list) : base(manager, list)
        {
        }

        [Obsolete]
        protected Table(TManager manager, IEnumerable<T> list, string sort) : base(manager, list, sort)
        {
        }

        protected sealed override object Connection
        {
            get
            {
                return this.DataSet.Connection;
            }
        }

        protected sealed override BaseDataSet DataSet
        {
            get
            {
                return AnlDataSet.GetInstance;
            }
        }


    }

    /// <summary>
    /// Same shape as Table&lt;T&gt;, but for DataRowObjectEncryption rows; its list-based
    /// constructors still take a plain DataTableObject&lt;T&gt; as source list.
    /// </summary>
    public class TableEncryption<T> : DataTableObjectEncryption<T> where T : DataRowObjectEncryption, new()
    {
        protected TableEncryption() : base(null, null, null)
        {
        }

        protected TableEncryption(bool noLoadData) : base(null, null, null, noLoadData)
        {
        }

        protected TableEncryption(object[] dbArgs, string filterExpression, string sort) : base(dbArgs, filterExpression, sort)
        {
        }

        protected TableEncryption(string filterExpression, string sort) : this(null, filterExpression, sort)
        {
        }

        protected TableEncryption(Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList) : base(getList, sort, sourceList)
        {
        }

        protected TableEncryption(IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList) : base(filteredList, sort, sourceList)
        {
        }

        [Obsolete]
        protected TableEncryption(IEnumerable<T> list) : base(list)
        {
        }

        [Obsolete]
        protected TableEncryption(IEnumerable<T> list, string sort) : base(list, sort)
        {
        }

        protected sealed override object Connection
        {
            get
            {
                return this.DataSet.Connection;
            }
        }

        /// <summary>
        /// Returns the same singleton as the other two table classes, so encrypted and plain tables
        /// work on one dataset and one connection.
        /// </summary>
        protected sealed override BaseDataSet DataSet
        {
            get
            {
                return AnlDataSet.GetInstance;
            }
        }
    }
}
