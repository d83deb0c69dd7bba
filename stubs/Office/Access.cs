// Stands in for Microsoft.Office.Interop.Access (the Access host program driven by automation): opening the
// program's database, and DoCmd.TransferSpreadsheet / DeleteObject done for real on that database (a SQLite file
// under the .mdb name) with ClosedXML for the workbook.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using ClosedXML.Excel;
using Mono.Data.Sqlite;

namespace Microsoft.Office.Interop.Access
{
    public enum AcSysCmdAction { acSysCmdAccessVer = 7 }
    public enum AcDataTransferType { acImport = 0, acExport = 1, acLink = 2 }
    public enum AcSpreadSheetType
    {
        acSpreadsheetTypeExcel3 = 0, acSpreadsheetTypeExcel5 = 5, acSpreadsheetTypeExcel7 = 5, acSpreadsheetTypeExcel4 = 6,
        acSpreadsheetTypeExcel8 = 8, acSpreadsheetTypeExcel9 = 8, acSpreadsheetTypeExcel12 = 9, acSpreadsheetTypeExcel12Xml = 10
    }
    public enum AcObjectType { acTable = 0, acQuery = 1 }
    public enum AcQuitOption { acQuitPrompt = 0, acQuitSaveAll = 1, acQuitSaveNone = 2 }

    /// <summary>The host's self reference (Application.Application), kept in a base class as the type library does.</summary>
    public abstract class _Application
    {
        public Application Application { get { return (Application)this; } }
    }

    /// <summary>The Access host: one current database, its DoCmd and its (empty) VBA project.</summary>
    [ProgId("Access.Application")]
    public class Application : _Application
    {
        /// <summary>The version this stand-in answers to SysCmd: 12.0, the first that reads and writes .xlsx.</summary>
        private const string Version = "12.0";

        public Application()
        {
            DoCmd = new DoCmd(this);
            VBE = new Microsoft.Vbe.Interop.VBE();
            AutomationSecurity = Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityByUI;
        }

        public DoCmd DoCmd { get; private set; }
        public Microsoft.Vbe.Interop.VBE VBE { get; private set; }
        public Microsoft.Office.Core.MsoAutomationSecurity AutomationSecurity { get; set; }
        /// <summary>
        /// Only stored: no window is shown or hidden, where Access shows or hides its main window.
        /// </summary>
        public bool Visible { get; set; }
        internal string DatabasePath { get; private set; }

        public object SysCmd(AcSysCmdAction action, object argument2 = null, object argument3 = null)
        {
            // Always answers 12.0, where Access reports the version actually installed.
            if (action == AcSysCmdAction.acSysCmdAccessVer) return Version;
            return null;
        }

        /// <summary>Opens the database file (the password of a Jet file does not apply to the SQLite file).</summary>
        public void OpenCurrentDatabase(string filepath, bool exclusive = false, string bstrPassword = "")
        {
            // exclusive is ignored here, while Access opens the file for exclusive use when it is
            // true.
            string path = Db.LocalPath(filepath);
            if (!File.Exists(path)) throw Db.Error(7866, "Could not open the database '" + filepath + "'. The file does not exist.");
            DatabasePath = path;
        }

        /// <summary>
        /// The option is ignored and the only effect is that the current database is forgotten, so
        /// the next Connect fails with 2046; nothing is saved and no program quits, where Access
        /// closes itself.
        /// </summary>
        public void Quit(AcQuitOption option = AcQuitOption.acQuitSaveAll) { DatabasePath = null; }

        internal SqliteConnection Connect()
        {
            if (DatabasePath == null) throw Db.Error(2046, "There is no current database.");
            var cn = new SqliteConnection("Data Source=" + DatabasePath + ";Version=3;");
            cn.Open();
            return cn;
        }
    }

    /// <summary>Access macro actions: spreadsheet transfer and deleting a table.</summary>
    public class DoCmd
    {
        private readonly Application _app;
        internal DoCmd(Application app) { _app = app; }

        /// <summary>Drops the table; error 7874 when there is none of that name.</summary>
        public void DeleteObject(AcObjectType objectType = AcObjectType.acTable, object objectName = null)
        {
            string name = Convert.ToString(objectName);
            using (var cn = _app.Connect())
            {
                string kind = objectType == AcObjectType.acQuery ? "view" : "table";
                if (!Db.Exists(cn, name, kind))
                    throw Db.Error(7874, "The database engine could not find the object '" + name + "'.");
                using (var cmd = cn.CreateCommand())
                {
                    cmd.CommandText = "DROP " + (kind == "view" ? "VIEW" : "TABLE") + " " + Db.Quote(name);
                    cmd.ExecuteNonQuery();
                }
            }
        }

