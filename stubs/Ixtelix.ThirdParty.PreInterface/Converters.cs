// Stand-in for the financial-accounting interface's presentation library (Ixtelix.ThirdParty.PreInterface): the
// converter bases between the caller's types and the service's types, and small helpers.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Data;

namespace Ixtelix.ThirdParty.PreInterface
{
    /// <summary>Converts items of the origin type one by one into the target type.</summary>
    public abstract class GenericConverter<TOrigin, TTarget>
    {
        protected abstract TTarget ConvertOriginItemToTarget(TOrigin originItem);

        internal List<TTarget> ConvertItems(IEnumerable<TOrigin> items) => items.Select(ConvertOriginItemToTarget).ToList();
    }

    /// <summary>Holds a connection both as the caller's holder and as NConnection; built from either side, it
    /// makes the other with Normalize or Denormalize.</summary>
    public abstract class ConnectionNormalizer<THolder>
    {
        protected THolder _connHolder;
        protected NConnection _NConnection;

        protected ConnectionNormalizer(THolder holder)
        {
            _connHolder = holder;
            _NConnection = Normalize();
        }

        protected ConnectionNormalizer(NConnection nConnection)
        {
            _NConnection = nConnection;
            _connHolder = Denormalize();
        }

        protected abstract NConnection Normalize();
        protected abstract THolder Denormalize();

        public NConnection NConnection => _NConnection;
        public THolder ConnHolder => _connHolder;
    }

    public static class BasicUtility
    {
        /// <summary>String.Format where the text may write a line break as \n.</summary>
        public static string FormatString(string format, params object[] args) =>
            string.Format(format.Replace("\\n", Environment.NewLine), args);

        public static IEnumerable<TOut> ConvertAll<TIn, TOut, TConverter>(IEnumerable<TIn> items)
            where TConverter : GenericConverter<TIn, TOut>, new() => new TConverter().ConvertItems(items);

        public static DataGridColumn CreateGridColumn(string header, string path) =>
            new DataGridTextColumn { Header = header, Binding = new Binding(path) };

        public static DataGridColumn CreateDateGridColumn(string header, string path) =>
            new DataGridTextColumn { Header = header, Binding = new Binding(path) { StringFormat = "d" } };
    }
}
