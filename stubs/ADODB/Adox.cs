// Stands in for Microsoft ADOX (COM: ADO Extensions for DDL, Catalog/Tables/Columns) over SQLite.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;

namespace ADOX
{
    public class Catalog
    {
        private Tables mTables;

        /// <summary>The ADODB.Connection whose database is described.</summary>
        public object ActiveConnection { get; set; }

        public Tables Tables
        {
            get
            {
                var conn = ActiveConnection as ADODB.Connection;
                if (conn == null) throw new ADODB.AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
                if (mTables == null || mTables.Conn != conn) mTables = new Tables(conn);
                return mTables;
            }
        }
    }

    public class Tables : IEnumerable
    {
        internal readonly ADODB.Connection Conn;
        private List<Table> mList;

        internal Tables(ADODB.Connection conn) { Conn = conn; }

        public void Refresh() { mList = null; }

        private List<Table> List
        {
            get
            {
                if (mList == null)
                {
                    mList = new List<Table>();
                    Conn.RequireOpen();
                    foreach (var name in Conn.Db.TableNames()) mList.Add(new Table(this, name));
                }
                return mList;
            }
        }

        public int Count { get { return List.Count; } }

        /// <summary>The table by name (case-insensitive) or index; Nothing when there is no such table.</summary>
        public Table this[object Item]
        {
            get
            {
                var s = Item as string;
                // A name with no matching table, or an index outside the list, gives null in this
                // stub, whereas ADOX raises error 3265 as Columns below does.
                if (s != null) return List.Find(t => string.Equals(t.Name, s, StringComparison.OrdinalIgnoreCase));
                int i = Convert.ToInt32(Item, CultureInfo.InvariantCulture);
                return i >= 0 && i < List.Count ? List[i] : null;
            }
        }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class Table
    {
        private readonly Tables mOwner;
        internal Table(Tables owner, string name) { mOwner = owner; Name = name; Columns = new Columns(this); }
        public string Name { get; private set; }
        public Columns Columns { get; private set; }
        internal ADODB.Connection Conn { get { return mOwner.Conn; } }
    }

    public class Columns : IEnumerable
    {
        private readonly Table mTable;
        internal Columns(Table table) { mTable = table; }

        private List<Column> List
        {
            get
            {
                var l = new List<Column>();
                foreach (var c in mTable.Conn.Db.ColumnNames(mTable.Name)) l.Add(new Column { Name = c });
                return l;
            }
        }

        public int Count { get { return List.Count; } }

        public Column this[object Item]
        {
            get
            {
                var l = List;
                var s = Item as string;
                if (s != null)
                {
                    var c = l.Find(x => string.Equals(x.Name, s, StringComparison.OrdinalIgnoreCase));
                    if (c == null) throw new ADODB.AdoException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.");
                    return c;
                }
                return l[Convert.ToInt32(Item, CultureInfo.InvariantCulture)];
            }
        }

        /// <summary>Adds a column to the table (ALTER TABLE … ADD COLUMN).</summary>
        public void Append(object Item, AdoxEnums.DataTypeEnum Type = AdoxEnums.DataTypeEnum.adVarWChar, int DefinedSize = 0)
        {
            string name = Item is Column ? ((Column)Item).Name : Convert.ToString(Item, CultureInfo.InvariantCulture);
            string sqlType;
            switch (Type)
            {
                case AdoxEnums.DataTypeEnum.adInteger: sqlType = "INTEGER"; break;
                case AdoxEnums.DataTypeEnum.adSingle:
                case AdoxEnums.DataTypeEnum.adDouble: sqlType = "DOUBLE"; break;
                case AdoxEnums.DataTypeEnum.adCurrency: sqlType = "CURRENCY"; break;
                case AdoxEnums.DataTypeEnum.adDate: sqlType = "DATETIME"; break;
                case AdoxEnums.DataTypeEnum.adBoolean: sqlType = "BOOLEAN"; break;
                default: sqlType = "TEXT COLLATE NOCASE"; break;
            }
            // DefinedSize is ignored, so text columns get no length limit, unlike ADOX, which sets
            // the field size from it; adSingle also becomes DOUBLE rather than Jet's
            // single-precision type.
            mTable.Conn.Db.AddColumn(mTable.Name, name, sqlType);
        }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class Column
    {
        public string Name { get; set; }
    }
}
