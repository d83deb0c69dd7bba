// Stands in for Microsoft.Office.Interop.Excel (the Excel host program driven by automation): opening a workbook,
// selecting ranges and formatting, naming, protecting and saving it, done for real on the file with ClosedXML.
// Nothing is shown on screen: Visible is only remembered.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlDirection { xlDown = -4121, xlToLeft = -4159, xlToRight = -4161, xlUp = -4162 }

    /// <summary>The host's self reference (Application.Application), kept in a base class as the type library does.</summary>
    public abstract class _Application
    {
        public Application Application { get { return (Application)this; } }
    }

    /// <summary>The Excel host: open workbooks, the active sheet and window, and the current selection.</summary>
    [ProgId("Excel.Application")]
    public class Application : _Application
    {
        public Application() { Workbooks = new Workbooks(this); ActiveWindow = new Window(this); DisplayAlerts = true; }

        public bool DisplayAlerts { get; set; }
        public bool Visible { get; set; }
        public Workbooks Workbooks { get; private set; }
        public Workbook ActiveWorkbook { get; internal set; }
        public Window ActiveWindow { get; private set; }
        public Range Selection { get; internal set; }

        public Worksheet ActiveSheet { get { return ActiveWorkbook == null ? null : ActiveWorkbook.ActiveSheet; } }

        private Worksheet Sheet
        {
            get
            {
                if (ActiveSheet == null) throw new COMException("No workbook is open.", unchecked((int)0x800A03EC));
                return ActiveSheet;
            }
        }

        public Range Cells { get { return Sheet.Cells; } }
        public Range Rows { get { return Sheet.Rows; } }
        public Range Columns { get { return Sheet.Columns; } }

        public Range Range(object Cell1, object Cell2 = null) { return Sheet.Range(Cell1, Cell2); }
    }

    public class Workbooks : IEnumerable
    {
        private readonly Application _app;
        internal readonly List<Workbook> List = new List<Workbook>();
        internal Workbooks(Application app) { _app = app; }

        public int Count { get { return List.Count; } }
        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }

        /// <summary>Opens the workbook file and makes it (and its active sheet) active.</summary>
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null, object Password = null)
        {
            string path = Filename;
            if (path != null && Path.DirectorySeparatorChar == '/') path = path.Replace('\\', '/');
            // UpdateLinks, ReadOnly, Format and Password are ignored here, while Excel applies
            // them, for example opening the file read-only when ReadOnly is true.
            var wb = new Workbook(_app, path, Xlsx.Load(path));
            List.Add(wb);
            _app.ActiveWorkbook = wb;
            // The selection always starts at A1 in this stub, while Excel restores the selection
            // saved with the sheet.
            _app.Selection = wb.ActiveSheet.Range("A1");
            return wb;
        }
    }

    public class Workbook
    {
        private readonly Application _app;
        internal readonly XLWorkbook Book;

        internal Workbook(Application app, string path, XLWorkbook book)
        {
            _app = app;
            FullName = path;
            Book = book;
            IXLWorksheet active = book.Worksheets.FirstOrDefault(w => w.TabActive) ?? book.Worksheets.First();
            ActiveSheet = new Worksheet(app, this, active);
        }

        public string FullName { get; private set; }
        public Worksheet ActiveSheet { get; internal set; }

        public void Save() { Xlsx.Save(Book, FullName); }
    }

    public class Worksheet
    {
        internal const int MaxRows = 1048576, MaxCols = 16384;
        internal readonly Application App;
        internal readonly Workbook Workbook;
        internal readonly IXLWorksheet Sheet;

        internal Worksheet(Application app, Workbook wb, IXLWorksheet sheet)
        {
            App = app; Workbook = wb; Sheet = sheet;
            Names = new Names(this);
        }

        public Names Names { get; private set; }

        public Range Cells { get { return new Range(this, 1, 1, MaxRows, MaxCols, RangeKind.Cells); } }
        public Range Rows { get { return new Range(this, 1, 1, MaxRows, MaxCols, RangeKind.Rows); } }
        public Range Columns { get { return new Range(this, 1, 1, MaxRows, MaxCols, RangeKind.Columns); } }

        /// <summary>A range from an address ("A1", "A1:F20", "1:1", "C:C"), or the block spanned by two ranges or addresses.</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            Range a = Cell1 as Range ?? Parse(Convert.ToString(Cell1));
            if (Cell2 == null || Cell2 is System.Reflection.Missing) return a;
            Range b = Cell2 as Range ?? Parse(Convert.ToString(Cell2));
            return new Range(this, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2), RangeKind.Cells);
        }

        /// <summary>Protects the sheet (no password here): locked cells can no longer be changed.</summary>
        public void Protect(object Password = null, object DrawingObjects = null, object Contents = null, object Scenarios = null,
                            object UserInterfaceOnly = null)
        {
            string pwd = Password as string;
            // Only Password is used here, while Excel also honours the other arguments; with
            // UserInterfaceOnly true, Excel still lets code change a protected sheet.
            if (string.IsNullOrEmpty(pwd)) Sheet.Protect(); else Sheet.Protect(pwd);
        }

        internal Range Parse(string address)
        {
            string a = address.Replace("$", "").Trim().ToUpperInvariant();
            int bang = a.LastIndexOf('!');
            // Any sheet part before '!' is dropped, so the address always falls on this sheet, and
            // a defined name is not looked up; Excel resolves both.
            if (bang >= 0) a = a.Substring(bang + 1);
            string[] parts = a.Split(':');
            string p1 = parts[0], p2 = parts.Length > 1 ? parts[1] : parts[0];
            if (p1.All(char.IsDigit) && p2.All(char.IsDigit))
                return new Range(this, int.Parse(p1), 1, int.Parse(p2), MaxCols, RangeKind.Cells);
            if (p1.All(char.IsLetter) && p2.All(char.IsLetter))
                return new Range(this, 1, ColumnNumber(p1), MaxRows, ColumnNumber(p2), RangeKind.Cells);
            int r1, c1, r2, c2;
            CellRef(p1, out r1, out c1);
            CellRef(p2, out r2, out c2);
            return new Range(this, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2), RangeKind.Cells);
        }

        private static void CellRef(string s, out int row, out int col)
        {
            int i = 0;
            while (i < s.Length && char.IsLetter(s[i])) i++;
            if (i == 0 || i == s.Length) throw new COMException("Not a cell reference: " + s, unchecked((int)0x800A03EC));
            col = ColumnNumber(s.Substring(0, i));
            row = int.Parse(s.Substring(i), CultureInfo.InvariantCulture);
        }

        private static int ColumnNumber(string letters)
        {
            int n = 0;
            foreach (char ch in letters) n = n * 26 + (ch - 'A' + 1);
            return n;
        }

        internal static string ColumnLetters(int col)
        {
            string s = "";
            while (col > 0) { int m = (col - 1) % 26; s = (char)('A' + m) + s; col = (col - 1) / 26; }
            return s;
        }

        internal int LastUsedRow { get { var r = Sheet.LastRowUsed(); return r == null ? 0 : r.RowNumber(); } }
        internal int LastUsedCol { get { var c = Sheet.LastColumnUsed(); return c == null ? 0 : c.ColumnNumber(); } }

        internal bool Filled(int row, int col)
        {
            if (row > LastUsedRow || col > LastUsedCol) return false;
            return !Sheet.Cell(row, col).IsEmpty();
        }
    }

    /// <summary>The window of the active sheet: split position and frozen panes.</summary>
    public class Window
    {
        private readonly Application _app;
        private bool _freeze;
        internal Window(Application app) { _app = app; }

        /// <summary>
        /// Setting SplitRow or SplitColumn only stores the number here, while Excel splits the
        /// window at once.
        /// </summary>
        public int SplitRow { get; set; }
        public int SplitColumn { get; set; }

        /// <summary>Freezes the rows above SplitRow and the columns left of SplitColumn.</summary>
        public bool FreezePanes
        {
            get { return _freeze; }
            set
            {
                _freeze = value;
                Worksheet ws = _app.ActiveSheet;
                if (ws == null) return;
                if (value) ws.Sheet.SheetView.Freeze(SplitRow, SplitColumn);
                else { ws.Sheet.SheetView.FreezeRows(0); ws.Sheet.SheetView.FreezeColumns(0); }
            }
        }
    }

    public class Names
    {
        private readonly Worksheet _sheet;
        internal Names(Worksheet sheet) { _sheet = sheet; }

        /// <summary>Defines a workbook name for a range (given as a Range or an address).</summary>
        public Name Add(object Name = null, object RefersTo = null, object Visible = null, object MacroType = null, object ShortcutKey = null,
                        object Category = null, object NameLocal = null, object RefersToLocal = null, object CategoryLocal = null,
                        object RefersToR1C1 = null, object RefersToR1C1Local = null)
        {
            string name = Convert.ToString(Name ?? NameLocal);
            object target = RefersTo ?? RefersToLocal ?? RefersToR1C1 ?? RefersToR1C1Local;
            Range r = target as Range ?? _sheet.Range(Convert.ToString(target).TrimStart('='));
            XLWorkbook book = _sheet.Workbook.Book;
            IXLDefinedName old;
            if (book.DefinedNames.TryGetValue(name, out old)) book.DefinedNames.Delete(name);
            book.DefinedNames.Add(name, r.XL);
            return new Name(name, r);
        }
    }

    public class Name
    {
        internal Name(string name, Range range) { NameLocal = name; RefersToRange = range; }
        public string NameLocal { get; private set; }
        public Range RefersToRange { get; private set; }
    }

    internal enum RangeKind { Cells, Rows, Columns }

    /// <summary>A block of cells of a sheet (rows and columns from 1).</summary>
    public class Range
    {
        private readonly Worksheet _ws;
        private readonly RangeKind _kind;
        internal readonly int R1, C1, R2, C2;

        internal Range(Worksheet ws, int r1, int c1, int r2, int c2, RangeKind kind)
        {
            _ws = ws; R1 = r1; C1 = c1; R2 = r2; C2 = c2; _kind = kind;
        }

        internal IXLRange XL { get { return _ws.Sheet.Range(R1, C1, R2, C2); } }

        /// <summary>Rows("1:1"), Columns("C:C"), Cells("A1"), or a row/column number of Rows/Columns.</summary>
        public Range this[object index]
        {
            get
            {
                if (index is string) return _ws.Parse((string)index);
                int n = Convert.ToInt32(index);
                if (_kind == RangeKind.Rows) return new Range(_ws, R1 + n - 1, C1, R1 + n - 1, C2, RangeKind.Cells);
                if (_kind == RangeKind.Columns) return new Range(_ws, R1, C1 + n - 1, R2, C1 + n - 1, RangeKind.Cells);
                int width = C2 - C1 + 1;
                return new Range(_ws, R1 + (n - 1) / width, C1 + (n - 1) % width, R1 + (n - 1) / width, C1 + (n - 1) % width, RangeKind.Cells);
            }
        }

        public object Select() { _ws.App.Selection = this; return true; }

        public Range EntireColumn { get { return new Range(_ws, 1, C1, Worksheet.MaxRows, C2, RangeKind.Columns); } }
        public Range EntireRow { get { return new Range(_ws, R1, 1, R2, Worksheet.MaxCols, RangeKind.Rows); } }

        /// <summary>"$A$1" or "$A$1:$F$20".</summary>
        public string AddressLocal
        {
            get
            {
                string a = "$" + Worksheet.ColumnLetters(C1) + "$" + R1;
                if (R1 == R2 && C1 == C2) return a;
                return a + ":$" + Worksheet.ColumnLetters(C2) + "$" + R2;
            }
        }

        /// <summary>The range moved by the given rows and columns.</summary>
        public Range Offset(object RowOffset = null, object ColumnOffset = null)
        {
            int dr = RowOffset == null || RowOffset is System.Reflection.Missing ? 0 : Convert.ToInt32(RowOffset);
            int dc = ColumnOffset == null || ColumnOffset is System.Reflection.Missing ? 0 : Convert.ToInt32(ColumnOffset);
            // There is no bounds check here, while Excel raises an error when the moved range
            // would leave the sheet.
            return new Range(_ws, R1 + dr, C1 + dc, R2 + dr, C2 + dc, RangeKind.Cells);
        }

        /// <summary>Ctrl+arrow from the top left cell: to the edge of the filled block, or to the next filled cell,
        /// or to the edge of the sheet.</summary>
        public Range End(object Direction)
        {
            int d = Convert.ToInt32(Direction);
            int dr = 0, dc = 0;
            switch ((XlDirection)d)
            {
                case XlDirection.xlDown: dr = 1; break;
                case XlDirection.xlUp: dr = -1; break;
                case XlDirection.xlToRight: dc = 1; break;
                case XlDirection.xlToLeft: dc = -1; break;
                default: throw new COMException("Not a direction: " + d, unchecked((int)0x800A03EC));
            }
            int r = R1, c = C1;
            Func<int, int, bool> inside = (rr, cc) => rr >= 1 && cc >= 1 && rr <= Worksheet.MaxRows && cc <= Worksheet.MaxCols;
            if (!inside(r + dr, c + dc)) return Cell(r, c);
            if (_ws.Filled(r, c) && _ws.Filled(r + dr, c + dc))
            {
                while (inside(r + dr, c + dc) && _ws.Filled(r + dr, c + dc)) { r += dr; c += dc; }
                return Cell(r, c);
            }
            int lastRow = _ws.LastUsedRow, lastCol = _ws.LastUsedCol;
            r += dr; c += dc;
            while (inside(r, c) && !_ws.Filled(r, c))
            {
                // past the last used cell in this direction there is nothing more: go to the sheet's edge
                if ((dr > 0 && r > lastRow) || (dc > 0 && c > lastCol))
                    return Cell(dr > 0 ? Worksheet.MaxRows : r, dc > 0 ? Worksheet.MaxCols : c);
                r += dr; c += dc;
            }
            if (!inside(r, c)) { r -= dr; c -= dc; }
            return Cell(r, c);
        }

        private Range Cell(int r, int c) { return new Range(_ws, r, c, r, c, RangeKind.Cells); }

        /// <summary>Width of the range's columns in characters.</summary>
        public double ColumnWidth
        {
            // This gives the first column's width even when the widths differ, while Excel returns
            // null for mixed widths.
            get { return _ws.Sheet.Column(C1).Width; }
            // When the range runs to the last column of the sheet, only columns up to the last
            // used one are set here, while Excel sets every column.
            set { _ws.Sheet.Columns(C1, UsedColLimit(C2)).Width = value; }
        }

        private int UsedColLimit(int c2) { return c2 == Worksheet.MaxCols ? Math.Max(C1, _ws.LastUsedCol) : c2; }
        private int UsedRowLimit(int r2) { return r2 == Worksheet.MaxRows ? Math.Max(R1, _ws.LastUsedRow) : r2; }

        /// <summary>Fits the widths of the range's columns (within the used part of the sheet) to their contents.</summary>
        public object AutoFit()
        {
            // This always fits column widths, even for a Rows range, where Excel fits row heights.
            int last = UsedColLimit(C2);
            if (last >= C1) _ws.Sheet.Columns(C1, last).AdjustToContents();
            return true;
        }

        /// <summary>Whether the cells stay locked when the sheet is protected.</summary>
        public bool Locked
        {
            get { return XL.Style.Protection.Locked; }
            set
            {
                // Below the used rows the cells have no content: the whole column part is set through its style.
                if (R2 == Worksheet.MaxRows)
                    for (int c = C1; c <= UsedColLimit(C2); c++)
                    {
                        // When the range runs to the last column of the sheet, only columns up to
                        // the last used one change here, while Excel locks or unlocks them all.
                        var above = new List<bool>();
                        for (int r = 1; r < R1; r++) above.Add(_ws.Sheet.Cell(r, c).Style.Protection.Locked);
                        _ws.Sheet.Column(c).Style.Protection.Locked = value;
                        for (int r = 1; r < R1; r++) _ws.Sheet.Cell(r, c).Style.Protection.Locked = above[r - 1];
                    }
                else XL.Style.Protection.Locked = value;
            }
        }

        /// <summary>The "simple" table format on the block around the range: a bold heading row between two rules
        /// and a rule under the last row; Width fits the columns.</summary>
        public object AutoFormat(object Format = null, object Number = null, object Font = null, object Alignment = null,
                                 object Border = null, object Pattern = null, object Width = null)
        {
            // Format, Number, Alignment and Pattern are ignored, so one fixed style is applied
            // whatever format is asked for, while Excel applies the chosen autoformat.
            int lastRow = _ws.LastUsedRow, lastCol = _ws.LastUsedCol;
            if (lastRow == 0) return true;
            int r1 = R1, c1 = C1, r2 = Math.Min(UsedRowLimit(R2), lastRow), c2 = Math.Min(UsedColLimit(C2), lastCol);
            if (R1 == R2 || r2 <= r1) { r1 = 1; r2 = lastRow; }
            if (c2 < c1) { c1 = 1; c2 = lastCol; }
            IXLRange block = _ws.Sheet.Range(r1, c1, r2, c2);
            IXLRange head = _ws.Sheet.Range(r1, c1, r1, c2);
            if (!IsFalse(Font)) head.Style.Font.Bold = true;
            if (!IsFalse(Border))
            {
                head.Style.Border.TopBorder = XLBorderStyleValues.Thin;
                head.Style.Border.BottomBorder = XLBorderStyleValues.Thin;
                _ws.Sheet.Range(r2, c1, r2, c2).Style.Border.BottomBorder = XLBorderStyleValues.Thin;
            }
            if (!IsFalse(Width)) _ws.Sheet.Columns(c1, c2).AdjustToContents();
            return true;
        }

        private static bool IsFalse(object o) { return o is bool && !(bool)o; }
    }
}