        /// <summary>Export: writes a table or saved query to a worksheet of that name, field names in row 1.
        /// Import: reads a worksheet range (first row = field names when hasFieldNames) into a table, creating it when absent.</summary>
        public void TransferSpreadsheet(AcDataTransferType transferType = AcDataTransferType.acImport,
                                        AcSpreadSheetType spreadsheetType = AcSpreadSheetType.acSpreadsheetTypeExcel12Xml,
                                        object tableName = null, object fileName = null, object hasFieldNames = null,
                                        object range = null, object useOA = null)
        {
            // spreadsheetType and useOA are ignored: the workbook is always read and written as
            // .xlsx through ClosedXML, whatever format Access would use for the given type.
            string table = Convert.ToString(tableName);
            string file = Db.LocalPath(Convert.ToString(fileName));
            bool names = hasFieldNames != null && !(hasFieldNames is System.Reflection.Missing) && Convert.ToBoolean(hasFieldNames);
            string rng = range == null || range is System.Reflection.Missing ? null : Convert.ToString(range);
            // acLink throws NotSupportedException here, where Access would link the worksheet as a
            // table.
            if (transferType == AcDataTransferType.acExport) Export(table, file);
            else if (transferType == AcDataTransferType.acImport) Import(table, file, names, rng);
            else throw new NotSupportedException("Linking a spreadsheet is not available.");
        }

        private void Export(string source, string file)
        {
            using (var cn = _app.Connect())
            using (var cmd = cn.CreateCommand())
            {
                cmd.CommandText = Db.SelectAllOf(cn, source);
                using (var rd = cmd.ExecuteReader())
                using (var wb = File.Exists(file) ? Xlsx.Load(file) : new XLWorkbook())
                {
                    IXLWorksheet ws;
                    if (wb.Worksheets.TryGetWorksheet(source, out ws)) ws.Delete();
                    ws = wb.Worksheets.Add(source);
                    for (int c = 0; c < rd.FieldCount; c++)
                    {
                        ws.Cell(1, c + 1).Value = rd.GetName(c);
                    }
                    int row = 2;
                    while (rd.Read())
                    {
                        for (int c = 0; c < rd.FieldCount; c++)
                        {
                            object v = rd.IsDBNull(c) ? null : rd.GetValue(c);
                            ws.Cell(row, c + 1).Value = Xlsx.ToCellValue(v);
                        }
                        row++;
                    }
                    Xlsx.Save(wb, file);
                }
            }
        }

        private void Import(string table, string file, bool hasFieldNames, string range)
        {
            if (!File.Exists(file)) throw Db.Error(3011, "The database engine could not find the object '" + file + "'.");
            using (var wb = Xlsx.Load(file))
            {
                IXLRange source = Xlsx.ResolveRange(wb, range);
                if (source == null) throw Db.Error(3011, "The database engine could not find the object '" + range + "'.");
                int rows = source.RowCount(), cols = source.ColumnCount();
                var fieldNames = new List<string>();
                for (int c = 1; c <= cols; c++)
                {
                    string n = hasFieldNames ? source.Cell(1, c).GetFormattedString().Trim() : "";
                    fieldNames.Add(n.Length == 0 ? "F" + c : n);
                }
                int first = hasFieldNames ? 2 : 1;
                var data = new List<object[]>();
                var textCols = new bool[cols];
                for (int r = first; r <= rows; r++)
                {
                    var values = new object[cols];
                    bool any = false;
                    for (int c = 1; c <= cols; c++)
                    {
                        values[c - 1] = Xlsx.FromCell(source.Cell(r, c));
                        if (values[c - 1] != null) any = true;
                        // a text cell, even an empty one, makes the column Text as Access reads the sheet
                        if (source.Cell(r, c).Value.IsText) textCols[c - 1] = true;
                    }
                    if (any) data.Add(values);
                }

                using (var cn = _app.Connect())
                using (var tx = cn.BeginTransaction())
                {
                    if (!Db.Exists(cn, table, "table")) Db.CreateTable(cn, table, fieldNames, data, textCols);
                    var existing = Db.Columns(cn, table);
                    var textTypes = Db.TextColumns(cn, table);
                    var used = new List<int>();
                    for (int c = 0; c < cols; c++)
                        if (existing.Contains(fieldNames[c], StringComparer.OrdinalIgnoreCase)) used.Add(c);
                        else throw Db.Error(2391, "Field '" + fieldNames[c] + "' doesn't exist in destination table '" + table + "'.");
                    using (var cmd = cn.CreateCommand())
                    {
                        cmd.Transaction = tx;
                        cmd.CommandText = "INSERT INTO " + Db.Quote(table) + " (" + string.Join(", ", used.Select(c => Db.Quote(fieldNames[c]))) +
                                          ") VALUES (" + string.Join(", ", used.Select(c => "?")) + ")";
                        var ps = used.Select(c => { var p = cmd.CreateParameter(); cmd.Parameters.Add(p); return p; }).ToList();
                        foreach (object[] values in data)
                        {
                            for (int i = 0; i < used.Count; i++) ps[i].Value = Db.ToDb(values[used[i]], textTypes.Contains(fieldNames[used[i]]));
                            cmd.ExecuteNonQuery();
                        }
                    }
                    tx.Commit();
                }
            }
        }
    }

