// Stand-in for the vendor's data framework (Ixtelix.Data): metadata attributes, enums and small helpers.
using System;
using System.Data;
using System.Globalization;

namespace Ixtelix.Data
{
    /// <summary>Kind of a statement in the SqlStrings resource (key suffix _Sel, _Upd, _DelAll).</summary>
    public enum SqlStringTypes { Select, Update, DeleteAll }

    public enum Usage { None, Default, Always, All, Input, Selection, SearchField, DisplayValue, ImportExport, ForeignKey, Key, ReadOnly }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class EntityClassMetadataAttribute : Attribute
    {
        public string TableName { get; set; }
        public string DataTableName { get; set; }
        public ConflictOption ConflictOption { get; set; } = ConflictOption.OverwriteChanges;
        public bool FilteringOnServer { get; set; }
        public string DefaultSort { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public sealed class EntityMemberMetadataAttribute : Attribute
    {
        public string FieldName { get; set; }
        public string FieldAlias { get; set; }
        public Usage Usage { get; set; }
        public int MaxLength { get; set; }
        public bool IsPrimaryKey { get; set; }
        public bool IsUnique { get; set; }
        public bool IsSystemField { get; set; }
        public bool AllowNull { get; set; } = true;
        public string ForeignKeyTableName { get; set; }
        public string NavigationPropertyName { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class GridEditableAttribute : Attribute
    {
        public GridEditableAttribute(bool editable) { Editable = editable; }
        public bool Editable { get; }
    }

    public static class DataColumnExtensions
    {
        /// <summary>True when the schema marks the column with msprop:IgnoreAutoFill="true" (no scope auto-fill).</summary>
        public static bool IgnoreAutoFill(this DataColumn column)
        {
            return bool.TryParse(Convert.ToString(column.ExtendedProperties["IgnoreAutoFill"]), out bool ignore) && ignore;
        }
    }

    public static class SqlSringHelper
    {
        /// <summary>SQL literal of a value converted to the given .NET type ('text' quoted, NULL, 1/0, invariant numbers).</summary>
        public static string SqlGetValueString(object value, Type netType)
        {
            if (value is null || value is DBNull) return "NULL";
            if (netType == typeof(Guid)) return Quote(value.ToString());
            if (netType == typeof(byte[])) return "X'" + BitConverter.ToString((byte[])value).Replace("-", "") + "'";
            object v = Convert.ChangeType(value, netType, CultureInfo.InvariantCulture);
            switch (v)
            {
                case string s: return Quote(s);
                case bool b: return b ? "1" : "0";
                case DateTime d: return Quote(d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture));
                default: return Convert.ToString(v, CultureInfo.InvariantCulture);
            }
        }

        static string Quote(string s) => "'" + s.Replace("'", "''") + "'";
    }
}

namespace Ixtelix.Core
{
    public static class BracketExtensions
    {
        /// <summary>Encloses the text in the given characters unless it already is, e.g. "anl_str" → "[anl_str]".</summary>
        public static string AddBrackets(this string text, char open, char close)
        {
            if (text.Length >= 2 && text[0] == open && text[text.Length - 1] == close) return text;
            return open + text + close;
        }
    }
}
