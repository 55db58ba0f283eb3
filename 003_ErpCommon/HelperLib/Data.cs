// HelperLib.Data: a light DataSet look-alike (LiteSet / LiteTable / LiteRow / LiteColumn) filled by the data tier.
using System;
using System.Collections.Generic;

namespace HelperLib.Data
{
    public class LiteSet
    {
        public LiteSet() { Tables = new LiteTableCollection(); Prefix = ""; }
        public LiteTableCollection Tables { get; private set; }
        public string Prefix { get; set; }
    }

    public class LiteTableCollection
    {
        readonly List<LiteTable> _tables = new List<LiteTable>();
        public int Count { get { return _tables.Count; } }
        public LiteTable this[int index] { get { return _tables[index]; } }
        public LiteTable this[string name]
        {
            // Looks up by name ignoring case and returns the first match, or null when no table
            // has that name, so callers must check the result before using it.
            get { return _tables.Find(t => string.Equals(t.TableName, name, StringComparison.OrdinalIgnoreCase)); }
        }
        public void Add(LiteTable table) { _tables.Add(table); }
    }

    public class LiteColumn
    {
        public LiteColumn(string name, int ordinal) { ColumnName = name; Ordinal = ordinal; }
        public string ColumnName { get; private set; }
        public int Ordinal { get; private set; }
    }

    public class LiteColumnCollection
    {
        readonly List<LiteColumn> _cols = new List<LiteColumn>();
        public int Count { get { return _cols.Count; } }
        public LiteColumn this[int index] { get { return _cols[index]; } }
        public LiteColumn this[string name] { get { return _cols.Find(c => string.Equals(c.ColumnName, name, StringComparison.OrdinalIgnoreCase)); } }
        public bool Contains(string name) { return this[name] != null; }
        /// <summary>
        /// The new column's ordinal is the current count, so ordinals follow insertion order and
        /// index directly into each row's value array.
        /// </summary>
        public LiteColumn Add(string name) { var c = new LiteColumn(name, _cols.Count); _cols.Add(c); return c; }
    }

    public class LiteRowCollection
    {
        readonly LiteTable _table;
        readonly List<LiteRow> _rows = new List<LiteRow>();
        internal LiteRowCollection(LiteTable table) { _table = table; }
        public int Count { get { return _rows.Count; } }
        public LiteRow this[int index] { get { return _rows[index]; } }
        public void Add(LiteRow row) { _rows.Add(row); }

        /// <summary>Finds the row whose primary key (first key column) equals key, compared as text, ignoring case.</summary>
        public LiteRow Find(object key)
        {
            // Find needs PrimaryKey, which the caller must set; Read in the data tier does not set
            // it.
            if (_table.PrimaryKey == null || _table.PrimaryKey.Length == 0 || _table.PrimaryKey[0] == null)
                throw new InvalidOperationException("Table " + _table.TableName + " has no primary key.");
            int ord = _table.PrimaryKey[0].Ordinal;
            string k = Convert.ToString(key);
            // Keys compare as text ignoring case, so 5 finds a row holding "5". The search is
            // linear and returns the first match, or null.
            return _rows.Find(r => string.Equals(Convert.ToString(r[ord]), k, StringComparison.OrdinalIgnoreCase));
        }
    }

    public class LiteTable
    {
        public LiteTable(string name)
        {
            TableName = name;
            Columns = new LiteColumnCollection();
            Rows = new LiteRowCollection(this);
        }
        public string TableName { get; set; }
        public LiteColumnCollection Columns { get; private set; }
        public LiteRowCollection Rows { get; private set; }
        public LiteColumn[] PrimaryKey { get; set; }

        public LiteRow NewRow() { return new LiteRow(this); }
    }

    public class LiteRow
    {
        object[] _values;
        /// <summary>
        /// The value array is sized to the number of columns that exist when the row is created.
        /// </summary>
        internal LiteRow(LiteTable table) { Table = table; _values = new object[table.Columns.Count]; }
        public LiteTable Table { get; private set; }

        public object this[int index]
        {
            // Reading past the array, for a column added after this row was made, gives null
            // instead of throwing.
            get { return index < _values.Length ? _values[index] : null; }
            set
            {
                // Grows the array to the table's current column count, so a column added later can
                // be set on an older row.
                if (index >= _values.Length) Array.Resize(ref _values, Table.Columns.Count);
                _values[index] = value;
            }
        }

        public object this[string column]
        {
            get
            {
                var c = Table.Columns[column];
                // Reading an unknown column throws, unlike writing one.
                if (c == null) throw new ArgumentException("Column '" + column + "' does not belong to table " + Table.TableName + ".");
                return this[c.Ordinal];
            }
            set
            {
                // Writing an unknown name adds the column to the whole table, and other rows then
                // read null for it.
                var c = Table.Columns[column] ?? Table.Columns.Add(column);
                this[c.Ordinal] = value;
            }
        }
    }
}
