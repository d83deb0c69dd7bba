// Stands in for the ComponentOne FlexGrid (C1.Win.C1FlexGrid.Classic.C1FlexGridClassic): the cell model and the
// members the program calls. Painting, mouse, keyboard and the cell editor are in C1FlexGridClassic.View.cs.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid.Classic
{
    public partial class C1FlexGridClassic : Control, ISupportInitialize
    {
        internal sealed class CellData
        {
            public object Value;
            public object Data;
            public Color Back = Color.Empty;
            public Color Fore = Color.Empty;
            public CellStyle Style;
            public CellCheckedSettings Checked;
            public bool? Bold;
            public AlignmentSettings? Align;
        }

        internal sealed class RowInfo
        {
            public List<CellData> Cells = new List<CellData>();
            public bool Hidden, Merge, IsSubtotal, Selected, Collapsed;
            public object Data;
            public int Height = -1, Level;
        }

        internal sealed class ColInfo
        {
            public int Width = -1;
            public bool Hidden, Merge;
            public Type DataType;
            public string Format = "";
            public AlignmentSettings? Align;
            public object Data;
        }

        private readonly List<RowInfo> _rows = new List<RowInfo>();
        private readonly List<ColInfo> _cols = new List<ColInfo>();
        private int _fixedRows = 1, _fixedCols = 1;
        private int _row = -1, _col = -1, _rowSel = -1, _colSel = -1;
        private int _defaultColWidth = 75;
        private bool _initializing;
        private RedrawSettings _redraw = RedrawSettings.flexRDDirect;
        private AllowMergingEnum _merge = AllowMergingEnum.None;
        private SortSettings _sort;
        private bool _hasCollapsed;

        public C1FlexGridClassic()
        {
            Styles = new CellStyleCollection();
            MergedRanges = new CellRangeCollection(Repaint);
            TextMatrix = new RowColIndexer<string>(get_TextMatrix, set_TextMatrix);
            Cell = new CellIndexer(this);
            ColWidth = new IndexIndexer<int>(get_ColWidth, set_ColWidth);
            ColHidden = new IndexIndexer<bool>(get_ColHidden, set_ColHidden);
            RowHidden = new IndexIndexer<bool>(get_RowHidden, set_RowHidden);
            RowData = new IndexIndexer<object>(get_RowData, set_RowData);
            ColData = new IndexIndexer<object>(get_ColData, set_ColData);
            ColDataType = new IndexIndexer<Type>(get_ColDataType, set_ColDataType);
            ColFormat = new IndexIndexer<string>(get_ColFormat, set_ColFormat);
            ColAlignment = new IndexIndexer<AlignmentSettings>(get_ColAlignment, set_ColAlignment);
            MergeCol = new IndexIndexer<bool>(get_MergeCol, set_MergeCol);
            MergeRow = new IndexIndexer<bool>(get_MergeRow, set_MergeRow);
            IsSelected = new IndexIndexer<bool>(get_IsSelected, set_IsSelected);
            IsSubtotal = new IndexIndexer<bool>(get_IsSubtotal, set_IsSubtotal);
            RowOutlineLevel = new IndexIndexer<int>(get_RowOutlineLevel, set_RowOutlineLevel);
            SetRowsCols(50, 10);
            _row = _rowSel = 1; _col = _colSel = 1;
            InitView();
        }

        // ---------------------------------------------------------------- ISupportInitialize
        public void BeginInit() { _initializing = true; }
        public void EndInit() { _initializing = false; Repaint(); }

        // ---------------------------------------------------------------- structure
        private void SetRowsCols(int rows, int cols)
        {
            rows = Math.Max(0, rows);
            cols = Math.Max(0, cols);
            while (_cols.Count < cols) _cols.Add(new ColInfo());
            if (_cols.Count > cols) _cols.RemoveRange(cols, _cols.Count - cols);
            while (_rows.Count < rows) _rows.Add(new RowInfo());
            if (_rows.Count > rows) _rows.RemoveRange(rows, _rows.Count - rows);
            foreach (var ri in _rows) if (ri.Cells.Count > cols) ri.Cells.RemoveRange(cols, ri.Cells.Count - cols);
        }

        [DefaultValue(50)]
        public int Rows
        {
            get => _rows.Count;
            set { if (value == _rows.Count) return; EndEditing(true); SetRowsCols(value, _cols.Count); ClampCursor(); Repaint(); }
        }

        [DefaultValue(10)]
        public int Cols
        {
            get => _cols.Count;
            set { if (value == _cols.Count) return; EndEditing(true); SetRowsCols(_rows.Count, value); ClampCursor(); Repaint(); }
        }

        [DefaultValue(1)]
        public int FixedRows { get => _fixedRows; set { _fixedRows = Math.Max(0, value); if (_rows.Count < _fixedRows) Rows = _fixedRows; ClampCursor(); Repaint(); } }

        [DefaultValue(1)]
        public int FixedCols { get => _fixedCols; set { _fixedCols = Math.Max(0, value); if (_cols.Count < _fixedCols) Cols = _fixedCols; ClampCursor(); Repaint(); } }

        /// <summary>Designer column layout: "cols,fixedCols,...,defaultWidth,Columns:..." (first, second and sixth fields read).</summary>
        [Browsable(false)]
        public string ColumnInfo
        {
            get => $"{Cols},{FixedCols},0,0,0,{_defaultColWidth},Columns:";
            set
            {
                if (string.IsNullOrEmpty(value)) return;
                var head = value.Split(new[] { "Columns:" }, StringSplitOptions.None)[0].Split(',');
                if (head.Length > 0 && int.TryParse(head[0], out var n)) Cols = n;
                if (head.Length > 1 && int.TryParse(head[1], out var f)) FixedCols = f;
                if (head.Length > 5 && int.TryParse(head[5], out var w) && w > 0) _defaultColWidth = w;
                Repaint();
            }
        }

        /// <summary>Designer style description; kept as given (the styles themselves are built by code).</summary>
        [Browsable(false)]
        public string StyleInfo { get; set; }

        private bool ValidRow(int r) => r >= 0 && r < _rows.Count;
        private bool ValidCol(int c) => c >= 0 && c < _cols.Count;
        private void CheckCell(int r, int c)
        {
            if (!ValidRow(r)) throw new ArgumentOutOfRangeException("row", "Invalid row index " + r);
            if (!ValidCol(c)) throw new ArgumentOutOfRangeException("col", "Invalid column index " + c);
        }

        internal CellData Cd(int r, int c, bool create)
        {
            CheckCell(r, c);
            var cells = _rows[r].Cells;
            if (c >= cells.Count)
            {
                if (!create) return null;
                while (cells.Count <= c) cells.Add(null);
            }
            var cd = cells[c];
            if (cd == null && create) cells[c] = cd = new CellData();
            return cd;
        }

        // ---------------------------------------------------------------- cell contents
        public event RowColEventHandler CellChanged;

        /// <summary>Raw value of a cell (default property: grid(r, c)).</summary>
        public object this[int row, int col]
        {
            get => Cd(row, col, false)?.Value;
            set => SetValue(row, col, value, true);
        }

        public RowColIndexer<string> TextMatrix { get; }

        public string get_TextMatrix(int row, int col) => ValueToText(Cd(row, col, false)?.Value);
        public void set_TextMatrix(int row, int col, string value) => SetValue(row, col, value ?? "", true);

        /// <summary>The text of the current cell (Row, Col), as the grid's Text gives it.</summary>
        [Browsable(false)]
        public override string Text
        {
            get => ValidRow(_row) && ValidCol(_col) ? get_TextMatrix(_row, _col) : "";
            // Setting Text here only changes the control's own Text and leaves the current cell
            // unchanged in this stub, unlike the real grid, where setting Text writes the contents
            // of the current cell.
            set => base.Text = value;
        }

        internal static string ValueToText(object v)
        {
            if (v == null || v is DBNull) return "";
            if (v is bool b) return b ? "True" : "False";
            return Convert.ToString(v, CultureInfo.CurrentCulture) ?? "";
        }

        internal static double ToDouble(object v)
        {
            if (v == null || v is DBNull) return 0;
            if (v is bool b) return b ? -1 : 0;
            if (v is IConvertible && !(v is string) && !(v is DateTime)) { try { return Convert.ToDouble(v, CultureInfo.CurrentCulture); } catch { return 0; } }
            var s = ValueToText(v).Trim();
            if (s.EndsWith("%") && double.TryParse(s.TrimEnd('%'), NumberStyles.Any, CultureInfo.CurrentCulture, out var p)) return p / 100;
            if (double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return d;
            if (double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return d;
            if (DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out var dt)) return dt.ToOADate();
            return 0;
        }

        private object Coerce(int col, object value)
        {
            var t = _cols[col].DataType;
            if (t == typeof(bool) && value != null && !(value is bool) && !(value is DBNull))
            {
                var s = ValueToText(value).Trim();
                if (bool.TryParse(s, out var b)) return b;
                if (double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return d != 0;
                if (s.Length == 0) return false;
            }
            return value;
        }

        /// <summary>Stores a value; raises CellChanged only when the stored value really changes.</summary>
        internal void SetValue(int row, int col, object value, bool raise)
        {
            CheckCell(row, col);
            value = Coerce(col, value);
            var cd = Cd(row, col, value != null);
            if (cd == null) return;
            var old = cd.Value;
            if (Equals(old, value)) return;
            cd.Value = value;
            RepaintCell();
            if (raise)
                CellChanged?.Invoke(this, new RowColEventArgs(row, col));
        }

        public CellIndexer Cell { get; }

        public object get_Cell(CellPropertySettings setting, int row, int col)
        {
            CheckCell(row, col);
            var cd = Cd(row, col, false);
            switch (setting)
            {
                case CellPropertySettings.flexcpText: return get_TextMatrix(row, col);
                case CellPropertySettings.flexcpTextDisplay: return DisplayText(row, col);
                case CellPropertySettings.flexcpValue: return ToDouble(cd?.Value);
                case CellPropertySettings.flexcpData: return cd?.Data;
                case CellPropertySettings.flexcpBackColor: return GetBackColor(row, col);
                case CellPropertySettings.flexcpForeColor: return GetForeColor(row, col);
                case CellPropertySettings.flexcpChecked: return GetChecked(row, col);
                case CellPropertySettings.flexcpFontBold: return GetFont(row, col).Bold;
                case CellPropertySettings.flexcpFont: return GetFont(row, col);
                case CellPropertySettings.flexcpAlignment: return GetAlignment(row, col);
                // Any setting not listed above gives null in this stub, unlike the real grid,
                // which returns that property of the cell (for example its position or size).
                default: return null;
            }
        }

        public object get_Cell(CellPropertySettings setting, int row1, int col1, int row2, int col2)
        {
            if (setting == CellPropertySettings.flexcpText || setting == CellPropertySettings.flexcpTextDisplay)
                return RangeText(row1, col1, row2, col2);
            return get_Cell(setting, Math.Min(row1, row2), Math.Min(col1, col2));
        }

        public void set_Cell(CellPropertySettings setting, int row, int col, object value) => set_Cell(setting, row, col, row, col, value);

        /// <summary>Range write: a tab-separated text fills consecutive cells; any other value goes into every cell.</summary>
        public void set_Cell(CellPropertySettings setting, int row1, int col1, int row2, int col2, object value)
        {
            int ra = Math.Min(row1, row2), rb = Math.Max(row1, row2), ca = Math.Min(col1, col2), cb = Math.Max(col1, col2);
            if (setting == CellPropertySettings.flexcpText && value is string s && s.IndexOf('\t') >= 0)
            {
                var parts = s.Split('\t');
                int i = 0;
                for (int r = ra; r <= rb && i < parts.Length; r++)
                    for (int c = ca; c <= cb && i < parts.Length; c++) SetValue(r, c, parts[i++], true);
                return;
            }
            for (int r = ra; r <= rb; r++)
                for (int c = ca; c <= cb; c++) SetCellProperty(setting, r, c, value);
            Repaint();
        }

        /// <summary>
        /// Settings not listed below are silently ignored in this stub, unlike the real grid, which
        /// applies them to the cell.
        /// </summary>
        private void SetCellProperty(CellPropertySettings setting, int row, int col, object value)
        {
            switch (setting)
            {
                case CellPropertySettings.flexcpText:
                case CellPropertySettings.flexcpValue:
                    SetValue(row, col, value is string ? value : ValueToText(value), true); break;
                case CellPropertySettings.flexcpData: Cd(row, col, true).Data = value; break;
                case CellPropertySettings.flexcpBackColor: Cd(row, col, true).Back = value is Color bc ? bc : ToColor(value); break;
                case CellPropertySettings.flexcpForeColor: Cd(row, col, true).Fore = value is Color fc ? fc : ToColor(value); break;
                case CellPropertySettings.flexcpFontBold: Cd(row, col, true).Bold = value != null && Convert.ToBoolean(value); break;
                case CellPropertySettings.flexcpAlignment: Cd(row, col, true).Align = (AlignmentSettings)Convert.ToInt32(value); break;
                case CellPropertySettings.flexcpChecked:
                    var chk = (CellCheckedSettings)Convert.ToInt32(value);
                    if (_cols[col].DataType == typeof(bool)) SetValue(row, col, chk == CellCheckedSettings.flexChecked, true);
                    else Cd(row, col, true).Checked = chk;
                    break;
            }
        }

        private static Color ToColor(object v)
        {
            if (v == null) return Color.Empty;
            return ColorTranslator.FromOle(Convert.ToInt32(v));
        }

        internal CellCheckedSettings GetChecked(int row, int col)
        {
            var cd = Cd(row, col, false);
            if (_cols[col].DataType == typeof(bool))
                return cd?.Value is bool b && b ? CellCheckedSettings.flexChecked : CellCheckedSettings.flexUnchecked;
            return cd?.Checked ?? CellCheckedSettings.flexNoCheckbox;
        }

        public object get_RowData(int row) => ValidRow(row) ? _rows[row].Data : throw new ArgumentOutOfRangeException(nameof(row));
        public void set_RowData(int row, object value) { if (!ValidRow(row)) throw new ArgumentOutOfRangeException(nameof(row)); _rows[row].Data = value; }
        public IndexIndexer<object> RowData { get; }
        public object get_ColData(int col) => _cols[col].Data;
        public void set_ColData(int col, object value) => _cols[col].Data = value;
        public IndexIndexer<object> ColData { get; }

        /// <summary>Index of the first row whose RowData equals item, or -1.</summary>
        public int FindRow(object item) => FindRow(item, _fixedRows);
        public int FindRow(object item, int startRow)
        {
            for (int r = Math.Max(0, startRow); r < _rows.Count; r++)
                if (Equals(_rows[r].Data, item) || (_rows[r].Data != null && item != null && _rows[r].Data.Equals(item))) return r;
            return -1;
        }

        /// <summary>Adds a row (at the end, or at index) whose columns take the tab-separated fields of item.</summary>
        public void AddItem(string item) => AddItem(item, _rows.Count);
        public void AddItem(string item, int index)
        {
            EndEditing(true);
            if (index < 0 || index > _rows.Count) index = _rows.Count;
            var ri = new RowInfo();
            _rows.Insert(index, ri);
            if (!string.IsNullOrEmpty(item))
            {
                var parts = item.Split('\t');
                for (int c = 0; c < parts.Length && c < _cols.Count; c++)
                {
                    var v = Coerce(c, parts[c]);
                    if (v is string sv && sv.Length == 0 && _cols[c].DataType != typeof(bool)) continue;
                    Cd(index, c, true).Value = v;
                }
            }
            ClampCursor();
            Repaint();
        }

        public void RemoveItem(int row)
        {
            EndEditing(true);
            if (!ValidRow(row)) throw new ArgumentOutOfRangeException(nameof(row));
            _rows.RemoveAt(row);
            ClampCursor();
            Repaint();
        }
        public void RemoveItem() => RemoveItem(_rows.Count - 1);

        public void Clear() => Clear(ClearWhereSettings.flexClearEverywhere, ClearWhatSettings.flexClearEverything);
        public void Clear(ClearWhereSettings where) => Clear(where, ClearWhatSettings.flexClearEverything);
        public void Clear(ClearWhereSettings where, ClearWhatSettings what)
        {
            EndEditing(false);
            int ra = 0, rb = _rows.Count - 1, ca = 0, cb = _cols.Count - 1;
            if (where == ClearWhereSettings.flexClearScrollable) { ra = _fixedRows; ca = _fixedCols; }
            else if (where == ClearWhereSettings.flexClearSelection) GetSelection(out ra, out ca, out rb, out cb);
            for (int r = Math.Max(0, ra); r <= rb; r++)
                for (int c = Math.Max(0, ca); c <= cb; c++)
                {
                    var cd = Cd(r, c, false);
                    if (cd == null) continue;
                    if (what != ClearWhatSettings.flexClearFormatting) cd.Value = null;
                    if (what == ClearWhatSettings.flexClearEverything || what == ClearWhatSettings.flexClearData) cd.Data = null;
                    if (what == ClearWhatSettings.flexClearEverything || what == ClearWhatSettings.flexClearFormatting)
                    { cd.Back = cd.Fore = Color.Empty; cd.Style = null; cd.Bold = null; cd.Align = null; cd.Checked = CellCheckedSettings.flexNoCheckbox; }
                }
            Repaint();
        }

        /// <summary>The selection as text: tab between columns, CR between rows. Set spreads text from the selection's top-left cell.</summary>
        [Browsable(false)]
        public string Clip
        {
            get { GetSelection(out var r1, out var c1, out var r2, out var c2); return RangeText(r1, c1, r2, c2); }
            set
            {
                GetSelection(out var r1, out var c1, out _, out _);
                if (r1 < 0 || c1 < 0 || value == null) return;
                var lines = value.Replace("\r\n", "\r").Replace('\n', '\r').Split('\r');
                int n = lines.Length;
                if (n > 1 && lines[n - 1].Length == 0) n--;
                for (int i = 0; i < n && r1 + i < _rows.Count; i++)
                {
                    var f = lines[i].Split('\t');
                    for (int j = 0; j < f.Length && c1 + j < _cols.Count; j++) SetValue(r1 + i, c1 + j, f[j], true);
                }
                Repaint();
            }
        }

        private string RangeText(int row1, int col1, int row2, int col2)
        {
            var sb = new StringBuilder();
            int ra = Math.Min(row1, row2), rb = Math.Max(row1, row2), ca = Math.Min(col1, col2), cb = Math.Max(col1, col2);
            for (int r = ra; r <= rb; r++)
            {
                if (r > ra) sb.Append('\r');
                for (int c = ca; c <= cb; c++) { if (c > ca) sb.Append('\t'); sb.Append(get_TextMatrix(r, c)); }
            }
            return sb.ToString();
        }

        // ---------------------------------------------------------------- columns and rows
        public IndexIndexer<int> ColWidth { get; }
        public int get_ColWidth(int col) { var ci = _cols[col]; return ci.Width < 0 ? _defaultColWidth : ci.Width; }
        public void set_ColWidth(int col, int width) { _cols[col].Width = width; Repaint(); }
        public IndexIndexer<bool> ColHidden { get; }
        public bool get_ColHidden(int col) => _cols[col].Hidden;
        public void set_ColHidden(int col, bool hidden) { _cols[col].Hidden = hidden; Repaint(); }
        public IndexIndexer<bool> RowHidden { get; }
        public bool get_RowHidden(int row) => _rows[row].Hidden;
        public void set_RowHidden(int row, bool hidden) { _rows[row].Hidden = hidden; Repaint(); }
        internal int get_RowHeight(int row) => _rows[row].Height < 0 ? DefaultRowHeight : _rows[row].Height;
        public IndexIndexer<Type> ColDataType { get; }
        public Type get_ColDataType(int col) => _cols[col].DataType;
        public void set_ColDataType(int col, Type type)
        {
            _cols[col].DataType = type;
            if (type == typeof(bool))
                for (int r = _fixedRows; r < _rows.Count; r++) { var cd = Cd(r, col, false); if (cd?.Value != null) cd.Value = Coerce(col, cd.Value); }
            Repaint();
        }
        public IndexIndexer<string> ColFormat { get; }
        public string get_ColFormat(int col) => _cols[col].Format;
        public void set_ColFormat(int col, string format) { _cols[col].Format = format ?? ""; Repaint(); }
        public IndexIndexer<AlignmentSettings> ColAlignment { get; }
        public AlignmentSettings get_ColAlignment(int col) => _cols[col].Align ?? AlignmentSettings.flexAlignGeneralCenter;
        public void set_ColAlignment(int col, AlignmentSettings a) { _cols[col].Align = a; Repaint(); }

        // ---------------------------------------------------------------- styles and colours
        [Browsable(false)]
        public CellStyleCollection Styles { get; }

        public void SetCellStyle(int row, int col, CellStyle style) { Cd(row, col, true).Style = style; RepaintCell(); }
        public void SetCellStyle(int row, int col, string styleName) => SetCellStyle(row, col, Styles[styleName]);
        public CellStyle GetCellStyle(int row, int col) => Cd(row, col, false)?.Style;
        public CellRange GetCellRange(int row, int col) => new CellRange(this, row, col, row, col);
        public CellRange GetCellRange(int row1, int col1, int row2, int col2) => new CellRange(this, row1, col1, row2, col2);

        private bool IsFixed(int row, int col) => row < _fixedRows || col < _fixedCols;

        /// <summary>Effective back colour: per-cell override, then the cell's style, then the Normal/Fixed style. The stored Color is returned as is.</summary>
        internal Color GetBackColor(int row, int col)
        {
            var cd = Cd(row, col, false);
            if (cd != null && !cd.Back.IsEmpty) return cd.Back;
            if (cd?.Style != null && !cd.Style.BackColor.IsEmpty) return cd.Style.BackColor;
            return IsFixed(row, col) ? Styles.Fixed.BackColor : Styles.Normal.BackColor;
        }

        internal Color GetForeColor(int row, int col)
        {
            var cd = Cd(row, col, false);
            if (cd != null && !cd.Fore.IsEmpty) return cd.Fore;
            if (cd?.Style != null && !cd.Style.ForeColor.IsEmpty) return cd.Style.ForeColor;
            var c = IsFixed(row, col) ? Styles.Fixed.ForeColor : Styles.Normal.ForeColor;
            return c.IsEmpty ? ForeColor : c;
        }

        internal Font GetFont(int row, int col)
        {
            var cd = Cd(row, col, false);
            Font f = cd?.Style != null && cd.Style.HasFont ? cd.Style.Font : (Styles.Normal.HasFont ? Styles.Normal.Font : Font);
            if (cd?.Bold != null && cd.Bold.Value != f.Bold) f = GetBoldVariant(f, cd.Bold.Value);
            return f;
        }

        private readonly Dictionary<Tuple<Font, bool>, Font> _boldCache = new Dictionary<Tuple<Font, bool>, Font>();
        private Font GetBoldVariant(Font f, bool bold)
        {
            var key = Tuple.Create(f, bold);
            if (!_boldCache.TryGetValue(key, out var v))
                _boldCache[key] = v = new Font(f, bold ? f.Style | FontStyle.Bold : f.Style & ~FontStyle.Bold);
            return v;
        }

        internal AlignmentSettings GetAlignment(int row, int col)
        {
            var cd = Cd(row, col, false);
            if (cd?.Align != null) return cd.Align.Value;
            if (cd?.Style != null && cd.Style.HasAlign) return (AlignmentSettings)(int)cd.Style.TextAlign;
            return _cols[col].Align ?? AlignmentSettings.flexAlignGeneralCenter;
        }

        [DefaultValue(FillStyleSettings.flexFillSingle)]
        public FillStyleSettings FillStyle { get; set; }

        /// <summary>Back colour of the current cell; set paints the current cell, or the whole selection under flexFillRepeat.</summary>
        [Browsable(false)]
        public Color CellBackColor
        {
            get => _row >= 0 && _col >= 0 ? GetBackColor(_row, _col) : Styles.Normal.BackColor;
            set
            {
                if (_row < 0 || _col < 0) return;
                if (FillStyle == FillStyleSettings.flexFillRepeat)
                {
                    GetSelection(out var r1, out var c1, out var r2, out var c2);
                    for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) Cd(r, c, true).Back = value;
                }
                else Cd(_row, _col, true).Back = value;
                Repaint();
            }
        }

        // ---------------------------------------------------------------- cursor and selection
        public event EventHandler RowColChange;
        public event EventHandler EnterCell;

        [Browsable(false)]
        public int Row { get => _row; set => MoveTo(value, _col, value, _col); }
        [Browsable(false)]
        public int Col { get => _col; set => MoveTo(_row, value, _row, value); }

        public void Select(int row, int col) => Select(row, col, row, col, true);
        public void Select(int row, int col, bool show) => Select(row, col, row, col, show);
        public void Select(int row1, int col1, int row2, int col2) => Select(row1, col1, row2, col2, true);
        public void Select(int row1, int col1, int row2, int col2, bool show)
        {
            MoveTo(row1, col1, row2, col2);
            if (show) ShowCell(row1, col1);
        }

        /// <summary>Moves the cursor and selection; raises RowColChange and EnterCell when the cursor cell changes (also from code).</summary>
        private void MoveTo(int row, int col, int rowSel, int colSel)
        {
            if (row >= _rows.Count || col >= _cols.Count) throw new ArgumentOutOfRangeException(row >= _rows.Count ? "row" : "col");
            EndEditing(true);
            bool changed = row != _row || col != _col;
            _row = row; _col = col;
            _rowSel = Math.Min(rowSel, _rows.Count - 1);
            _colSel = Math.Min(colSel, _cols.Count - 1);
            Repaint();
            if (changed && row >= 0 && col >= 0) // clearing the cursor (no scrollable row left) is not a move to a cell
            {
                RowColChange?.Invoke(this, EventArgs.Empty);
                if (_row == row && _col == col) EnterCell?.Invoke(this, EventArgs.Empty);
            }
        }

        private void ClampCursor()
        {
            int r = _row, c = _col;
            if (r >= _rows.Count) r = _rows.Count > _fixedRows ? _rows.Count - 1 : -1;
            else if (r < 0 && _rows.Count > _fixedRows) r = _fixedRows; // rows added to a grid without a cursor: it goes to the first scrollable row
            if (c >= _cols.Count) c = _cols.Count > _fixedCols ? _cols.Count - 1 : -1;
            if (r == _row && c == _col) { _rowSel = Math.Min(_rowSel, _rows.Count - 1); _colSel = Math.Min(_colSel, _cols.Count - 1); return; }
            MoveTo(r, c, r, c);
        }

        /// <summary>Normalised selection (top, left, bottom, right).</summary>
        public void GetSelection(out int row1, out int col1, out int row2, out int col2)
        {
            row1 = Math.Min(_row, _rowSel); row2 = Math.Max(_row, _rowSel);
            col1 = Math.Min(_col, _colSel); col2 = Math.Max(_col, _colSel);
            if (SelectionMode == SelModeSettings.flexSelectionByRow && _cols.Count > 0) { col1 = _fixedCols; col2 = _cols.Count - 1; }
        }

        [Browsable(false)]
        public CellRange Selection { get { GetSelection(out var r1, out var c1, out var r2, out var c2); return new CellRange(this, r1, c1, r2, c2); } }

        public IndexIndexer<bool> IsSelected { get; }
        public bool get_IsSelected(int row)
        {
            if (_rows[row].Selected) return true;
            GetSelection(out var r1, out _, out var r2, out _);
            return row >= r1 && row <= r2 && r1 >= 0;
        }
        public void set_IsSelected(int row, bool value) { _rows[row].Selected = value; Repaint(); }

        [DefaultValue(SelModeSettings.flexSelectionFree)]
        public SelModeSettings SelectionMode { get; set; }
        [DefaultValue(true)]
        public bool AllowBigSelection { get; set; } = true;
        [DefaultValue(true)]
        public bool AllowSelection { get; set; } = true;
        [DefaultValue(KeyActionEnum.MoveDown)]
        public KeyActionEnum KeyActionEnter { get; set; } = KeyActionEnum.MoveDown;
        [DefaultValue(KeyActionEnum.None)]
        public KeyActionEnum KeyActionTab { get; set; } = KeyActionEnum.None;

        // ---------------------------------------------------------------- merging
        [DefaultValue(MergeSettings.flexMergeNever)]
        public MergeSettings MergeCells
        {
            get
            {
                switch (_merge)
                {
                    case AllowMergingEnum.Free: return MergeSettings.flexMergeFree;
                    case AllowMergingEnum.RestrictRows: return MergeSettings.flexMergeRestrictRows;
                    case AllowMergingEnum.RestrictCols: return MergeSettings.flexMergeRestrictColumns;
                    case AllowMergingEnum.RestrictAll: return MergeSettings.flexMergeRestrictAll;
                    case AllowMergingEnum.FixedOnly: return MergeSettings.flexMergeFixedOnly;
                    case AllowMergingEnum.Spill: return MergeSettings.flexMergeSpill;
                    default: return MergeSettings.flexMergeNever;
                }
            }
            set
            {
                switch (value)
                {
                    case MergeSettings.flexMergeFree: _merge = AllowMergingEnum.Free; break;
                    case MergeSettings.flexMergeRestrictRows: _merge = AllowMergingEnum.RestrictRows; break;
                    case MergeSettings.flexMergeRestrictColumns: _merge = AllowMergingEnum.RestrictCols; break;
                    case MergeSettings.flexMergeRestrictAll: _merge = AllowMergingEnum.RestrictAll; break;
                    case MergeSettings.flexMergeFixedOnly: _merge = AllowMergingEnum.FixedOnly; break;
                    case MergeSettings.flexMergeSpill: _merge = AllowMergingEnum.Spill; break;
                    default: _merge = AllowMergingEnum.None; break;
                }
                Repaint();
            }
        }

        [DefaultValue(AllowMergingEnum.None)]
        public AllowMergingEnum AllowMerging { get => _merge; set { _merge = value; Repaint(); } }
        [Browsable(false)]
        public CellRangeCollection MergedRanges { get; }
        public IndexIndexer<bool> MergeCol { get; }
        public bool get_MergeCol(int col) => _cols[col].Merge;
        public void set_MergeCol(int col, bool value) { _cols[col].Merge = value; Repaint(); }
        public IndexIndexer<bool> MergeRow { get; }
        public bool get_MergeRow(int row) => _rows[row].Merge;
        public void set_MergeRow(int row, bool value) { _rows[row].Merge = value; Repaint(); }

        private bool SameText(int r1, int c1, int r2, int c2)
        {
            var a = get_TextMatrix(r1, c1);
            return a.Length > 0 && a == get_TextMatrix(r2, c2);
        }

        /// <summary>The merged block that contains (row, col); the cell itself when it is not merged.</summary>
        public void GetMergedRange(int row, int col, out int row1, out int col1, out int row2, out int col2)
        {
            row1 = row2 = row; col1 = col2 = col;
            if (!ValidRow(row) || !ValidCol(col)) return;
            if (_merge == AllowMergingEnum.Custom)
            {
                var cr = MergedRanges.Find(row, col);
                if (cr != null) { row1 = cr.TopRow; row2 = cr.BottomRow; col1 = cr.LeftCol; col2 = cr.RightCol; }
                return;
            }
            if (_merge == AllowMergingEnum.None || _merge == AllowMergingEnum.Spill) return;
            if (_merge == AllowMergingEnum.FixedOnly && !IsFixed(row, col)) return;
            if (_rows[row].Merge)
            {
                while (col1 > 0 && SameText(row, col, row, col1 - 1)) col1--;
                while (col2 < _cols.Count - 1 && SameText(row, col, row, col2 + 1)) col2++;
                if (col1 != col2) return;
            }
            if (_cols[col].Merge)
            {
                while (row1 > 0 && SameText(row, col, row1 - 1, col) && RowsAgreeLeft(row, row1 - 1, col)) row1--;
                while (row2 < _rows.Count - 1 && SameText(row, col, row2 + 1, col) && RowsAgreeLeft(row, row2 + 1, col)) row2++;
            }
        }

        // Under the restricting merge modes a vertical merge stops where the columns to the left differ.
        private bool RowsAgreeLeft(int row, int otherRow, int col)
        {
            if (_merge != AllowMergingEnum.RestrictRows && _merge != AllowMergingEnum.RestrictAll) return true;
            for (int c = 0; c < col; c++) if (get_TextMatrix(otherRow, c) != get_TextMatrix(row, c)) return false;
            return true;
        }

        // ---------------------------------------------------------------- outline
        [DefaultValue(OutlineBarSettings.flexOutlineBarNone)]
        public OutlineBarSettings OutlineBar { get; set; }
        [DefaultValue(-1)]
        public int OutlineCol { get; set; } = -1;
        [DefaultValue(SubtotalPositionEnum.BelowData)]
        public SubtotalPositionEnum SubtotalPosition { get; set; } = SubtotalPositionEnum.BelowData;
        public IndexIndexer<bool> IsSubtotal { get; }
        public bool get_IsSubtotal(int row) => _rows[row].IsSubtotal;
        public void set_IsSubtotal(int row, bool value) { _rows[row].IsSubtotal = value; Repaint(); }
        public IndexIndexer<int> RowOutlineLevel { get; }
        public int get_RowOutlineLevel(int row) => _rows[row].Level;
        public void set_RowOutlineLevel(int row, int level) { _rows[row].Level = level; Repaint(); }

        /// <summary>Shows nodes up to level (collapses deeper ones); -1 expands everything.</summary>
        public void Outline(int level)
        {
            _hasCollapsed = false;
            foreach (var ri in _rows) if (ri.IsSubtotal) _hasCollapsed |= ri.Collapsed = level >= 0 && ri.Level >= level;
            Repaint();
        }

        /// <summary>A row is shown unless hidden or below a collapsed node.</summary>
        internal bool RowVisible(int row)
        {
            var ri = _rows[row];
            if (ri.Hidden) return false;
            if (row < _fixedRows) return true;
            if (_hasCollapsed && SubtotalPosition == SubtotalPositionEnum.AboveData)
            {
                int level = ri.IsSubtotal ? ri.Level : int.MaxValue;
                for (int r = row - 1; r >= _fixedRows; r--)
                {
                    var n = _rows[r];
                    if (!n.IsSubtotal || n.Level >= level) continue;
                    if (n.Collapsed) return false;
                    level = n.Level;
                    if (level <= 0) break;
                }
            }
            return true;
        }

        internal void ToggleNode(int row)
        {
            if (!_rows[row].IsSubtotal) return;
            EndEditing(true);
            _rows[row].Collapsed = !_rows[row].Collapsed;
            _hasCollapsed |= _rows[row].Collapsed;
            Repaint();
        }

        // ---------------------------------------------------------------- sorting
        public event SortColEventHandler AfterSort;

        [DefaultValue(AllowSortingEnum.SingleColumn)]
        public AllowSortingEnum AllowSorting { get; set; } = AllowSortingEnum.SingleColumn;

        /// <summary>Sorts the scrollable rows on the columns Col..ColSel.</summary>
        [Browsable(false)]
        public SortSettings Sort
        {
            get => _sort;
            set
            {
                _sort = value;
                if (value == SortSettings.flexSortNone || _col < 0) return;
                SortRows(Math.Min(_col, _colSel < 0 ? _col : _colSel), Math.Max(_col, _colSel), value);
            }
        }

        internal void SortRows(int col1, int col2, SortSettings how)
        {
            EndEditing(true);
            if (_rows.Count - _fixedRows < 2) return;
            bool desc = how == SortSettings.flexSortGenericDescending || how == SortSettings.flexSortNumericDescending ||
                        how == SortSettings.flexSortStringNoCaseDescending || how == SortSettings.flexSortStringDescending;
            var items = _rows.Skip(_fixedRows).Select((ri, i) => new { ri, i }).ToList();
            Comparison<RowInfo> cmp = (a, b) =>
            {
                for (int c = col1; c <= col2; c++)
                {
                    int r = CompareValues(GetRowValue(a, c), GetRowValue(b, c), how);
                    if (r != 0) return desc ? -r : r;
                }
                return 0;
            };
            items.Sort((x, y) => { int r = cmp(x.ri, y.ri); return r != 0 ? r : x.i.CompareTo(y.i); });
            for (int i = 0; i < items.Count; i++) _rows[_fixedRows + i] = items[i].ri;
            Repaint();
        }

        private static object GetRowValue(RowInfo ri, int c) => c < ri.Cells.Count ? ri.Cells[c]?.Value : null;

        private static int CompareValues(object a, object b, SortSettings how)
        {
            string sa = ValueToText(a), sb = ValueToText(b);
            switch (how)
            {
                case SortSettings.flexSortStringAscending:
                case SortSettings.flexSortStringDescending:
                    return string.Compare(sa, sb, StringComparison.CurrentCulture);
                case SortSettings.flexSortStringNoCaseAscending:
                case SortSettings.flexSortStringNoCaseDescending:
                    return string.Compare(sa, sb, StringComparison.CurrentCultureIgnoreCase);
                case SortSettings.flexSortNumericAscending:
                case SortSettings.flexSortNumericDescending:
                    return ToDouble(a).CompareTo(ToDouble(b));
            }
            if (sa.Length == 0 || sb.Length == 0) return (sa.Length == 0 ? 0 : 1) - (sb.Length == 0 ? 0 : 1);
            if (a is DateTime da && b is DateTime db) return da.CompareTo(db);
            if (a is bool ba && b is bool bb) return ba.CompareTo(bb);
            bool na = double.TryParse(sa, NumberStyles.Any, CultureInfo.CurrentCulture, out var xa);
            bool nb = double.TryParse(sb, NumberStyles.Any, CultureInfo.CurrentCulture, out var xb);
            if (na && nb) return xa.CompareTo(xb);
            if (na != nb) return na ? -1 : 1;
            if (!na && !nb && DateTime.TryParse(sa, out var ta) && DateTime.TryParse(sb, out var tb)) return ta.CompareTo(tb);
            return string.Compare(sa, sb, StringComparison.CurrentCultureIgnoreCase);
        }

        // ---------------------------------------------------------------- sizing and drawing switches
        [DefaultValue(AutoSizeSettings.flexAutoSizeColWidth)]
        public AutoSizeSettings AutoSizeMode { get; set; }
        [DefaultValue(false)]
        public bool WordWrap { get; set; }
        [DefaultValue(false)]
        public bool ExtendLastCol { get; set; }

        [DefaultValue(RedrawSettings.flexRDDirect)]
        public RedrawSettings Redraw
        {
            get => _redraw;
            set { _redraw = value; if (value != RedrawSettings.flexRDNone) Repaint(); }
        }

        /// <summary>Under flexAutoSizeRowHeight fits row heights to the (wrapped) text of columns col1..col2, else fits the column widths.</summary>
        public void AutoSize(int col) => AutoSize(col, col, false, 0);
        public void AutoSize(int col1, int col2) => AutoSize(col1, col2, false, 0);
        /// <summary>
        /// The equal argument is ignored in this stub; in the real grid, true gives every column in
        /// the range the same width.
        /// </summary>
        public void AutoSize(int col1, int col2, bool equal, int extraSpace)
        {
            if (col1 < 0 || col2 < 0 || col1 >= _cols.Count) return;
            col2 = Math.Min(col2, _cols.Count - 1);
            if (AutoSizeMode == AutoSizeSettings.flexAutoSizeRowHeight) AutoSizeRowHeights(col1, col2, extraSpace);
            else AutoSizeCols(col1, col2, extraSpace);
        }

        public void AutoSizeCols() => AutoSizeCols(0, _cols.Count - 1, 0);
        public void AutoSizeCols(int col1, int col2, int extraSpace)
        {
            if (col1 < 0) col1 = 0;
            col2 = Math.Min(col2, _cols.Count - 1);
            using (var g = CreateMeasureGraphics())
                for (int c = col1; c <= col2; c++)
                {
                    if (_cols[c].Hidden || _cols[c].Width == 0) continue;
                    int w = 0;
                    for (int r = 0; r < _rows.Count; r++)
                    {
                        if (_rows[r].Hidden) continue;
                        var t = DisplayText(r, c);
                        if (t.Length == 0) continue;
                        w = Math.Max(w, (int)Math.Ceiling(g.MeasureString(t, GetFont(r, c)).Width));
                    }
                    if (w > 0) _cols[c].Width = w + 6 + extraSpace;
                }
            Repaint();
        }

        private void AutoSizeRowHeights(int col1, int col2, int extraSpace)
        {
            using (var g = CreateMeasureGraphics())
                for (int r = 0; r < _rows.Count; r++)
                {
                    int h = DefaultRowHeight;
                    for (int c = col1; c <= col2; c++)
                    {
                        if (_cols[c].Hidden) continue;
                        var t = DisplayText(r, c);
                        if (t.Length == 0) continue;
                        int w = Math.Max(1, get_ColWidth(c) - 4);
                        var sz = WordWrap ? g.MeasureString(t, GetFont(r, c), w) : g.MeasureString(t, GetFont(r, c));
                        h = Math.Max(h, (int)Math.Ceiling(sz.Height) + 4 + extraSpace);
                    }
                    _rows[r].Height = h == DefaultRowHeight ? -1 : h;
                }
            Repaint();
        }

        private Graphics CreateMeasureGraphics()
        {
            if (IsHandleCreated) return CreateGraphics();
            return Graphics.FromImage(_measureBitmap);
        }
        private static readonly Bitmap _measureBitmap = new Bitmap(1, 1);
    }
}