    /// <summary>The database side: names, types and errors as Access gives them.</summary>
    internal static class Db
    {
        internal static string LocalPath(string path)
        {
            if (path != null && Path.DirectorySeparatorChar == '/') return path.Replace('\\', '/');
            return path;
        }

        /// <summary>An error the VB code sees with Err.Number = number.</summary>
        internal static COMException Error(int number, string message)
        {
            return new COMException(message, unchecked((int)0x800A0000) | number);
        }

        internal static string Quote(string name) { return "[" + name.Replace("]", "]]") + "]"; }

        internal static bool Exists(SqliteConnection cn, string name, string kind)
        {
            using (var cmd = cn.CreateCommand())
            {
                cmd.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE type = ? AND name = ? COLLATE NOCASE";
                cmd.Parameters.Add(new SqliteParameter { Value = kind });
                cmd.Parameters.Add(new SqliteParameter { Value = name });
                return Convert.ToInt32(cmd.ExecuteScalar()) > 0;
            }
        }

        /// <summary>The SELECT that reads a table or view, or the body of a saved query kept in SavedQueries.</summary>
        internal static string SelectAllOf(SqliteConnection cn, string name)
        {
            if (Exists(cn, name, "table") || Exists(cn, name, "view")) return "SELECT * FROM " + Quote(name);
            if (Exists(cn, "SavedQueries", "table"))
            {
                using (var cmd = cn.CreateCommand())
                {
                    cmd.CommandText = "SELECT SqlText FROM SavedQueries WHERE Name = ?";
                    cmd.Parameters.Add(new SqliteParameter { Value = name });
                    object sql = cmd.ExecuteScalar();
                    if (sql != null && sql != DBNull.Value) return Convert.ToString(sql);
                }
            }
            throw Error(3011, "The database engine could not find the object '" + name + "'.");
        }

        internal static List<string> Columns(SqliteConnection cn, string table)
        {
            var list = new List<string>();
            using (var cmd = cn.CreateCommand())
            {
                cmd.CommandText = "PRAGMA table_info(" + Quote(table) + ")";
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read()) list.Add(Convert.ToString(rd["name"]));
            }
            return list;
        }

        /// <summary>The columns declared as text (TEXT, VARCHAR, MEMO, CHAR).</summary>
        internal static HashSet<string> TextColumns(SqliteConnection cn, string table)
        {
            var set = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            using (var cmd = cn.CreateCommand())
            {
                cmd.CommandText = "PRAGMA table_info(" + Quote(table) + ")";
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read())
                    {
                        string type = Convert.ToString(rd["type"]).ToUpperInvariant();
                        if (type.Contains("TEXT") || type.Contains("CHAR") || type.Contains("MEMO")) set.Add(Convert.ToString(rd["name"]));
                    }
            }
            return set;
        }

        /// <summary>A new table with a column per field, typed from the values as Access types an imported sheet.</summary>
        internal static void CreateTable(SqliteConnection cn, string table, List<string> fields, List<object[]> data, bool[] textCols)
        {
            var defs = new List<string>();
            for (int c = 0; c < fields.Count; c++)
            {
                var values = data.Select(v => v[c]).Where(v => v != null).ToList();
                string type;
                if (values.Count == 0 || textCols[c] || values.Any(v => v is string)) type = "TEXT COLLATE NOCASE";
                else if (values.All(v => v is bool)) type = "BIT";
                else if (values.All(v => v is DateTime)) type = "DATETIME";
                else if (values.All(v => v is double || v is bool)) type = "DOUBLE";
                else type = "TEXT COLLATE NOCASE";
                defs.Add(Quote(fields[c]) + " " + type);
            }
            using (var cmd = cn.CreateCommand())
            {
                cmd.CommandText = "CREATE TABLE " + Quote(table) + " (" + string.Join(", ", defs) + ")";
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>Values as stored under the database contract: dates as ISO text, Booleans as 0/1; a number
        /// going into a text field as Access writes it ("350", not "350.0").</summary>
        internal static object ToDb(object v, bool toText = false)
        {
            if (v == null) return DBNull.Value;
            if (toText && v is double) return ((double)v).ToString("R", CultureInfo.InvariantCulture);
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            if (v is bool) return (bool)v ? 1 : 0;
            return v;
        }
    }
}
