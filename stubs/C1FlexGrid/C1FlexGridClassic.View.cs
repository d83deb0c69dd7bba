// Stands in for the ComponentOne FlexGrid (C1.Win.C1FlexGrid.Classic.C1FlexGridClassic): painting, scrolling,
// mouse and keyboard handling and the cell editor (text box, combo list, check box).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid.Classic
{
    public partial class C1FlexGridClassic
    {
        private VScrollBar _vs;
        private HScrollBar _hs;
        private TextBox _tb;
        private ComboBox _cb;
        private Control _editor;
        private int _editRow = -1, _editCol = -1, _editSession;
        private int _topRow = 1, _leftCol = 1;
        private int _mouseRow = -1, _mouseCol = -1;
        private int _resizeCol = -1, _resizeStartX, _resizeStartW;
        private int _sortCol = -1;
        private SortFlags _sortOrder = SortFlags.None;
        private bool _inLayout, _layoutDirty = true;

        public event RowColEventHandler BeforeEdit;
        public event RowColEventHandler StartEdit;
        public event RowColEventHandler AfterEdit;
        public event KeyEditEventHandler KeyDownEdit;
        public event KeyPressEditEventHandler KeyPressEdit;
        public event RowColEventHandler AfterResizeColumn;
        public event RowColEventHandler AfterResizeRow;

        private void InitView()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer |
                     ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            _vs = new VScrollBar { Visible = false, TabStop = false };
            _hs = new HScrollBar { Visible = false, TabStop = false };
            _vs.Scroll += (s, e) => { EndEditing(true); _topRow = ScrollRowAt(e.NewValue); Invalidate(); };
            _hs.Scroll += (s, e) => { EndEditing(true); _leftCol = ScrollColAt(e.NewValue); Invalidate(); };
            Controls.Add(_vs);
            Controls.Add(_hs);
        }

        // ---------------------------------------------------------------- appearance properties
        [DefaultValue(EditableSettings.flexEDNone)]
        public EditableSettings Editable { get; set; }
        [DefaultValue(false)]
        public bool AutoClipboard { get; set; }
        public Color GridColor { get; set; } = SystemColors.ControlDark;
        public Color GridColorFixed { get; set; } = SystemColors.ControlDark;
        [DefaultValue(GridStyleSettings.flexGridFlat)]
        public GridStyleSettings GridLines { get; set; } = GridStyleSettings.flexGridFlat;
        public Color BackColorBkg { get; set; } = SystemColors.AppWorkspace;
        [DefaultValue(FocusRectEnum.Light)]
        public FocusRectEnum FocusRect { get; set; } = FocusRectEnum.Light;
        public Color TreeColor { get; set; } = Color.DarkGray;
        [DefaultValue(null)]
        public Image NodeClosedPicture { get; set; }
        [DefaultValue(null)]
        public Image NodeOpenPicture { get; set; }
        [DefaultValue(ExplorerBarSettings.flexExNone)]
        public ExplorerBarSettings ExplorerBar { get; set; }
        [DefaultValue(AllowUserResizeSettings.flexResizeColumns)]
        public AllowUserResizeSettings AllowUserResizing { get; set; } = AllowUserResizeSettings.flexResizeColumns;

        internal int DefaultRowHeight => Font.Height + 4;

        internal void Repaint()
        {
            _layoutDirty = true;
            if (_initializing || _redraw == RedrawSettings.flexRDNone || !IsHandleCreated) return;
            Invalidate();
        }
        private void RepaintCell() => Repaint();

        // ---------------------------------------------------------------- scrolling
        private List<int> ScrollRows()
        {
            var l = new List<int>();
            for (int r = _fixedRows; r < _rows.Count; r++) if (RowVisible(r)) l.Add(r);
            return l;
        }
        private List<int> ScrollCols()
        {
            var l = new List<int>();
            for (int c = _fixedCols; c < _cols.Count; c++) if (!_cols[c].Hidden && get_ColWidth(c) > 0) l.Add(c);
            return l;
        }
        private int ScrollRowAt(int i) { var l = ScrollRows(); return l.Count == 0 ? _fixedRows : l[Math.Max(0, Math.Min(i, l.Count - 1))]; }
        private int ScrollColAt(int i) { var l = ScrollCols(); return l.Count == 0 ? _fixedCols : l[Math.Max(0, Math.Min(i, l.Count - 1))]; }

        private int FixedHeight() { int h = 0; for (int r = 0; r < _fixedRows && r < _rows.Count; r++) if (!_rows[r].Hidden) h += get_RowHeight(r); return h; }
        private int FixedWidth() { int w = 0; for (int c = 0; c < _fixedCols && c < _cols.Count; c++) if (!_cols[c].Hidden) w += get_ColWidth(c); return w; }

        private void UpdateScrollBars()
        {
            if (_inLayout) return;
            _inLayout = true;
            try
            {
                var rows = ScrollRows(); var cols = ScrollCols();
                int totalH = 0; foreach (var r in rows) totalH += get_RowHeight(r);
                int totalW = 0; foreach (var c in cols) totalW += get_ColWidth(c);
                int sbw = SystemInformation.VerticalScrollBarWidth, sbh = SystemInformation.HorizontalScrollBarHeight;
                int availH = ClientSize.Height - FixedHeight(), availW = ClientSize.Width - FixedWidth();
                bool needV = totalH > availH, needH = totalW > availW;
                if (needV) needH = totalW > availW - sbw;
                if (needH) needV = totalH > availH - sbh;
                _vs.Visible = needV; _hs.Visible = needH;
                if (needV)
                {
                    _vs.SetBounds(ClientSize.Width - sbw, 0, sbw, ClientSize.Height - (needH ? sbh : 0));
                    int fit = Math.Max(1, (availH - (needH ? sbh : 0)) / Math.Max(1, DefaultRowHeight));
                    _vs.Minimum = 0; _vs.LargeChange = fit; _vs.SmallChange = 1;
                    _vs.Maximum = Math.Max(0, rows.Count - 1);
                    int idx = Math.Max(0, rows.IndexOf(_topRow));
                    _vs.Value = Math.Min(idx, Math.Max(0, _vs.Maximum - _vs.LargeChange + 1));
                    _topRow = rows.Count > 0 ? rows[_vs.Value] : _fixedRows;
                }
                else _topRow = rows.Count > 0 ? rows[0] : _fixedRows;
                if (needH)
                {
                    _hs.SetBounds(0, ClientSize.Height - sbh, ClientSize.Width - (needV ? sbw : 0), sbh);
                    _hs.Minimum = 0; _hs.SmallChange = 1; _hs.LargeChange = Math.Max(1, Math.Min(cols.Count, 3));
                    _hs.Maximum = Math.Max(0, cols.Count - 1);
                    int idx = Math.Max(0, cols.IndexOf(_leftCol));
                    _hs.Value = Math.Min(idx, Math.Max(0, _hs.Maximum - _hs.LargeChange + 1));
                    _leftCol = cols.Count > 0 ? cols[_hs.Value] : _fixedCols;
                }
                else _leftCol = cols.Count > 0 ? cols[0] : _fixedCols;
            }
            finally { _inLayout = false; }
        }

        private Rectangle DataArea => new Rectangle(0, 0, ClientSize.Width - (_vs.Visible ? _vs.Width : 0), ClientSize.Height - (_hs.Visible ? _hs.Height : 0));

        [Browsable(false)]
        public int TopRow
        {
            get => _topRow;
            set { if (value < _fixedRows || value >= _rows.Count) return; _topRow = value; SyncScroll(); }
        }

        [Browsable(false)]
        public int LeftCol
        {
            get => _leftCol;
            set { if (value < _fixedCols || value >= _cols.Count) return; _leftCol = value; SyncScroll(); }
        }

        private void SyncScroll()
        {
            var rows = ScrollRows(); var cols = ScrollCols();
            if (_vs.Visible) { int i = rows.IndexOf(_topRow); if (i >= 0) _vs.Value = Math.Min(i, _vs.Maximum); }
            if (_hs.Visible) { int i = cols.IndexOf(_leftCol); if (i >= 0) _hs.Value = Math.Min(i, _hs.Maximum); }
            Repaint();
        }

        /// <summary>Scrolls so that the cell is in view.</summary>
        internal void ShowCell(int row, int col)
        {
            if (!IsHandleCreated) return;
            UpdateScrollBars();
            var area = DataArea;
            if (row >= _fixedRows && row < _rows.Count && RowVisible(row))
            {
                if (row < _topRow) _topRow = row;
                else
                {
                    var rows = ScrollRows();
                    int bottom = area.Height - FixedHeight();
                    while (true)
                    {
                        int h = 0, i = rows.IndexOf(_topRow);
                        for (int k = i; k >= 0 && k < rows.Count && rows[k] <= row; k++) h += get_RowHeight(rows[k]);
                        if (h <= bottom || _topRow >= row || i < 0 || i + 1 >= rows.Count) break;
                        _topRow = rows[i + 1];
                    }
                }
            }
            if (col >= _fixedCols && col < _cols.Count && !_cols[col].Hidden)
            {
                if (col < _leftCol) _leftCol = col;
                else
                {
                    var cols = ScrollCols();
                    int right = area.Width - FixedWidth();
                    while (true)
                    {
                        int w = 0, i = cols.IndexOf(_leftCol);
                        for (int k = i; k >= 0 && k < cols.Count && cols[k] <= col; k++) w += get_ColWidth(cols[k]);
                        if (w <= right || _leftCol >= col || i < 0 || i + 1 >= cols.Count) break;
                        _leftCol = cols[i + 1];
                    }
                }
            }
            SyncScroll();
        }

        // ---------------------------------------------------------------- layout
        private struct Layout
        {
            public int[] X, W, Y, H;
        }

        private Layout GetLayout()
        {
            var area = DataArea;
            var l = new Layout { X = new int[_cols.Count], W = new int[_cols.Count], Y = new int[_rows.Count], H = new int[_rows.Count] };
            for (int c = 0; c < _cols.Count; c++) l.X[c] = int.MinValue;
            for (int r = 0; r < _rows.Count; r++) l.Y[r] = int.MinValue;
            int x = 0, lastCol = -1;
            for (int c = 0; c < _cols.Count; c++)
            {
                if (c >= _fixedCols && c < _leftCol) continue;
                if (_cols[c].Hidden) continue;
                int w = get_ColWidth(c);
                if (w <= 0) continue;
                if (x >= area.Width && c >= _fixedCols) break;
                l.X[c] = x; l.W[c] = w; x += w; lastCol = c;
            }
            if (ExtendLastCol && lastCol >= 0 && x < area.Width)
            {
                bool isLast = true;
                for (int c = lastCol + 1; c < _cols.Count; c++) if (!_cols[c].Hidden && get_ColWidth(c) > 0) isLast = false;
                if (isLast) l.W[lastCol] += area.Width - x;
            }
            int y = 0;
            for (int r = 0; r < _rows.Count; r++)
            {
                if (r >= _fixedRows && r < _topRow) continue;
                if (!RowVisible(r)) continue;
                int h = get_RowHeight(r);
                if (h <= 0) continue;
                if (y >= area.Height && r >= _fixedRows) break;
                l.Y[r] = y; l.H[r] = h; y += h;
            }
            return l;
        }

        private Rectangle CellRect(Layout l, int row, int col)
        {
            if (l.X[col] == int.MinValue || l.Y[row] == int.MinValue) return Rectangle.Empty;
            return new Rectangle(l.X[col], l.Y[row], l.W[col], l.H[row]);
        }

        private void HitTest(Point p, out int row, out int col)
        {
            row = col = -1;
            var l = GetLayout();
            if (!DataArea.Contains(p)) return;
            for (int c = 0; c < _cols.Count; c++) if (l.X[c] != int.MinValue && p.X >= l.X[c] && p.X < l.X[c] + l.W[c]) { col = c; break; }
            for (int r = 0; r < _rows.Count; r++) if (l.Y[r] != int.MinValue && p.Y >= l.Y[r] && p.Y < l.Y[r] + l.H[r]) { row = r; break; }
        }

        [Browsable(false)]
        public int MouseRow => _mouseRow;
        [Browsable(false)]
        public int MouseCol => _mouseCol;

        // ---------------------------------------------------------------- text for display
        internal string DisplayText(int row, int col)
        {
            var v = Cd(row, col, false)?.Value;
            if (v == null || v is DBNull) return "";
            if (row < _fixedRows) return ValueToText(v);
            var fmt = _cols[col].Format;
            if (string.IsNullOrEmpty(fmt)) return ValueToText(v);
            if (fmt == "*") return new string('*', ValueToText(v).Length);
            if (v is bool b)
            {
                var parts = fmt.Split(';');
                return parts.Length >= 2 ? (b ? parts[0] : parts[1]) : ValueToText(v);
            }
            try
            {
                if (v is DateTime dt) return dt.ToString(fmt, CultureInfo.CurrentCulture);
                if (v is IFormattable f && !(v is string)) return f.ToString(fmt, CultureInfo.CurrentCulture);
                if (v is string s)
                {
                    if (_cols[col].DataType == typeof(DateTime) && DateTime.TryParse(s, out var d)) return d.ToString(fmt, CultureInfo.CurrentCulture);
                    if (fmt.IndexOfAny(new[] { '0', '#' }) >= 0 && double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out var n))
                        return n.ToString(fmt, CultureInfo.CurrentCulture);
                }
            }
            catch (FormatException) { }
            return ValueToText(v);
        }

        private bool ShowsCheckBox(int row, int col)
        {
            if (row < _fixedRows) return false;
            if (_cols[col].DataType == typeof(bool)) return string.IsNullOrEmpty(_cols[col].Format) && !(_rows[row].IsSubtotal);
            return Cd(row, col, false)?.Checked > CellCheckedSettings.flexNoCheckbox;
        }

        // ---------------------------------------------------------------- painting
        protected override void OnPaint(PaintEventArgs e)
        {
            if (_redraw == RedrawSettings.flexRDNone) return;
            if (_layoutDirty) { UpdateScrollBars(); _layoutDirty = false; }
            PaintGrid(e.Graphics);
        }

        protected override void OnPaintBackground(PaintEventArgs e) { }

        private void PaintGrid(Graphics g)
        {
            var area = DataArea;
            using (var bk = new SolidBrush(BackColorBkg)) g.FillRectangle(bk, ClientRectangle);
            if (_rows.Count == 0 || _cols.Count == 0) return;
            var l = GetLayout();
            GetSelection(out var sr1, out var sc1, out var sr2, out var sc2);
            var done = new HashSet<long>();
            g.SetClip(area);
            for (int r = 0; r < _rows.Count; r++)
            {
                if (l.Y[r] == int.MinValue) continue;
                for (int c = 0; c < _cols.Count; c++)
                {
                    if (l.X[c] == int.MinValue) continue;
                    GetMergedRange(r, c, out var mr1, out var mc1, out var mr2, out var mc2);
                    long key = ((long)mr1 << 32) | (uint)mc1;
                    if (done.Contains(key)) continue;
                    done.Add(key);
                    var rc = MergedRect(l, r, c, mr1, mc1, mr2, mc2);
                    bool sel = !IsFixed(mr1, mc1) && ((mr1 <= sr2 && mr2 >= sr1 && mc1 <= sc2 && mc2 >= sc1 && sr1 >= _fixedRows && !(mr1 == _row && mc1 == _col && SelectionMode != SelModeSettings.flexSelectionByRow && sr1 == sr2 && sc1 == sc2)) || _rows[mr1].Selected);
                    PaintCell(g, l, mr1, mc1, rc, sel);
                }
            }
            g.ResetClip();
        }

        private Rectangle MergedRect(Layout l, int r, int c, int r1, int c1, int r2, int c2)
        {
            int x1 = int.MaxValue, y1 = int.MaxValue, x2 = int.MinValue, y2 = int.MinValue;
            bool any = false;
            for (int rr = r1; rr <= r2; rr++)
            {
                if (l.Y[rr] == int.MinValue) { if (rr < r) { y1 = Math.Min(y1, (l.Y[r] - 1000)); } continue; }
                y1 = Math.Min(y1, l.Y[rr]); y2 = Math.Max(y2, l.Y[rr] + l.H[rr]); any = true;
            }
            for (int cc = c1; cc <= c2; cc++)
            {
                if (l.X[cc] == int.MinValue) continue;
                x1 = Math.Min(x1, l.X[cc]); x2 = Math.Max(x2, l.X[cc] + l.W[cc]);
            }
            if (!any || x1 == int.MaxValue) return CellRect(l, r, c);
            if (y1 < l.Y[r] - 999) y1 = l.Y[r];
            return Rectangle.FromLTRB(x1, y1, x2, y2);
        }

        private void PaintCell(Graphics g, Layout l, int row, int col, Rectangle rc, bool selected)
        {
            bool fix = IsFixed(row, col);
            var back = GetBackColor(row, col);
            var fore = GetForeColor(row, col);
            if (selected) { back = Styles.Highlight.BackColor; fore = Styles.Highlight.ForeColor; }
            using (var b = new SolidBrush(back)) g.FillRectangle(b, rc);
            // Every GridLines value other than flexGridNone gives the same one-pixel right and
            // bottom lines in this stub, while the library draws its inset, raised,
            // horizontal-only and vertical-only styles differently.
            if (GridLines != GridStyleSettings.flexGridNone || fix)
                using (var p = new Pen(fix ? GridColorFixed : GridColor))
                {
                    g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1);
                    g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1);
                }
            var inner = Rectangle.FromLTRB(rc.Left + 2, rc.Top + 1, rc.Right - 3, rc.Bottom - 2);
            if (col == OutlineCol && OutlineBar != OutlineBarSettings.flexOutlineBarNone && row >= _fixedRows)
            {
                int indent = 12 * Math.Max(0, _rows[row].Level - (_rows[row].IsSubtotal ? 1 : 0));
                // The node button is always drawn as a plus/minus box; NodeClosedPicture and
                // NodeOpenPicture are never painted, unlike the library, which shows those
                // pictures when they are set.
                if (_rows[row].IsSubtotal)
                {
                    var box = new Rectangle(inner.Left + indent, inner.Top + (inner.Height - 9) / 2, 9, 9);
                    using (var p = new Pen(TreeColor))
                    {
                        g.DrawRectangle(p, box);
                        g.DrawLine(p, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4);
                        if (_rows[row].Collapsed) g.DrawLine(p, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2);
                    }
                }
                inner = Rectangle.FromLTRB(inner.Left + indent + 14, inner.Top, inner.Right, inner.Bottom);
            }
            if (ShowsCheckBox(row, col))
            {
                var st = GetChecked(row, col);
                var box = new Rectangle(rc.Left + (rc.Width - 13) / 2, rc.Top + (rc.Height - 13) / 2, 13, 13);
                if (_cols[col].DataType != typeof(bool)) box.X = inner.Left;
                ControlPaint.DrawCheckBox(g, box, ButtonState.Flat | (st == CellCheckedSettings.flexChecked ? ButtonState.Checked : ButtonState.Normal));
                if (_cols[col].DataType == typeof(bool)) { PaintFocus(g, row, col, rc); return; }
                inner = Rectangle.FromLTRB(box.Right + 3, inner.Top, inner.Right, inner.Bottom);
            }
            var text = DisplayText(row, col);
            if (text.Length > 0)
            {
                var align = GetAlignment(row, col);
                var v = Cd(row, col, false)?.Value;
                bool numeric = v != null && !(v is string) && !(v is bool) && !(v is DateTime) && v is IConvertible;
                var flags = TextFormatFlags.NoPrefix | (WordWrap ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis);
                int a = (int)align;
                int h = a >= 9 ? (numeric && !fix ? 2 : 0) : a / 3;
                int vpos = a % 3;
                flags |= h == 0 ? TextFormatFlags.Left : h == 1 ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Right;
                flags |= vpos == 0 ? TextFormatFlags.Top : vpos == 1 ? TextFormatFlags.VerticalCenter : TextFormatFlags.Bottom;
                var textRect = inner;
                if (_merge == AllowMergingEnum.Spill && h == 0 && !WordWrap)
                {
                    var l2 = l;
                    for (int c = col + 1; c < _cols.Count; c++)
                    {
                        if (l2.X[c] == int.MinValue) continue;
                        if (DisplayText(row, c).Length > 0 || ShowsCheckBox(row, c)) break;
                        textRect.Width = l2.X[c] + l2.W[c] - textRect.Left - 3;
                    }
                    flags &= ~TextFormatFlags.EndEllipsis;
                }
                TextRenderer.DrawText(g, text, GetFont(row, col), textRect, fore, flags);
            }
            PaintFocus(g, row, col, rc);
        }

        private void PaintFocus(Graphics g, int row, int col, Rectangle rc)
        {
            if (row != _row || col != _col || FocusRect == FocusRectEnum.None || IsFixed(row, col)) return;
            // Solid and Heavy share the same two-pixel pen, and every other style falls back to a
            // dotted focus rectangle, whereas the library draws each FocusRect style with its own
            // look.
            if (FocusRect == FocusRectEnum.Solid || FocusRect == FocusRectEnum.Heavy)
                using (var p = new Pen(SystemColors.WindowText, 2)) g.DrawRectangle(p, rc.Left + 1, rc.Top + 1, rc.Width - 3, rc.Height - 3);
            else ControlPaint.DrawFocusRectangle(g, Rectangle.FromLTRB(rc.Left + 1, rc.Top + 1, rc.Right - 2, rc.Bottom - 2));
        }

        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); Repaint(); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); EndEditing(true); Repaint(); }
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); if (_layoutDirty && IsHandleCreated && _redraw != RedrawSettings.flexRDNone) { UpdateScrollBars(); _layoutDirty = false; } }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); Repaint(); }

        // ---------------------------------------------------------------- mouse
        private int ResizeEdgeAt(Point p)
        {
            // Only column edges inside the fixed rows act as resize handles here. flexResizeRows
            // never lets the user change row heights, and AfterResizeRow is declared but never
            // raised, unlike the library.
            if (AllowUserResizing != AllowUserResizeSettings.flexResizeColumns && AllowUserResizing != AllowUserResizeSettings.flexResizeBoth) return -1;
            var l = GetLayout();
            if (_fixedRows == 0 || l.Y[0] == int.MinValue || p.Y >= FixedHeight()) return -1;
            for (int c = 0; c < _cols.Count; c++)
                if (l.X[c] != int.MinValue && Math.Abs(p.X - (l.X[c] + l.W[c])) <= 3) return c;
            return -1;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            HitTest(e.Location, out _mouseRow, out _mouseCol);
            if (_resizeCol >= 0 && e.Button == MouseButtons.Left)
            {
                _cols[_resizeCol].Width = Math.Max(0, _resizeStartW + e.X - _resizeStartX);
                Repaint();
            }
            else if (e.Button == MouseButtons.None) Cursor = ResizeEdgeAt(e.Location) >= 0 ? Cursors.VSplit : Cursors.Default;
            else if (e.Button == MouseButtons.Left && Capture && _mouseRow >= _fixedRows && _mouseCol >= _fixedCols && AllowSelection && _mouseDownRow >= _fixedRows)
                MoveTo(_row, _col, _mouseRow, _mouseCol);
            base.OnMouseMove(e);
        }

        private int _mouseDownRow = -1;

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (!Focused && CanFocus) Focus();
            HitTest(e.Location, out _mouseRow, out _mouseCol);
            _mouseDownRow = _mouseRow;
            if (e.Button == MouseButtons.Left)
            {
                int edge = ResizeEdgeAt(e.Location);
                if (edge >= 0)
                {
                    EndEditing(true);
                    _resizeCol = edge; _resizeStartX = e.X; _resizeStartW = get_ColWidth(edge);
                    Capture = true;
                }
                else if (_mouseRow >= 0 && _mouseCol >= 0)
                {
                    if (_mouseRow < _fixedRows) { /* header: sorting on mouse up */ }
                    else if (_mouseCol == OutlineCol && _rows[_mouseRow].IsSubtotal && OutlineBar != OutlineBarSettings.flexOutlineBarNone && e.X < 30 + 12 * _rows[_mouseRow].Level + GetLayout().X[_mouseCol])
                        ToggleNode(_mouseRow);
                    else if (_mouseCol >= _fixedCols)
                    {
                        bool wasCurrent = _mouseRow == _row && _mouseCol == _col && _editor == null;
                        ClearRowSelections();
                        if ((ModifierKeys & Keys.Shift) != 0 && _row >= _fixedRows && AllowSelection) MoveTo(_row, _col, _mouseRow, _mouseCol);
                        else MoveTo(_mouseRow, _mouseCol, _mouseRow, _mouseCol);
                        if (Editable == EditableSettings.flexEDKbdMouse && _row == _mouseRow && _col == _mouseCol && ShowsCheckBox(_row, _col))
                            ToggleCheck(_row, _col);
                        else if (Editable == EditableSettings.flexEDKbdMouse && wasCurrent && _row == _mouseRow && _col == _mouseCol && e.Clicks == 1)
                        {
                            int er = _row, ec = _col;
                            BeginInvoke((Action)(() => { if (_editor == null && _row == er && _col == ec) StartEditing(null); }));
                        }
                    }
                    Capture = true;
                }
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            Capture = false;
            if (_resizeCol >= 0)
            {
                int c = _resizeCol;
                _resizeCol = -1;
                if (get_ColWidth(c) != _resizeStartW) AfterResizeColumn?.Invoke(this, new RowColEventArgs(-1, c));
            }
            else if (e.Button == MouseButtons.Left && _mouseDownRow >= 0 && _mouseDownRow < _fixedRows && _mouseRow == _mouseDownRow && _mouseCol >= _fixedCols
                     && AllowSorting != AllowSortingEnum.None)
            {
                var order = _sortCol == _mouseCol && _sortOrder == SortFlags.Ascending ? SortFlags.Descending : SortFlags.Ascending;
                _sortCol = _mouseCol; _sortOrder = order;
                SortRows(_mouseCol, _mouseCol, order == SortFlags.Descending ? SortSettings.flexSortGenericDescending : SortSettings.flexSortGenericAscending);
                AfterSort?.Invoke(this, new SortColEventArgs(_mouseCol, order));
            }
            _mouseDownRow = -1;
            base.OnMouseUp(e);
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            if (_editor == null && Editable == EditableSettings.flexEDKbdMouse && _mouseRow >= _fixedRows && _mouseCol >= _fixedCols && !ShowsCheckBox(_row, _col)
                && _mouseRow == _row && _mouseCol == _col)
                StartEditing(null);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!_vs.Visible) return;
            EndEditing(true);
            int v = Math.Max(0, Math.Min(_vs.Maximum - _vs.LargeChange + 1, _vs.Value - Math.Sign(e.Delta) * 3));
            _vs.Value = Math.Max(0, v);
            _topRow = ScrollRowAt(_vs.Value);
            Invalidate();
        }

        protected override void OnMouseLeave(EventArgs e) { _mouseRow = _mouseCol = -1; base.OnMouseLeave(e); }

        // ---------------------------------------------------------------- keyboard
        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Home: case Keys.End:
                case Keys.PageUp: case Keys.PageDown: case Keys.Enter:
                    return true;
                case Keys.Tab:
                    return KeyActionTab != KeyActionEnum.None && (keyData & (Keys.Control | Keys.Alt)) == 0;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            // Only Ctrl+C and Ctrl+V are handled for AutoClipboard in this stub; the library also
            // handles cut and delete keys and the Insert-key clipboard shortcuts.
            if (AutoClipboard && e.Control && e.KeyCode == Keys.C) { try { Clipboard.SetText(Clip); } catch { } e.Handled = true; return; }
            if (AutoClipboard && e.Control && e.KeyCode == Keys.V && Editable != EditableSettings.flexEDNone)
            { try { if (Clipboard.ContainsText()) Clip = Clipboard.GetText(); } catch { } e.Handled = true; return; }
            switch (e.KeyCode)
            {
                case Keys.Up: Navigate(-1, 0, e.Shift); break;
                case Keys.Down: Navigate(1, 0, e.Shift); break;
                case Keys.Left: Navigate(0, -1, e.Shift); break;
                case Keys.Right: Navigate(0, 1, e.Shift); break;
                case Keys.PageUp: Navigate(-Math.Max(1, DataArea.Height / DefaultRowHeight - 1), 0, e.Shift); break;
                case Keys.PageDown: Navigate(Math.Max(1, DataArea.Height / DefaultRowHeight - 1), 0, e.Shift); break;
                case Keys.Home: Navigate(e.Control ? -_rows.Count : 0, e.Control ? 0 : -_cols.Count, e.Shift); break;
                case Keys.End: Navigate(e.Control ? _rows.Count : 0, e.Control ? 0 : _cols.Count, e.Shift); break;
                case Keys.Enter: DoKeyAction(KeyActionEnter, false); break;
                case Keys.Tab: DoKeyAction(KeyActionTab, e.Shift); break;
                case Keys.F2: if (Editable != EditableSettings.flexEDNone) StartEditing(null); break;
                case Keys.Space:
                    if (Editable != EditableSettings.flexEDNone && _row >= _fixedRows && _col >= _fixedCols && ShowsCheckBox(_row, _col)) ToggleCheck(_row, _col);
                    break;
                default: return;
            }
            e.Handled = true;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || _editor != null || Editable == EditableSettings.flexEDNone) return;
            if (char.IsControl(e.KeyChar) || _row < _fixedRows || _col < _fixedCols || ShowsCheckBox(_row, _col)) return;
            StartEditing(e.KeyChar.ToString());
            e.Handled = true;
        }

        private void DoKeyAction(KeyActionEnum action, bool back)
        {
            int d = back ? -1 : 1;
            if (action == KeyActionEnum.MoveDown) Navigate(d, 0, false);
            else if (action == KeyActionEnum.MoveAcross || action == KeyActionEnum.MoveAcrossOut)
            {
                int r = _row, c = _col;
                if (!NextCol(ref c, d))
                {
                    if (action == KeyActionEnum.MoveAcrossOut && (r == _rows.Count - 1 && d > 0 || r == _fixedRows && d < 0)) { Parent?.SelectNextControl(this, d > 0, true, true, true); return; }
                    c = d > 0 ? _fixedCols - 1 : _cols.Count;
                    NextRow(ref r, d);
                    NextCol(ref c, d);
                }
                MoveTo(r, c, r, c);
                ShowCell(r, c);
            }
        }

        private bool NextRow(ref int r, int d)
        {
            for (int x = r + d; x >= _fixedRows && x < _rows.Count; x += d) if (RowVisible(x)) { r = x; return true; }
            return false;
        }
        private bool NextCol(ref int c, int d)
        {
            for (int x = c + d; x >= _fixedCols && x < _cols.Count; x += d) if (!_cols[x].Hidden && get_ColWidth(x) > 0) { c = x; return true; }
            return false;
        }

        private void Navigate(int dr, int dc, bool extend)
        {
            if (_rows.Count <= _fixedRows || _cols.Count <= _fixedCols) return;
            int r = extend ? _rowSel : _row, c = extend ? _colSel : _col;
            if (r < _fixedRows) r = _fixedRows;
            if (c < _fixedCols) c = _fixedCols;
            for (int i = 0; i < Math.Abs(dr); i++) if (!NextRow(ref r, Math.Sign(dr))) break;
            for (int i = 0; i < Math.Abs(dc); i++) if (!NextCol(ref c, Math.Sign(dc))) break;
            ClearRowSelections();
            if (extend && AllowSelection) MoveTo(_row, _col, r, c);
            else MoveTo(r, c, r, c);
            ShowCell(r, c);
        }

        private void ClearRowSelections() { foreach (var ri in _rows) ri.Selected = false; }

        // ---------------------------------------------------------------- editing
        /// <summary>Pipe-separated list for the editor of the current cell; a leading "|" makes the combo editable; "" = text box.</summary>
        [Browsable(false)]
        public string ComboList { get; set; } = "";
        [Browsable(false)]
        public string EditText => _editor == null ? "" : _editor.Text;
        [Browsable(false)]
        public int EditSelStart => _editor is TextBox t ? t.SelectionStart : _editor is ComboBox c && c.DropDownStyle != ComboBoxStyle.DropDownList ? c.SelectionStart : 0;
        [Browsable(false)]
        public string EditSelText => _editor is TextBox t ? t.SelectedText : _editor is ComboBox c && c.DropDownStyle != ComboBoxStyle.DropDownList ? c.SelectedText : "";

        /// <summary>Opens the editor on the current cell (a check box cell is toggled instead); works whatever Editable is.</summary>
        public void EditCell()
        {
            if (_row < 0 || _col < 0) return;
            if (ShowsCheckBox(_row, _col)) { ToggleCheck(_row, _col); return; }
            StartEditing(null);
        }

        private bool RaiseBeforeEdit(int row, int col)
        {
            var e = new RowColEventArgs(row, col);
            BeforeEdit?.Invoke(this, e);
            if (e.Cancel) return false;
            var s = new RowColEventArgs(row, col);
            StartEdit?.Invoke(this, s);
            return !s.Cancel && _row == row && _col == col;
        }

        private void ToggleCheck(int row, int col)
        {
            if (!RaiseBeforeEdit(row, col)) return;
            var st = GetChecked(row, col);
            SetCellProperty(CellPropertySettings.flexcpChecked, row, col, st == CellCheckedSettings.flexChecked ? CellCheckedSettings.flexUnchecked : CellCheckedSettings.flexChecked);
            Repaint();
            AfterEdit?.Invoke(this, new RowColEventArgs(row, col));
        }

        private void StartEditing(string initial)
        {
            if (_editor != null) EndEditing(true);
            if (_row < _fixedRows || _col < _fixedCols || _row >= _rows.Count || _col >= _cols.Count) return;
            int row = _row, col = _col;
            if (!RaiseBeforeEdit(row, col) || _editor != null) return;
            if (!IsHandleCreated || !Visible) return;
            ShowCell(row, col);
            var l = GetLayout();
            GetMergedRange(row, col, out var r1, out var c1, out var r2, out var c2);
            var rc = MergedRect(l, row, col, r1, c1, r2, c2);
            if (rc.IsEmpty) return;
            string text = get_TextMatrix(row, col);
            var list = ComboList ?? "";
            Control ed;
            // A ComboList of "..." opens a plain text box here, with no ellipsis button and no
            // CellButtonClick event, unlike the library.
            if (list.Length > 0 && list != "...")
            {
                bool editable = list.StartsWith("|");
                var items = (editable ? list.Substring(1) : list).Split('|');
                if (_cb == null)
                {
                    _cb = new ComboBox { Visible = false, IntegralHeight = false };
                    _cb.KeyDown += Editor_KeyDown;
                    _cb.KeyPress += Editor_KeyPress;
                    _cb.LostFocus += Editor_LostFocus;
                    _cb.SelectionChangeCommitted += (s, e) => { };
                }
                _cb.Items.Clear();
                // A translated item that starts with # shows only the text after its semicolon.
                // When the edit is committed, the cell stores that text rather than the key the
                // library would store.
                foreach (var it in items) _cb.Items.Add(it.StartsWith("#") && it.IndexOf(';') > 0 ? it.Substring(it.IndexOf(';') + 1) : it);
                _cb.DropDownStyle = editable ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                _cb.Font = GetFont(row, col);
                int idx = _cb.Items.IndexOf(text);
                if (editable) _cb.Text = initial ?? text; else _cb.SelectedIndex = idx;
                if (!editable && initial != null)
                {
                    for (int i = 0; i < _cb.Items.Count; i++)
                        if (_cb.Items[i].ToString().StartsWith(initial, StringComparison.CurrentCultureIgnoreCase)) { _cb.SelectedIndex = i; break; }
                }
                ed = _cb;
            }
            else
            {
                if (_tb == null)
                {
                    _tb = new TextBox { Visible = false, BorderStyle = BorderStyle.None, AutoSize = false, Multiline = false };
                    _tb.KeyDown += Editor_KeyDown;
                    _tb.KeyPress += Editor_KeyPress;
                    _tb.LostFocus += Editor_LostFocus;
                }
                _tb.Font = GetFont(row, col);
                _tb.UseSystemPasswordChar = _cols[col].Format == "*";
                _tb.Text = initial ?? text;
                ed = _tb;
            }
            _editRow = row; _editCol = col; _editor = ed; _editSession++;
            if (ed.Parent != this) Controls.Add(ed);
            if (ed is ComboBox) ed.SetBounds(rc.Left, rc.Top, Math.Max(rc.Width, 40), rc.Height);
            else ed.SetBounds(rc.Left + 2, rc.Top + 2, Math.Max(4, rc.Width - 4), Math.Max(4, rc.Height - 3));
            ed.Visible = true;
            ed.BringToFront();
            ed.Focus();
            if (ed is TextBox tb) { if (initial != null) tb.SelectionStart = tb.Text.Length; else tb.SelectAll(); }
            else if (ed is ComboBox cb && cb.DropDownStyle == ComboBoxStyle.DropDown) { if (initial != null) cb.SelectionStart = cb.Text.Length; else cb.SelectAll(); }
        }

        /// <summary>Closes the editor; commit stores the text (CellChanged only if it differs) and raises AfterEdit.</summary>
        internal void EndEditing(bool commit)
        {
            if (_editor == null) return;
            var ed = _editor;
            int row = _editRow, col = _editCol;
            _editor = null; _editRow = _editCol = -1;
            string text = ed.Text;
            bool hadFocus = ed.Focused;
            ed.Visible = false;
            if (hadFocus && CanFocus) Focus();
            if (!commit || row >= _rows.Count || col >= _cols.Count) { Invalidate(); return; }
            object value = text;
            var t = _cols[col].DataType;
            if (t == typeof(double) && double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) value = d;
            else if ((t == typeof(DateTime)) && DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out var dt)) value = dt;
            else if (t == typeof(int) && int.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out var i)) value = i;
            Invalidate();
            // Like the original, nothing is stored and AfterEdit is not raised when the text is unchanged.
            if (text == get_TextMatrix(row, col)) return;
            SetValue(row, col, value, true);
            AfterEdit?.Invoke(this, new RowColEventArgs(row, col));
        }

        private void Editor_LostFocus(object sender, EventArgs e)
        {
            if (_editor != sender) return;
            if (sender is ComboBox cb && cb.DroppedDown) return;
            BeginInvoke((Action)(() => { if (_editor == sender && !_editor.ContainsFocus) EndEditing(true); }));
        }

        private void Editor_KeyDown(object sender, KeyEventArgs e)
        {
            if (_editor != sender) return;
            int row = _editRow, col = _editCol, session = _editSession;
            var k = new KeyEditEventArgs(row, col, e);
            KeyDownEdit?.Invoke(this, k);
            if (k.Handled || _editor != sender || session != _editSession) { e.Handled = true; e.SuppressKeyPress = k.SuppressKeyPress || k.Handled; return; }
            switch (e.KeyCode)
            {
                case Keys.Escape: EndEditing(false); break;
                case Keys.Enter: EndEditing(true); DoKeyAction(KeyActionEnter, false); break;
                case Keys.Tab: EndEditing(true); if (KeyActionTab == KeyActionEnum.None) Parent?.SelectNextControl(this, !e.Shift, true, true, true); else DoKeyAction(KeyActionTab, e.Shift); break;
                case Keys.Up:
                case Keys.Down:
                    if (sender is ComboBox cb && (cb.DroppedDown || e.Alt)) return;
                    if (sender is ComboBox) return;
                    EndEditing(true); Navigate(e.KeyCode == Keys.Up ? -1 : 1, 0, false); break;
                default: return;
            }
            e.Handled = true; e.SuppressKeyPress = true;
        }

        private void Editor_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (_editor != sender) return;
            var k = new KeyPressEditEventArgs(_editRow, _editCol, e);
            KeyPressEdit?.Invoke(this, k);
            if (k.Handled) e.Handled = true;
            if (e.KeyChar == '\r' || e.KeyChar == '\t' || e.KeyChar == (char)27) e.Handled = true;
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (_editor != null && (keyData & Keys.KeyCode) == Keys.Tab && (keyData & (Keys.Control | Keys.Alt)) == 0)
            {
                Editor_KeyDown(_editor, new KeyEventArgs(keyData));
                return true;
            }
            if (_editor != null && (keyData == Keys.Enter || keyData == Keys.Escape))
            {
                Editor_KeyDown(_editor, new KeyEventArgs(keyData));
                return true;
            }
            return base.ProcessDialogKey(keyData);
        }
    }
}
