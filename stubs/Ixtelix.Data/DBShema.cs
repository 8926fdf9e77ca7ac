// Stand-in for the vendor's database-definition model (Entity.DBShema): reads the .dbdf XML and creates its tables.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Entity.DBShema
{
    /// <summary>
    /// DbdfVersion.Parse reads the Version attribute and each Table and Column element into DbTable
    /// and Column objects, defaulting absent attributes (Version 0, Active and Nullable true, Size
    /// 0). DbTable.CreateSql builds a SQLite CREATE TABLE IF NOT EXISTS: a lone Int32
    /// auto-increment key is written inline as PRIMARY KEY AUTOINCREMENT, and any other keys go
    /// into a table-level PRIMARY KEY clause. ToSql and GetNetType map each DataType to a SQLite
    /// type and a .NET type.
    /// </summary>
    public enum DataType { String, Int32, Int64, Double, Decimal, Boolean, DateTime, Binary, Guid }

    public static class DataTypeExtensions
    {
        public static Type GetNetType(this DataType dataType)
        {
            switch (dataType)
            {
                case DataType.Int32: return typeof(int);
                case DataType.Int64: return typeof(long);
                case DataType.Double: return typeof(double);
                case DataType.Decimal: return typeof(decimal);
                case DataType.Boolean: return typeof(bool);
                case DataType.DateTime: return typeof(DateTime);
                case DataType.Binary: return typeof(byte[]);
                case DataType.Guid: return typeof(Guid);
                default: return typeof(string);
            }
        }
    }

    public class Column
    {
        public string Name { get; set; }
        public DataType DataType { get; set; }
        public int Size { get; set; }
        public bool PrimaryKey { get; set; }
        public bool AutoIncrement { get; set; }
        public bool Nullable { get; set; } = true;
        public string Default { get; set; }
        public string Expression { get; set; }

        internal string ToSql(bool singleKey)
        {
            string type;
            switch (DataType)
            {
                case DataType.Int32: case DataType.Int64: case DataType.Boolean: type = "INTEGER"; break;
                case DataType.Double: case DataType.Decimal: type = "REAL"; break;
                case DataType.DateTime: type = "DATETIME"; break;
                case DataType.Binary: type = "BLOB"; break;
                case DataType.Guid: type = "VARCHAR(36)"; break;
                default: type = Size > 0 ? "VARCHAR(" + Size + ")" : "TEXT"; break;
            }
            string sql = "[" + Name + "] " + type;
            if (AutoIncrement && singleKey) return sql + " PRIMARY KEY AUTOINCREMENT";
            if (!string.IsNullOrEmpty(Expression)) return sql + " GENERATED ALWAYS AS (" + Expression + ") VIRTUAL";
            if (!Nullable) sql += " NOT NULL";
            if (!string.IsNullOrEmpty(Default)) sql += " DEFAULT " + Default;
            return sql;
        }
    }

    public class Columns : List<Column>
    {
    }

    public class DbTable
    {
        public string Name { get; set; }
        public bool Active { get; set; } = true;
        public Columns Columns { get; } = new Columns();

        /// <summary>SQLite DDL that creates the table when it does not exist yet.</summary>
        internal string CreateSql()
        {
            var keys = Columns.Where(c => c.PrimaryKey).ToList();
            bool singleAuto = keys.Count == 1 && keys[0].AutoIncrement && keys[0].DataType == DataType.Int32;
            var parts = Columns.Select(c => c.ToSql(singleAuto)).ToList();
            if (keys.Count > 0 && !singleAuto)
                parts.Add("PRIMARY KEY (" + string.Join(", ", keys.Select(c => "[" + c.Name + "]")) + ")");
            return "CREATE TABLE IF NOT EXISTS [" + Name + "] (" + string.Join(", ", parts) + ")";
        }
    }

    public class DbdfVersion
    {
        public int Version { get; private set; }
        public List<DbTable> Tables { get; } = new List<DbTable>();
        public IEnumerable<DbTable> ActiveTables => Tables.Where(t => t.Active);

        public static DbdfVersion Parse(string xml)
        {
            var root = XDocument.Parse(xml).Root;
            var result = new DbdfVersion { Version = (int?)root.Attribute("Version") ?? 0 };
            foreach (var t in root.Elements("Table"))
            {
                var table = new DbTable { Name = (string)t.Attribute("Name"), Active = (bool?)t.Attribute("Active") ?? true };
                foreach (var c in t.Elements("Column"))
                {
                    table.Columns.Add(new Column
                    {
                        Name = (string)c.Attribute("Name"),
                        DataType = (DataType)Enum.Parse(typeof(DataType), (string)c.Attribute("DataType"), true),
                        Size = (int?)c.Attribute("Size") ?? 0,
                        PrimaryKey = (bool?)c.Attribute("PrimaryKey") ?? false,
                        AutoIncrement = (bool?)c.Attribute("AutoIncrement") ?? false,
                        Nullable = (bool?)c.Attribute("Nullable") ?? true,
                        Default = (string)c.Attribute("Default"),
                        Expression = (string)c.Attribute("Expression"),
                    });
                }
                result.Tables.Add(table);
            }
            return result;
        }
    }
}
