// Stands in for the ComponentOne FlexGrid (C1.Win.C1FlexGrid): cell styles, cell ranges and their collections.
using System;
using System.Collections.Generic;
using System.Drawing;
using C1.Win.C1FlexGrid.Classic;

namespace C1.Win.C1FlexGrid
{
    /// <summary>A named set of display attributes. Not tied to one grid: a style of one grid may be set on another.</summary>
    public class CellStyle
    {
        /// <summary>
        /// This stub keeps only back colour, fore colour, font and alignment. The library's
        /// CellStyle also carries borders, margins, format, data type, word wrap and image
        /// alignment.
        /// </summary>
        private Color _back = Color.Empty, _fore = Color.Empty;
        private Font _font;
        private TextAlignEnum? _align;
        internal CellStyle BasedOn;

        internal CellStyle(string name, CellStyle basedOn) { Name = name; BasedOn = basedOn; }

        public string Name { get; }
        public Color BackColor { get => !_back.IsEmpty ? _back : BasedOn?.BackColor ?? Color.Empty; set => _back = value; }
        public Color ForeColor { get => !_fore.IsEmpty ? _fore : BasedOn?.ForeColor ?? Color.Empty; set => _fore = value; }
        public Font Font { get => _font ?? BasedOn?.Font ?? System.Windows.Forms.Control.DefaultFont; set => _font = value; }
        public TextAlignEnum TextAlign { get => _align ?? BasedOn?.TextAlign ?? TextAlignEnum.GeneralCenter; set => _align = value; }
        internal bool HasFont => _font != null || (BasedOn != null && BasedOn.HasFont);
        internal bool HasAlign => _align.HasValue || (BasedOn != null && BasedOn.HasAlign);
    }

    public class CellStyleCollection
    {
        private readonly Dictionary<string, CellStyle> _styles = new Dictionary<string, CellStyle>(StringComparer.OrdinalIgnoreCase);

        internal CellStyleCollection()
        {
            // Only the ten built-in styles named in CellStyleEnum are created here. The library's
            // collection also holds built-in styles such as GrandTotal and the Subtotal levels.
            var normal = AddNew("Normal", null);
            normal.BackColor = SystemColors.Window;
            normal.ForeColor = SystemColors.WindowText;
            AddNew("Alternate", normal);
            var fix = AddNew("Fixed", normal);
            fix.BackColor = SystemColors.Control;
            fix.ForeColor = SystemColors.ControlText;
            var hi = AddNew("Highlight", normal);
            hi.BackColor = SystemColors.Highlight;
            hi.ForeColor = SystemColors.HighlightText;
            AddNew("Focus", normal);
            AddNew("Editor", normal);
            AddNew("Search", hi);
            AddNew("Frozen", normal);
            AddNew("NewRow", normal);
            AddNew("EmptyArea", normal).BackColor = SystemColors.AppWorkspace;
        }

        private CellStyle AddNew(string name, CellStyle basedOn)
        {
            var s = new CellStyle(name, basedOn);
            _styles[name] = s;
            return s;
        }

        public CellStyle this[string name] => name != null && _styles.TryGetValue(name, out var s) ? s : null;
        public CellStyle this[CellStyleEnum e] => this[e.ToString()];
        internal CellStyle Normal => this["Normal"];
        internal CellStyle Fixed => this["Fixed"];
        internal CellStyle Highlight => this["Highlight"];

        /// <summary>Adds a style that starts as a copy of basedOn (its own properties then override).</summary>
        public CellStyle Add(string name, CellStyle basedOn)
        {
            var s = new CellStyle(name, null);
            if (basedOn != null)
            {
                s.BackColor = basedOn.BackColor;
                s.ForeColor = basedOn.ForeColor;
                s.Font = basedOn.Font;
                if (basedOn.HasAlign) s.TextAlign = basedOn.TextAlign;
            }
            else s.BasedOn = Normal;
            _styles[name] = s;
            return s;
        }
    }

    /// <summary>A block of cells of one grid. A class (not a structure) so that <c>grid.GetCellRange(...).Style = s</c> compiles from VB.</summary>
    public class CellRange
    {
        /// <summary>
        /// This stub keeps only the corners, their ordered edges and Style. The library's CellRange
        /// also has members such as Data, Clip, Image, Checkbox and UserData.
        /// </summary>
        private readonly Classic.C1FlexGridClassic _grid;
        public int r1, c1, r2, c2;

        internal CellRange(Classic.C1FlexGridClassic grid, int row1, int col1, int row2, int col2)
        {
            _grid = grid; r1 = row1; c1 = col1; r2 = row2; c2 = col2;
        }

        public int TopRow => Math.Min(r1, r2);
        public int BottomRow => Math.Max(r1, r2);
        public int LeftCol => Math.Min(c1, c2);
        public int RightCol => Math.Max(c1, c2);
        internal bool Contains(int row, int col) => row >= TopRow && row <= BottomRow && col >= LeftCol && col <= RightCol;

        public CellStyle Style
        {
            get => _grid?.GetCellStyle(TopRow, LeftCol);
            set { for (int r = TopRow; r <= BottomRow; r++) for (int c = LeftCol; c <= RightCol; c++) _grid?.SetCellStyle(r, c, value); }
        }
    }

    public class CellRangeCollection
    {
        private readonly List<CellRange> _list = new List<CellRange>();
        private readonly Action _changed;
        internal CellRangeCollection(Action changed) { _changed = changed; }
        public int Add(CellRange range) { _list.Add(range); _changed(); return _list.Count - 1; }
        public void Clear() { _list.Clear(); _changed(); }
        internal CellRange Find(int row, int col)
        {
            for (int i = _list.Count - 1; i >= 0; i--) if (_list[i].Contains(row, col)) return _list[i];
            return null;
        }
    }
}
