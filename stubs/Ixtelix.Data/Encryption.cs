// Stand-in for the vendor's encrypted-entity classes (Ixtelix.Data.Encryption): only the shapes 007's TableEncryption builds on; nothing is encrypted.
using System;
using System.Collections.Generic;

namespace Ixtelix.Data.Encryption
{
    public abstract class DataRowObjectEncryption : DataRowObject
    {
    }

    public abstract class DataTableObjectEncryption<T> : DataTableObject<T> where T : DataRowObjectEncryption, new()
    {
        protected DataTableObjectEncryption(object[] dbArgs, string filterExpression, string sort) : base(dbArgs, filterExpression, sort)
        {
        }

        protected DataTableObjectEncryption(object[] dbArgs, string filterExpression, string sort, bool noLoadData) : base(dbArgs, filterExpression, sort, noLoadData)
        {
        }

        protected DataTableObjectEncryption(Func<IEnumerable<T>> getList, string sort, DataTableObject<T> sourceList, object overloadGuard = null) : base(getList, sort, sourceList)
        {
        }

        protected DataTableObjectEncryption(IEnumerable<T> filteredList, string sort, DataTableObject<T> sourceList, object overloadGuard = null) : base(filteredList, sort, sourceList)
        {
        }

        [Obsolete]
        protected DataTableObjectEncryption(IEnumerable<T> list) : base(list)
        {
        }

        [Obsolete]
        protected DataTableObjectEncryption(IEnumerable<T> list, string sort) : base(list, sort)
        {
        }
    }
}
