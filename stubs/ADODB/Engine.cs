// Stands in for Microsoft ADO's Jet OLE DB provider (COM) over SQLite through Mono.Data.Sqlite:
// opening the database named by a Jet or SQL Server connection string, running Jet SQL and saved queries,
// reading rows with the column types the callers expect and writing pending changes back to the base tables.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    internal enum ColKind { Other, Bool, Date, Int, Double, Decimal, Text }

    internal enum RowState { Unchanged, Added, Modified, Deleted }

    internal class ColumnInfo
    {
        public string Name;        // name as the caller sees it ("Table.Column" for duplicates)
        public string PlainName;   // name as SQLite returned it
        public string BaseTable;   // null for expressions
        public string BaseColumn;
        public ColKind Kind;
    }

    internal class RowData
    {
        public object[] Values;
        public object[] Original;   // values as read, kept while the row has pending changes
        public bool[] Changed;
        public RowState State;
        public int Ordinal;        // 1-based position in the recordset: its bookmark

        public RowData(object[] values) { Values = values; Changed = new bool[values.Length]; }

        public void Set(int i, object v)
        {
            if (State == RowState.Unchanged) { Original = (object[])Values.Clone(); State = RowState.Modified; }
            Values[i] = v;
            Changed[i] = true;
        }

        public void AcceptChanges()
        {
            State = RowState.Unchanged; Original = null; Changed = new bool[Values.Length];
        }

        public void RejectChanges()
        {
            if (Original != null) Values = Original;
            AcceptChanges();
        }
    }

    internal class ResultData
    {
        public List<ColumnInfo> Cols = new List<ColumnInfo>();
        public List<object[]> Rows = new List<object[]>();
    }

    internal class Engine
    {
        private SqliteConnection mCn;
        private int mTransLevel;
        private Dictionary<string, string> mSaved;
        private readonly Dictionary<string, List<TableColumn>> mTableInfo = new Dictionary<string, List<TableColumn>>(StringComparer.OrdinalIgnoreCase);

        internal class TableColumn { public string Name; public string Type; public bool Pk; }

        public bool IsOpen { get { return mCn != null; } }

        // ---- opening -----------------------------------------------------------------------------------

        internal static Dictionary<string, string> ParseConnectionString(string cs)
        {
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (var part in cs.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq <= 0) continue;
                string v = part.Substring(eq + 1).Trim();
                if (v.Length >= 2 && (v[0] == '"' || v[0] == '\'') && v[v.Length - 1] == v[0]) v = v.Substring(1, v.Length - 2);
                d[part.Substring(0, eq).Trim()] = v;
            }
            return d;
        }

        /// <summary>The file a connection string names (a bare path is taken as it is).</summary>
        internal static string DataSourceOf(string cs)
        {
            if (cs.IndexOf('=') < 0) return ResolvePath(cs.Trim());
            var d = ParseConnectionString(cs);
            string ds;
            if (!d.TryGetValue("Data Source", out ds) && !d.TryGetValue("DBQ", out ds)) ds = "";
            return ResolvePath(ds);
        }

        private static bool NamesServer(Dictionary<string, string> d)
        {
            string p;
            d.TryGetValue("Provider", out p);
            p = p ?? "";
            string drv;
            d.TryGetValue("Driver", out drv);
            if (p.IndexOf("Jet", StringComparison.OrdinalIgnoreCase) >= 0 || p.IndexOf("ACE", StringComparison.OrdinalIgnoreCase) >= 0) return false;
            return p.IndexOf("SQLOLEDB", StringComparison.OrdinalIgnoreCase) >= 0 || p.IndexOf("SQLNCLI", StringComparison.OrdinalIgnoreCase) >= 0
                || p.IndexOf("MSOLEDBSQL", StringComparison.OrdinalIgnoreCase) >= 0 || (drv ?? "").IndexOf("SQL Server", StringComparison.OrdinalIgnoreCase) >= 0
                || d.ContainsKey("Initial Catalog") || d.ContainsKey("Server");
        }

        internal static Engine OpenFromConnectionString(string cs)
        {
            var d = ParseConnectionString(cs);
            string path;
            if (NamesServer(d))
            {
                string server;
                if (!d.TryGetValue("Data Source", out server) && !d.TryGetValue("Server", out server)) server = "";
                server = server.Trim();
                int comma = server.IndexOf(',');
                if (comma >= 0) server = server.Substring(0, comma);
                string folder = Environment.GetEnvironmentVariable("FARMSYNC_DATA");
                path = string.IsNullOrEmpty(folder) || server.Length == 0 ? null : Path.Combine(folder, server + ".mdb");
                if (path == null || !File.Exists(path))
                    throw new AdoException(unchecked((int)0x80004005), "[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.");
            }
            else
            {
                path = DataSourceOf(cs);
                if (path.Length == 0 || !File.Exists(path))
                    throw new AdoException(unchecked((int)0x80004005), "Could not find file '" + path + "'.");
            }
            if (!sFunctionsRegistered) { SqliteFunction.RegisterFunction(typeof(JetInStr)); sFunctionsRegistered = true; }
            var e = new Engine();
            e.mCn = new SqliteConnection("Data Source=" + path + ";Version=3;Default Timeout=5;");
            e.mCn.Open();
            e.NonQuery("PRAGMA foreign_keys = ON");
            return e;
        }

        private static bool sFunctionsRegistered;

        /// <summary>Jet's InStr(text, sought): 1-based position, compared without regard to case (SQLite's instr minds case).</summary>
        [SqliteFunction(Name = "instr", Arguments = 2, FuncType = FunctionType.Scalar)]
        private sealed class JetInStr : SqliteFunction
        {
            /// <summary>
            /// Only the two-argument form is registered, so Jet's InStr with a starting position as
            /// the first of three arguments is not handled by this function.
            /// </summary>
            public override object Invoke(object[] args)
            {
                if (args[0] == null || args[0] is DBNull || args[1] == null || args[1] is DBNull) return DBNull.Value;
                string text = Convert.ToString(args[0], CultureInfo.InvariantCulture), sought = Convert.ToString(args[1], CultureInfo.InvariantCulture);
                return (long)(text.IndexOf(sought, StringComparison.OrdinalIgnoreCase) + 1);
            }
        }

        /// <summary>Windows-style paths work here too: backslashes become slashes and the case of each part is found.</summary>
        internal static string ResolvePath(string p)
        {
            if (string.IsNullOrEmpty(p) || Path.DirectorySeparatorChar == '\\') return p ?? "";
            p = p.Replace('\\', '/');
            if (File.Exists(p) || Directory.Exists(p)) return p;
            string[] parts = p.Split('/');
            string cur = p.StartsWith("/") ? "/" : ".";
            for (int i = 0; i < parts.Length; i++)
            {
                if (parts[i].Length == 0) continue;
                string next = Path.Combine(cur, parts[i]);
                if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(cur))
                {
                    foreach (var e in Directory.GetFileSystemEntries(cur))
                        if (string.Equals(Path.GetFileName(e), parts[i], StringComparison.OrdinalIgnoreCase)) { next = e; break; }
                }
                cur = next;
            }
            return File.Exists(cur) || Directory.Exists(cur) ? cur : p;
        }

        internal static void Vacuum(string path)
        {
            using (var cn = new SqliteConnection("Data Source=" + path + ";Version=3;"))
            {
                cn.Open();
                using (var c = cn.CreateCommand()) { c.CommandText = "VACUUM"; c.ExecuteNonQuery(); }
            }
        }

        public void Close()
        {
            if (mCn == null) return;
            // A transaction still open is rolled back silently here, whereas ADO raises an error
            // when a connection is closed in the middle of a transaction.
            if (mTransLevel > 0) { try { NonQuery("ROLLBACK"); } catch (SqliteException) { } mTransLevel = 0; }
            mCn.Close();
            mCn.Dispose();
            mCn = null;
        }

        private void NonQuery(string sql)
        {
            using (var c = mCn.CreateCommand()) { c.CommandText = sql; c.ExecuteNonQuery(); }
        }

        // ---- transactions (nested ones are savepoints; a rollback with none open does nothing) ----------

        public int BeginTrans()
        {
            NonQuery(mTransLevel == 0 ? "BEGIN" : "SAVEPOINT ado" + mTransLevel);
            return ++mTransLevel;
        }

        public void CommitTrans()
        {
            if (mTransLevel == 0) return;
            mTransLevel--;
            NonQuery(mTransLevel == 0 ? "COMMIT" : "RELEASE ado" + mTransLevel);
        }

        public void RollbackTrans()
        {
            if (mTransLevel == 0) return;
            mTransLevel--;
            if (mTransLevel == 0) NonQuery("ROLLBACK");
            else { NonQuery("ROLLBACK TO ado" + mTransLevel); NonQuery("RELEASE ado" + mTransLevel); }
        }

        // ---- catalog -----------------------------------------------------------------------------------

        public List<string> TableNames()
        {
            var l = new List<string>();
            using (var c = mCn.CreateCommand())
            {
                c.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%' ORDER BY name";
                using (var r = c.ExecuteReader()) while (r.Read()) l.Add(r.GetString(0));
            }
            return l;
        }

        private List<TableColumn> TableInfo(string table)
        {
            List<TableColumn> l;
            if (mTableInfo.TryGetValue(table, out l)) return l;
            l = new List<TableColumn>();
            using (var c = mCn.CreateCommand())
            {
                c.CommandText = "PRAGMA table_info(" + Quote(table) + ")";
                using (var r = c.ExecuteReader())
                    while (r.Read())
                        l.Add(new TableColumn { Name = Convert.ToString(r["name"]), Type = Convert.ToString(r["type"]), Pk = Convert.ToInt64(r["pk"]) > 0 });
            }
            mTableInfo[table] = l;
            return l;
        }

        public List<string> ColumnNames(string table)
        {
            var l = new List<string>();
            foreach (var c in TableInfo(table)) l.Add(c.Name);
            return l;
        }

        public void AddColumn(string table, string column, string sqlType)
        {
            NonQuery("ALTER TABLE " + Quote(table) + " ADD COLUMN " + Quote(column) + " " + sqlType);
            mTableInfo.Remove(table);
        }

        private static string Quote(string name) { return "[" + name.Replace("]", "]]") + "]"; }

        /// <summary>"table", "view" or null.</summary>
        private string ObjectType(string name)
        {
            string type;
            if (mObjects.TryGetValue(name, out type)) return type;
            using (var c = mCn.CreateCommand())
            {
                c.CommandText = "SELECT type FROM sqlite_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE";
                c.Parameters.Add(new SqliteParameter("@n", name));
                type = c.ExecuteScalar() as string;
            }
            if (type != null) mObjects[name] = type;
            return type;
        }

        private readonly Dictionary<string, string> mObjects = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>The body of a saved action / parameterised query (table SavedQueries), or null.</summary>
        private string SavedQuery(string name)
        {
            if (mSaved == null)
            {
                mSaved = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                if (ObjectType("SavedQueries") == "table")
                    using (var c = mCn.CreateCommand())
                    {
                        c.CommandText = "SELECT Name, SqlText FROM SavedQueries";
                        using (var r = c.ExecuteReader()) while (r.Read()) mSaved[r.GetString(0)] = r.GetString(1);
                    }
            }
            string body;
            return mSaved.TryGetValue(name, out body) ? body : null;
        }

        // ---- running SQL -------------------------------------------------------------------------------

        private static readonly Regex NameOnly = new Regex(@"^\s*(?:\[(?<n>[^\]]+)\]|(?<n>[A-Za-z_][A-Za-z0-9_]*))\s*;?\s*$");

        /// <summary>Runs SQL text, a table name or a saved query's name; returns the rows, or null for action statements.</summary>
        public ResultData Run(string text, object[] prms, out int affected)
        {
            affected = 0;
            string sql = text ?? "";
            bool isBody = false;
            var m = NameOnly.Match(sql);
            if (m.Success)
            {
                string name = m.Groups["n"].Value;
                if (ObjectType(name) != null) sql = "SELECT * FROM " + Quote(name);
                else
                {
                    string body = SavedQuery(name);
                    if (body != null) { sql = body; isBody = true; }
                }
            }
            var lits = new List<string>();
            string masked = Translate(Mask(sql, lits, !isBody), lits);
            // Every statement separated by a semicolon is run in turn, and only the last one's
            // rows are returned, whereas Jet takes a single statement per call and rejects text
            // after its end.
            var stmts = SplitStatements(masked);
            if (stmts.Count == 0) return null;

            int total = 0;
            foreach (var s in stmts) total += Regex.Matches(s, @"\?(?!\d)").Count;
            int given = prms == null ? 0 : prms.Length;
            bool restart = stmts.Count > 1 && total > given;

            ResultData result = null;
            int next = 1;
            for (int i = 0; i < stmts.Count; i++)
            {
                if (restart) next = 1;
                string s = Regex.Replace(stmts[i], @"\?(\d*)", mm => mm.Groups[1].Value.Length > 0 ? "@p" + mm.Groups[1].Value : "@p" + (next++).ToString(CultureInfo.InvariantCulture));
                s = Unmask(s, lits);
                using (var c = mCn.CreateCommand())
                {
                    // Text compared with = follows each SQLite column's collation, which is
                    // case-sensitive unless the column is declared NOCASE, whereas Jet compares
                    // text without regard to case.
                    c.CommandText = s;
                    foreach (Match pm in Regex.Matches(s, @"@p(\d+)\b"))
                    {
                        string pname = pm.Value;
                        if (c.Parameters.Contains(pname)) continue;
                        int n = int.Parse(pm.Groups[1].Value, CultureInfo.InvariantCulture);
                        // A marker with no value given is bound as NULL, whereas Jet fails with an
                        // error saying no value was given for a required parameter.
                        c.Parameters.Add(new SqliteParameter(pname, ToStorage(n <= given ? prms[n - 1] : null, ColKind.Other)));
                    }
                    using (var r = c.ExecuteReader())
                    {
                        if (r.FieldCount > 0 && i == stmts.Count - 1) result = Read(r, s);
                        else affected += Math.Max(r.RecordsAffected, 0);
                    }
                }
                if (Regex.IsMatch(s, @"^\s*(ALTER|CREATE|DROP)\b", RegexOptions.IgnoreCase)) { mTableInfo.Clear(); mObjects.Clear(); mViews.Clear(); }
                if (s.IndexOf("SavedQueries", StringComparison.OrdinalIgnoreCase) >= 0) mSaved = null;
            }
            return result;
        }

        private ResultData Read(SqliteDataReader r, string sql)
        {
            var res = new ResultData();
            DataTable schema = null;
            try { schema = r.GetSchemaTable(); } catch (Exception) { }
            var kinds = new ColKind[r.FieldCount];
            for (int i = 0; i < r.FieldCount; i++)
            {
                // An unnamed expression keeps the name SQLite gives it, which is the expression's
                // text, whereas Jet names such columns Expr1000, Expr1001 and so on.
                var col = new ColumnInfo { PlainName = r.GetName(i) };
                string decl = null;
                if (schema != null && i < schema.Rows.Count)
                {
                    var row = schema.Rows[i];
                    col.BaseTable = row["BaseTableName"] as string;
                    col.BaseColumn = row["BaseColumnName"] as string;
                    decl = row["DataTypeName"] as string;
                }
                if (string.IsNullOrEmpty(col.BaseTable)) { col.BaseTable = null; col.BaseColumn = null; }
                // A view renames duplicate names "Name:1"
                int colon = col.PlainName.IndexOf(':');
                if (colon > 0 && col.BaseColumn != null) col.PlainName = col.PlainName.Substring(0, colon);
                if (string.IsNullOrEmpty(decl)) decl = CastTypeOf(col.PlainName, sql);
                col.Kind = KindOf(decl);
                res.Cols.Add(col);
            }
            // Jet names duplicate column names of a join "Table.Column".
            for (int i = 0; i < res.Cols.Count; i++)
            {
                var c = res.Cols[i];
                bool dup = res.Cols.FindAll(x => string.Equals(x.PlainName, c.PlainName, StringComparison.OrdinalIgnoreCase)).Count > 1;
                c.Name = dup && c.BaseTable != null ? c.BaseTable + "." + c.PlainName : c.PlainName;
            }
            while (r.Read())
            {
                var vals = new object[r.FieldCount];
                for (int i = 0; i < vals.Length; i++)
                {
                    object v;
                    if (r.IsDBNull(i)) v = DBNull.Value;
                    else
                    {
                        try { v = r.GetValue(i); }
                        catch (Exception)
                        {
                            try { v = r.GetString(i); } catch (Exception) { v = DBNull.Value; }
                        }
                    }
                    try { v = ToClr(v, res.Cols[i].Kind); } catch (Exception) { }
                    vals[i] = v;
                }
                res.Rows.Add(vals);
            }
            return res;
        }

        /// <summary>The type an expression column is cast to in the statement or a view it reads (CAST(… AS BOOLEAN) AS name).</summary>
        private string CastTypeOf(string column, string sql)
        {
            var pattern = new Regex(@"\bAS\s+(" + TypeNames + @")\s*\)\s*(?:AS\s+)?(?:\[" + Regex.Escape(column) + @"\]|" + Regex.Escape(column) + @"\b)", RegexOptions.IgnoreCase);
            var m = pattern.Match(sql);
            if (m.Success) return m.Groups[1].Value;
            foreach (Match v in Regex.Matches(sql, @"\b(?:FROM|JOIN)\s+(?:\[([^\]]+)\]|(\w+))", RegexOptions.IgnoreCase))
            {
                string name = v.Groups[1].Success ? v.Groups[1].Value : v.Groups[2].Value;
                string def = ViewDefinition(name);
                if (def == null) continue;
                m = pattern.Match(def);
                if (m.Success) return m.Groups[1].Value;
            }
            return null;
        }

        private const string TypeNames = "BOOLEAN|BOOL|BIT|YESNO|LOGICAL|DATETIME|DATE|INTEGER|INT|LONG|COUNTER|DOUBLE|REAL|FLOAT|SINGLE|CURRENCY|DECIMAL|MONEY|NUMERIC|TEXT|VARCHAR|MEMO|CHAR";

        private readonly Dictionary<string, string> mViews = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        private string ViewDefinition(string name)
        {
            string def;
            if (mViews.TryGetValue(name, out def)) return def;
            if (ObjectType(name) == "view")
                using (var c = mCn.CreateCommand())
                {
                    c.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'view' AND name = @n COLLATE NOCASE";
                    c.Parameters.Add(new SqliteParameter("@n", name));
                    def = c.ExecuteScalar() as string;
                }
            mViews[name] = def;
            return def;
        }

        internal static ColKind KindOf(string decl)
        {
            if (string.IsNullOrEmpty(decl)) return ColKind.Other;
            string t = decl.ToUpperInvariant();
            if (t.Contains("BIT") || t.Contains("BOOL") || t.Contains("YESNO") || t.Contains("LOGICAL")) return ColKind.Bool;
            if (t.Contains("DATE") || t.Contains("TIME")) return ColKind.Date;
            if (t.Contains("CHAR") || t.Contains("TEXT") || t.Contains("MEMO") || t.Contains("CLOB") || t.Contains("STRING")) return ColKind.Text;
            if (t.Contains("INT") || t.Contains("LONG") || t.Contains("COUNTER") || t.Contains("AUTOINCREMENT")) return ColKind.Int;
            if (t.Contains("DOUBLE") || t.Contains("REAL") || t.Contains("FLOAT") || t.Contains("SINGLE")) return ColKind.Double;
            if (t.Contains("CURRENCY") || t.Contains("DECIMAL") || t.Contains("MONEY") || t.Contains("NUMERIC")) return ColKind.Decimal;
            return ColKind.Other;
        }

        // ---- value conversion --------------------------------------------------------------------------

        private static readonly string[] DateFormats =
        {
            "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd",
            "dd-MMM-yyyy HH:mm:ss", "dd-MMM-yyyy", "d-MMM-yyyy HH:mm:ss", "d-MMM-yyyy"
        };

        internal static bool TryParseDate(string s, out DateTime d)
        {
            s = s.Trim();
            if (DateTime.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return true;
            if (DateTime.TryParseExact(s, DateFormats, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return true;
            return DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out d) || DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d);
        }

        private static double ToDouble(object v)
        {
            if (v is bool) return (bool)v ? -1 : 0;
            var s = v as string;
            if (s != null)
            {
                double d;
                if (double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out d) || double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return d;
                bool b;
                if (bool.TryParse(s.Trim(), out b)) return b ? -1 : 0;
                throw new AdoException(unchecked((int)0x80020005), "Type mismatch.");
            }
            if (v is DateTime) return ((DateTime)v).ToOADate();
            return Convert.ToDouble(v, CultureInfo.InvariantCulture);
        }

        /// <summary>A value as the callers expect it for a column of this kind (Yes/No → Boolean, dates → Date, NULL → DBNull).</summary>
        internal static object ToClr(object v, ColKind kind)
        {
            var f = v as Field;
            if (f != null) v = f.Value;
            if (v == null || v is DBNull || v is Missing) return DBNull.Value;
            try
            {
                switch (kind)
                {
                    case ColKind.Bool:
                        {
                            var s = v as string;
                            if (s != null)
                            {
                                s = s.Trim();
                                if (s.Length == 0) return DBNull.Value;
                                if (string.Equals(s, "Yes", StringComparison.OrdinalIgnoreCase) || string.Equals(s, "On", StringComparison.OrdinalIgnoreCase)) return true;
                                if (string.Equals(s, "No", StringComparison.OrdinalIgnoreCase) || string.Equals(s, "Off", StringComparison.OrdinalIgnoreCase)) return false;
                                bool b;
                                if (bool.TryParse(s, out b)) return b;
                            }
                            if (v is bool) return v;
                            return ToDouble(v) != 0;
                        }
                    case ColKind.Date:
                        {
                            if (v is DateTime) return v;
                            var s = v as string;
                            DateTime d;
                            if (s != null)
                            {
                                if (s.Trim().Length == 0) return DBNull.Value;
                                if (TryParseDate(s, out d)) return d;
                                // Text that parses as no date is returned as the string itself,
                                // while a Jet Date/Time column can hold only dates.
                                return s;
                            }
                            return DateTime.FromOADate(ToDouble(v));
                        }
                    case ColKind.Int:
                        {
                            if (v is string && ((string)v).Trim().Length == 0) return DBNull.Value;
                            double d = ToDouble(v);
                            d = Math.Round(d, MidpointRounding.ToEven);
                            if (d >= int.MinValue && d <= int.MaxValue) return (int)d;
                            return (long)d;
                        }
                    case ColKind.Double:
                        if (v is string && ((string)v).Trim().Length == 0) return DBNull.Value;
                        return ToDouble(v);
                    case ColKind.Decimal:
                        if (v is string && ((string)v).Trim().Length == 0) return DBNull.Value;
                        if (v is decimal) return v;
                        return Convert.ToDecimal(ToDouble(v));
                    case ColKind.Text:
                        if (v is string) return v;
                        if (v is byte[]) return Encoding.UTF8.GetString((byte[])v);
                        return Convert.ToString(v, CultureInfo.CurrentCulture);
                    default:
                        if (v is long) { long l = (long)v; if (l >= int.MinValue && l <= int.MaxValue) return (int)l; }
                        return v;
                }
            }
            catch (OverflowException)
            {
                throw new AdoException(unchecked((int)0x80040E21), "Multiple-step operation generated errors. Check each status value.");
            }
        }

        /// <summary>A value as it is stored in SQLite (Boolean 0/1, dates as ISO text).</summary>
        internal static object ToStorage(object v, ColKind kind)
        {
            var f = v as Field;
            if (f != null) v = f.Value;
            if (v == null || v is DBNull || v is Missing) return DBNull.Value;
            if (kind != ColKind.Other) v = ToClr(v, kind);
            if (v is DBNull) return v;
            // True is stored as 1, whereas Jet stores a true Yes/No value as -1; reading the value
            // back through ToClr still gives true.
            if (v is bool) return (bool)v ? 1 : 0;
            // Dates are written to the second, so fractions of a second are dropped, while a Jet
            // Date/Time value, being a double, can keep them.
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            if (v is decimal) return (double)(decimal)v;
            if (v is float) return (double)(float)v;
            if (v is Enum) return Convert.ToInt64(v, CultureInfo.InvariantCulture);
            var s = v as string;
            if (s != null && kind == ColKind.Other && CultureDate.IsMatch(s))
            {
                DateTime d;
                if (TryParseDate(s, out d)) return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            }
            return v;
        }

        /// <summary>The server-time text the program builds ("dd-MMM-yyyy HH:mm:ss").</summary>
        private static readonly Regex CultureDate = new Regex(@"^\s*\d{1,2}-[^\d\s-]{3,12}-\d{4}(\s+\d{1,2}:\d{2}(:\d{2})?)?\s*$");

        // ---- Jet SQL → SQLite --------------------------------------------------------------------------

        /// <summary>Replaces the string literals by markers \u0001n\u0002 (kept in lits) so that rewriting does not touch them.</summary>
        internal static string Mask(string sql, List<string> lits, bool doubleQuotedIsText = true)
        {
            var sb = new StringBuilder();
            int i = 0;
            while (i < sql.Length)
            {
                char ch = sql[i];
                if (ch == '[')
                {
                    int e = sql.IndexOf(']', i);
                    if (e < 0) e = sql.Length - 1;
                    sb.Append(sql, i, e - i + 1);
                    i = e + 1;
                }
                else if (ch == '\'' || ch == '"')
                {
                    var lit = new StringBuilder();
                    int j = i + 1;
                    while (j < sql.Length)
                    {
                        if (sql[j] == ch)
                        {
                            if (j + 1 < sql.Length && sql[j + 1] == ch) { lit.Append(ch); j += 2; continue; }
                            break;
                        }
                        lit.Append(sql[j]);
                        j++;
                    }
                    sb.Append('\u0001').Append(lits.Count).Append('\u0002');
                    // Jet's "…" is a string; in SQLite-dialect bodies it stays an identifier
                    lits.Add((ch == '"' && !doubleQuotedIsText ? "\"" : "'") + lit);
                    i = j + 1;
                }
                else if (ch == '-' && i + 1 < sql.Length && sql[i + 1] == '-')
                {
                    int e = sql.IndexOf('\n', i);
                    i = e < 0 ? sql.Length : e;
                }
                else { sb.Append(ch); i++; }
            }
            return sb.ToString();
        }

        internal static string Unmask(string sql, List<string> lits)
        {
            return Regex.Replace(sql, "\u0001(\\d+)\u0002", m =>
            {
                string s = lits[int.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture)];
                if (s[0] == '"') return "\"" + s.Substring(1).Replace("\"", "\"\"") + "\"";
                s = s.Substring(1);
                DateTime d;
                if (CultureDate.IsMatch(s) && TryParseDate(s, out d)) s = d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
                return "'" + s.Replace("'", "''") + "'";
            });
        }

        private static List<string> SplitStatements(string masked)
        {
            var l = new List<string>();
            int depth = 0, start = 0;
            for (int i = 0; i <= masked.Length; i++)
            {
                if (i < masked.Length)
                {
                    char ch = masked[i];
                    if (ch == '[') { int e = masked.IndexOf(']', i); if (e > 0) i = e; continue; }
                    if (ch == '(') depth++;
                    else if (ch == ')') depth--;
                    if (ch != ';' || depth > 0) continue;
                }
                string s = masked.Substring(start, i - start).Trim();
                if (s.Length > 0) l.Add(s);
                start = i + 1;
            }
            return l;
        }

        private static readonly Regex JetDate = new Regex(@"#([0-9]{1,4}[/-][0-9A-Za-z]{1,9}[/-][0-9]{1,4}(?:\s+[0-9]{1,2}:[0-9]{2}(?::[0-9]{2})?(?:\s*[AaPp][Mm])?)?)#");
        private static readonly Regex DeleteStar = new Regex(@"\bDELETE\s+(?:\[?\w+\]?\.)?\*\s+FROM\b", RegexOptions.IgnoreCase);
        private static readonly Regex Top = new Regex(@"^(\s*SELECT\s+(?:DISTINCT\s+|DISTINCTROW\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase);
        private static readonly Regex UpdateJoin = new Regex(@"^\s*UPDATE\s+(?<t>\[[^\]]+\]|\w+)(?:\s+(?:AS\s+)?(?<a>(?!INNER\b|LEFT\b)\w+))?\s+(?:INNER|LEFT)\s+JOIN\s+(?<u>.+?)\s+ON\s+(?<on>.+?)\s+SET\s+(?<set>.+?)(?:\s+WHERE\s+(?<w>.+?))?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex FromSource = new Regex(@"\b(?<kw>FROM|JOIN)\s+(?<n>\[[^\]]+\]|[A-Za-z_]\w*)(?<alias>\s+(?:AS\s+)?(?<a>\[[^\]]+\]|[A-Za-z_]\w*))?", RegexOptions.IgnoreCase);
        private static readonly HashSet<string> Keywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "WHERE", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "JOIN", "ON", "ORDER", "GROUP", "HAVING", "UNION", "LIMIT", "SET", "NATURAL", "EXCEPT", "INTERSECT", "USING", "WINDOW", "AND", "OR"
        };

        private static string Unbracket(string n) { return n.StartsWith("[") && n.EndsWith("]") ? n.Substring(1, n.Length - 2) : n; }

        /// <summary>Rewrites the Jet forms SQLite does not take (on masked text).</summary>
        private string Translate(string sql, List<string> lits)
        {
            // #m/d/yyyy# date literals
            sql = JetDate.Replace(sql, m =>
            {
                DateTime d;
                if (!DateTime.TryParse(m.Groups[1].Value, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, out d)) return m.Value;
                lits.Add("'" + d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture));
                return "\u0001" + (lits.Count - 1) + "\u0002";
            });
            // DELETE * FROM t
            sql = DeleteStar.Replace(sql, "DELETE FROM");
            // SELECT TOP n … → SELECT … LIMIT n
            var stmts = SplitStatements(sql);
            var outSql = new StringBuilder();
            foreach (var s0 in stmts)
            {
                string s = s0;
                var top = Top.Match(s);
                // LIMIT stops at exactly n rows, while Jet's TOP n also returns the rows tied with
                // the last one under the ORDER BY.
                if (top.Success) s = top.Groups[1].Value + s.Substring(top.Length) + " LIMIT " + top.Groups[2].Value;
                // UPDATE t INNER JOIN u ON … SET t.c = … WHERE … → UPDATE t SET c = … FROM u WHERE (…) AND (…)
                var uj = UpdateJoin.Match(s);
                if (uj.Success)
                {
                    string t = uj.Groups["t"].Value;
                    string set = Regex.Replace(uj.Groups["set"].Value, @"(^|,)\s*(?:\[[^\]]+\]|\w+)\s*\.\s*(\[[^\]]+\]|\w+)\s*=", "$1 $2 =");
                    string where = "(" + uj.Groups["on"].Value + ")" + (uj.Groups["w"].Success ? " AND (" + uj.Groups["w"].Value + ")" : "");
                    s = "UPDATE " + t + (uj.Groups["a"].Success ? " AS " + uj.Groups["a"].Value : "") + " SET " + set + " FROM " + uj.Groups["u"].Value + " WHERE " + where;
                }
                s = ExpandSavedQueries(s, lits);
                s = AliasViews(s);
                if (outSql.Length > 0) outSql.Append(";\n");
                outSql.Append(s);
            }
            // Only the forms above are rewritten; other Jet syntax, such as & for joining text, *
            // and ? as LIKE wildcards, or functions like Nz, reaches SQLite unchanged.
            return outSql.ToString();
        }

        /// <summary>A saved query used as a table (FROM q / JOIN q) whose body is in SavedQueries becomes "(body) AS q".</summary>
        private string ExpandSavedQueries(string sql, List<string> lits)
        {
            for (int pass = 0; pass < 4; pass++)
            {
                bool changed = false;
                sql = FromSource.Replace(sql, m =>
                {
                    string name = Unbracket(m.Groups["n"].Value);
                    if (ObjectType(name) != null) return m.Value;
                    string body = SavedQuery(name);
                    if (body == null) return m.Value;
                    body = Mask(body, lits, false).Trim().TrimEnd(';').Trim();
                    changed = true;
                    bool hasAlias = m.Groups["a"].Success && !Keywords.Contains(m.Groups["a"].Value);
                    return m.Groups["kw"].Value + " (" + body + ")" + (hasAlias ? m.Groups["alias"].Value : " AS " + Quote(name) + m.Groups["alias"].Value);
                });
                if (!changed) break;
            }
            return sql;
        }

        /// <summary>A view used without an alias while the statement qualifies columns with another name (Jet resolves
        /// [Year].ID through the query Year_WithLicenseType): the view gets that name as its alias.</summary>
        private string AliasViews(string sql)
        {
            var known = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            var unaliasedViews = new List<Match>();
            foreach (Match m in FromSource.Matches(sql))
            {
                known.Add(Unbracket(m.Groups["n"].Value));
                bool hasAlias = m.Groups["a"].Success && !Keywords.Contains(m.Groups["a"].Value);
                if (hasAlias) known.Add(Unbracket(m.Groups["a"].Value));
                else if (ObjectType(Unbracket(m.Groups["n"].Value)) == "view") unaliasedViews.Add(m);
            }
            if (unaliasedViews.Count != 1) return sql;
            foreach (Match m in Regex.Matches(sql, @"\)\s*(?:AS\s+)?(\[[^\]]+\]|[A-Za-z_]\w*)", RegexOptions.IgnoreCase))
                if (!Keywords.Contains(m.Groups[1].Value)) known.Add(Unbracket(m.Groups[1].Value));
            string unknown = null;
            foreach (Match q in Regex.Matches(sql, @"(\[[^\]]+\]|\b[A-Za-z_]\w*)\s*\.\s*[\[A-Za-z_*]"))
            {
                string n = Unbracket(q.Groups[1].Value);
                if (!known.Contains(n)) { unknown = n; break; }
            }
            if (unknown == null) return sql;
            var v = unaliasedViews[0];
            int at = v.Groups["n"].Index + v.Groups["n"].Length;
            return sql.Substring(0, at) + " AS " + Quote(unknown) + sql.Substring(at);
        }

        // ---- writing back ------------------------------------------------------------------------------

        /// <summary>Writes one pending row (insert, update or delete) to the base tables of its columns.</summary>
        public void WriteRow(List<ColumnInfo> cols, RowData row)
        {
            // the base tables in the order their columns appear
            var tables = new List<string>();
            foreach (var c in cols)
                if (c.BaseTable != null && !tables.Exists(t => string.Equals(t, c.BaseTable, StringComparison.OrdinalIgnoreCase))) tables.Add(c.BaseTable);
            if (tables.Count == 0) throw new AdoException(unchecked((int)0x80004005), "Insufficient base table information for updating or refreshing.");

            if (row.State == RowState.Deleted)
            {
                string main = MainTable(cols, tables);
                ExecWhere("DELETE FROM " + Quote(main), main, cols, row.Values, new List<object>());
                return;
            }
            foreach (var table in tables)
            {
                var info = TableInfo(table);
                var setCols = new List<int>();
                for (int i = 0; i < cols.Count; i++)
                {
                    var c = cols[i];
                    if (c.BaseTable == null || !string.Equals(c.BaseTable, table, StringComparison.OrdinalIgnoreCase)) continue;
                    if (setCols.Exists(j => string.Equals(cols[j].BaseColumn, c.BaseColumn, StringComparison.OrdinalIgnoreCase))) continue;
                    if (row.State == RowState.Added ? !(row.Values[i] is DBNull) : row.Changed[i]) setCols.Add(i);
                }
                if (setCols.Count == 0) continue;
                var prms = new List<object>();
                if (row.State == RowState.Added)
                {
                    var names = new List<string>(); var marks = new List<string>();
                    foreach (int i in setCols)
                    {
                        names.Add(Quote(cols[i].BaseColumn));
                        marks.Add("@w" + prms.Count);
                        prms.Add(ToStorage(row.Values[i], KindFor(info, cols[i])));
                    }
                    Exec("INSERT INTO " + Quote(table) + " (" + string.Join(", ", names.ToArray()) + ") VALUES (" + string.Join(", ", marks.ToArray()) + ")", prms);
                    long id;
                    using (var c = mCn.CreateCommand()) { c.CommandText = "SELECT last_insert_rowid()"; id = Convert.ToInt64(c.ExecuteScalar()); }
                    // the autonumber (INTEGER PRIMARY KEY) comes back into the row
                    var pks = info.FindAll(x => x.Pk);
                    if (pks.Count == 1 && KindOf(pks[0].Type) == ColKind.Int)
                        for (int i = 0; i < cols.Count; i++)
                            if (string.Equals(cols[i].BaseTable, table, StringComparison.OrdinalIgnoreCase) && string.Equals(cols[i].BaseColumn, pks[0].Name, StringComparison.OrdinalIgnoreCase))
                                row.Values[i] = ToClr(id, cols[i].Kind == ColKind.Other ? ColKind.Int : cols[i].Kind);
                }
                else
                {
                    var sets = new List<string>();
                    foreach (int i in setCols)
                    {
                        sets.Add(Quote(cols[i].BaseColumn) + " = @w" + prms.Count);
                        prms.Add(ToStorage(row.Values[i], KindFor(info, cols[i])));
                    }
                    ExecWhere("UPDATE " + Quote(table) + " SET " + string.Join(", ", sets.ToArray()), table, cols, row.Original ?? row.Values, prms);
                }
            }
        }

        private static ColKind KindFor(List<TableColumn> info, ColumnInfo c)
        {
            var tc = info.Find(x => string.Equals(x.Name, c.BaseColumn, StringComparison.OrdinalIgnoreCase));
            return tc != null ? KindOf(tc.Type) : c.Kind;
        }

        /// <summary>The table a deleted row belongs to: the one whose primary key is in the row, else the one with most columns.</summary>
        private string MainTable(List<ColumnInfo> cols, List<string> tables)
        {
            foreach (var t in tables)
            {
                var pks = TableInfo(t).FindAll(x => x.Pk);
                if (pks.Count > 0 && pks.TrueForAll(p => cols.Exists(c => string.Equals(c.BaseTable, t, StringComparison.OrdinalIgnoreCase) && string.Equals(c.BaseColumn, p.Name, StringComparison.OrdinalIgnoreCase))))
                    return t;
            }
            string best = tables[0]; int most = 0;
            foreach (var t in tables)
            {
                int n = cols.FindAll(c => string.Equals(c.BaseTable, t, StringComparison.OrdinalIgnoreCase)).Count;
                if (n > most) { most = n; best = t; }
            }
            return best;
        }

        /// <summary>Runs "stmt WHERE key" for the base row: by primary key when the row holds it, else by all its original values.</summary>
        private void ExecWhere(string stmt, string table, List<ColumnInfo> cols, object[] original, List<object> prms)
        {
            var info = TableInfo(table);
            var pks = info.FindAll(x => x.Pk);
            var conds = new List<string>();
            var used = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            bool byKey = pks.Count > 0 && pks.TrueForAll(p => cols.Exists(c => string.Equals(c.BaseTable, table, StringComparison.OrdinalIgnoreCase) && string.Equals(c.BaseColumn, p.Name, StringComparison.OrdinalIgnoreCase)));
            for (int i = 0; i < cols.Count; i++)
            {
                var c = cols[i];
                if (!string.Equals(c.BaseTable, table, StringComparison.OrdinalIgnoreCase) || !used.Add(c.BaseColumn)) continue;
                if (byKey && !pks.Exists(p => string.Equals(p.Name, c.BaseColumn, StringComparison.OrdinalIgnoreCase))) continue;
                var v = ToStorage(original[i], KindFor(info, c));
                if (v is DBNull) conds.Add(Quote(c.BaseColumn) + " IS NULL");
                else
                {
                    conds.Add(Quote(c.BaseColumn) + " = @w" + prms.Count);
                    prms.Add(v);
                }
            }
            string where = string.Join(" AND ", conds.ToArray());
            // Without a full primary key, only the first row matching every original value is
            // changed, where ADO reports that too many rows were affected when several rows match.
            if (!byKey) where = "rowid = (SELECT rowid FROM " + Quote(table) + " WHERE " + where + " LIMIT 1)";
            // The count of affected rows is not checked, so a row changed or removed since it was
            // read is skipped without error, where ADO reports that the row cannot be located for
            // updating.
            Exec(stmt + " WHERE " + where, prms);
        }

        private void Exec(string sql, List<object> prms)
        {
            using (var c = mCn.CreateCommand())
            {
                c.CommandText = sql;
                for (int i = 0; i < prms.Count; i++) c.Parameters.Add(new SqliteParameter("@w" + i, prms[i]));
                c.ExecuteNonQuery();
            }
        }
    }
}
