// Stands in for ComponentOne PrintDocument (C1.C1Preview): the render objects (text, paragraph, image, table,
// area, rectangle), their styles, and page layouts. Laid out by Layout.cs, drawn by Painter.cs.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;

namespace C1.C1Preview
{
    public enum AlignHorzEnum { Left, Center, Right, Justify }
    public enum AlignVertEnum { Top, Center, Bottom, Justify }
    public enum PageNumberingChangeModeEnum { None, Increment, SetValue }

    /// <summary>A line: width, colour and dash style.</summary>
    public class LineDef
    {
        public LineDef(Unit width, Color color) : this(width, color, DashStyle.Solid) { }
        public LineDef(Unit width, Color color, DashStyle dashStyle) { Width = width; Color = color; DashStyle = dashStyle; }
        public Unit Width { get; set; }
        public Color Color { get; set; }
        public DashStyle DashStyle { get; set; }
    }

    /// <summary>Top, bottom, left and right spacing (padding).</summary>
    public class Spacing
    {
        public Unit Top { get; set; }
        public Unit Bottom { get; set; }
        public Unit Left { get; set; }
        public Unit Right { get; set; }
        public Unit All { set { Top = value; Bottom = value; Left = value; Right = value; } }
        internal Spacing Clone() { return (Spacing)MemberwiseClone(); }
    }

    /// <summary>The four borders of an object; Nothing means no line.</summary>
    public class Borders
    {
        public LineDef Top { get; set; }
        public LineDef Bottom { get; set; }
        public LineDef Left { get; set; }
        public LineDef Right { get; set; }
        public virtual LineDef All { set { Top = value; Bottom = value; Left = value; Right = value; } }
        internal Borders Clone() { return (Borders)MemberwiseClone(); }
    }

    /// <summary>Table grid lines: the outer four and the inner horizontal and vertical lines.</summary>
    public class TableBorders : Borders
    {
        public LineDef Horz { get; set; }
        public LineDef Vert { get; set; }
        public override LineDef All { set { base.All = value; Horz = value; Vert = value; } }
        internal new TableBorders Clone() { return (TableBorders)MemberwiseClone(); }
    }

    /// <summary>The look of an object. Font and TextColor are taken from the parent when not set.</summary>
    public class Style
    {
        private Spacing _padding = new Spacing();
        private Borders _borders = new Borders();
        private TableBorders _gridLines = new TableBorders();

        public Font Font { get; set; }
        public Color TextColor { get; set; }
        public Color BackColor { get; set; }
        public AlignHorzEnum TextAlignHorz { get; set; }
        public AlignVertEnum TextAlignVert { get; set; }
        public Spacing Padding { get { return _padding; } }
        public Borders Borders { get { return _borders; } }
        public TableBorders GridLines { get { return _gridLines; } }

        internal Style Clone()
        {
            var s = (Style)MemberwiseClone();
            s._padding = _padding.Clone();
            s._borders = _borders.Clone();
            s._gridLines = _gridLines.Clone();
            return s;
        }
    }

    /// <summary>Where an object landed after Generate: its page (0-based).</summary>
    public class RenderFragment
    {
        internal RenderFragment(RenderObject owner, int pageIndex) { RenderObject = owner; PageIndex = pageIndex; }
        public RenderObject RenderObject { get; private set; }
        public int PageIndex { get; private set; }
    }

    /// <summary>Restarts or advances page numbering at the page where an object starts.</summary>
    public class PageNumberingChange
    {
        public PageNumberingChange() { }
        public PageNumberingChange(PageNumberingChangeModeEnum mode, int value) { Mode = mode; Value = value; }
        public PageNumberingChangeModeEnum Mode { get; set; }
        public int Value { get; set; }
    }

    /// <summary>The base of everything placed in a document.</summary>
    public abstract class RenderObject
    {
        private Style _style = new Style();
        private RenderObjectCollection _children;

        protected RenderObject() { _children = new RenderObjectCollection(this); }

        public Style Style { get { return _style; } }
        public RenderObjectCollection Children { get { return _children; } }
        public RenderObject Parent { get; internal set; }
        public string Name { get; set; }
        public Unit X { get; set; }
        public Unit Y { get; set; }
        public Unit Width { get; set; }
        public Unit Height { get; set; }
        public int ZOrder { get; set; }
        public PageNumberingChange PageNumberingChange { get; set; }
        public RenderFragment FirstFragment { get; internal set; }
        public RenderFragment LastFragment { get; internal set; }

        /// <summary>The document this object is in (through its parents), or Nothing.</summary>
        public C1PrintDocument Document
        {
            get
            {
                RenderObject o = this;
                while (o.Parent != null) o = o.Parent;
                var body = o as RenderBody;
                if (body != null) return body.Owner;
                return OwnerDocument;
            }
        }
        internal C1PrintDocument OwnerDocument { get; set; }

        /// <summary>The size of the object's content (its own padding not counted) at the given width (Auto: the body width),
        /// in the document's ResolvedUnit. The object must be in a document.</summary>
        public SizeD CalcSize(Unit width, Unit height)
        {
            C1PrintDocument doc = Document;
            if (doc == null) throw new InvalidOperationException("The object must be added to a document before its size is calculated.");
            return doc.CalcSizeOf(this, width, height);
        }

        /// <summary>A deep copy (images and fonts are shared).</summary>
        internal RenderObject CloneTree()
        {
            var c = (RenderObject)MemberwiseClone();
            c._style = _style.Clone();
            c.Parent = null;
            c.FirstFragment = null;
            c.LastFragment = null;
            c._children = new RenderObjectCollection(c);
            foreach (RenderObject child in _children) c._children.Add(child.CloneTree());
            c.CloneContent(this);
            return c;
        }

        /// <summary>Copies what a derived class holds beyond the base fields.</summary>
        internal virtual void CloneContent(RenderObject source) { }
    }

    /// <summary>The children of a render object, in order.</summary>
    public class RenderObjectCollection : IEnumerable
    {
        private readonly RenderObject _owner;
        private readonly List<RenderObject> _list = new List<RenderObject>();

        internal RenderObjectCollection(RenderObject owner) { _owner = owner; }

        public int Count { get { return _list.Count; } }
        public RenderObject this[int index] { get { return _list[index]; } }

        public int Add(RenderObject obj)
        {
            obj.Parent = _owner;
            _list.Add(obj);
            return _list.Count - 1;
        }

        public void Remove(RenderObject obj)
        {
            if (_list.Remove(obj)) obj.Parent = null;
        }

        public IEnumerator GetEnumerator() { return _list.GetEnumerator(); }
        internal List<RenderObject> Items { get { return _list; } }
    }

    /// <summary>A run of text. "[PageNo]" and "[PageCount]" are replaced when the page is drawn.</summary>
    public class RenderText : RenderObject
    {
        public RenderText() { Text = ""; }
        public RenderText(string text) { Text = text ?? ""; }
        public string Text { get; set; }
    }

    /// <summary>A paragraph of text (laid out like RenderText).</summary>
    public class RenderParagraph : RenderText
    {
        public RenderParagraph() { }
    }

    /// <summary>An image; drawn at its own size, scaled down to the width it has.</summary>
    public class RenderImage : RenderObject
    {
        public RenderImage() { }
        public RenderImage(Image image) { Image = image; }
        public Image Image { get; set; }
    }

    /// <summary>A container: children with X or Y set are placed there, the others follow one below another.</summary>
    public class RenderArea : RenderObject
    {
        public RenderArea() { }
    }

    /// <summary>The document body.</summary>
    public class RenderBody : RenderArea
    {
        internal RenderBody(C1PrintDocument owner) { Owner = owner; }
        internal C1PrintDocument Owner { get; private set; }
    }

    /// <summary>A rectangle with an outline and an optional fill.</summary>
    public class RenderRectangle : RenderObject
    {
        public RenderRectangle(Unit width, Unit height, LineDef lineDef, Color fillColor) { Width = width; Height = height; LineDef = lineDef; FillColor = fillColor; }
        public RenderRectangle(Unit x, Unit y, Unit width, Unit height, LineDef lineDef) { X = x; Y = y; Width = width; Height = height; LineDef = lineDef; }
        public LineDef LineDef { get; set; }
        public Color FillColor { get; set; }
    }

    /// <summary>A table of cells; columns without a size share the width left.</summary>
    public class RenderTable : RenderObject
    {
        private TableCellCollection _cells;
        private TableVectorCollection _cols = new TableVectorCollection();
        private TableVectorCollection _rows = new TableVectorCollection();
        private Style _cellStyle = new Style();

        public RenderTable() { _cells = new TableCellCollection(this); }

        public TableCellCollection Cells { get { return _cells; } }
        public TableVectorCollection Cols { get { return _cols; } }
        public TableVectorCollection Rows { get { return _rows; } }
        /// <summary>The style of every cell (padding, back colour, alignment) unless the cell sets its own.</summary>
        public Style CellStyle { get { return _cellStyle; } }

        internal override void CloneContent(RenderObject source)
        {
            var src = (RenderTable)source;
            _cellStyle = src._cellStyle.Clone();
            _cols = src._cols.Clone();
            _rows = src._rows.Clone();
            _cells = new TableCellCollection(this);
            foreach (var kv in src._cells.Map)
            {
                var cell = _cells[kv.Key.Item1, kv.Key.Item2];
                cell.SpanRows = kv.Value.SpanRows;
                cell.SpanCols = kv.Value.SpanCols;
                cell.CopyStyle(kv.Value);
                if (kv.Value.RenderObject != null) cell.RenderObject = kv.Value.RenderObject.CloneTree();
            }
        }
    }

    /// <summary>The cells of a table, made on first use.</summary>
    public class TableCellCollection
    {
        private readonly RenderTable _table;
        internal readonly SortedDictionary<Tuple<int, int>, TableCell> Map = new SortedDictionary<Tuple<int, int>, TableCell>();

        internal TableCellCollection(RenderTable table) { _table = table; }

        public TableCell this[int row, int col]
        {
            get
            {
                if (row < 0 || col < 0) throw new ArgumentOutOfRangeException();
                var key = Tuple.Create(row, col);
                TableCell c;
                if (!Map.TryGetValue(key, out c)) { c = new TableCell(_table, row, col); Map[key] = c; }
                return c;
            }
        }
    }

    /// <summary>One table cell: what it shows and how many rows and columns it spans.</summary>
    public class TableCell
    {
        private readonly RenderTable _table;
        private RenderObject _obj;
        private Style _style;

        internal TableCell(RenderTable table, int row, int col) { _table = table; Row = row; Col = col; SpanRows = 1; SpanCols = 1; }

        public int Row { get; private set; }
        public int Col { get; private set; }
        public int SpanRows { get; set; }
        public int SpanCols { get; set; }

        /// <summary>The cell's own style; what it does not set comes from the table's CellStyle.</summary>
        public Style Style { get { if (_style == null) _style = new Style(); return _style; } }
        internal Style OwnStyle { get { return _style; } }
        internal void CopyStyle(TableCell other) { _style = other._style == null ? null : other._style.Clone(); }

        public RenderObject RenderObject
        {
            get { return _obj; }
            set
            {
                if (_obj != null && _obj.Parent == _table) _obj.Parent = null;
                _obj = value;
                if (_obj != null) _obj.Parent = _table;
            }
        }
    }

    /// <summary>A table column or row: its size (Auto when not set).</summary>
    public class TableVector
    {
        public Unit Size { get; set; }
    }

    /// <summary>The columns or rows of a table, made on first use.</summary>
    public class TableVectorCollection
    {
        private readonly List<TableVector> _list = new List<TableVector>();

        public TableVector this[int index]
        {
            get
            {
                while (_list.Count <= index) _list.Add(new TableVector());
                return _list[index];
            }
        }

        public int Count { get { return _list.Count; } }

        internal TableVector Get(int index) { return index < _list.Count ? _list[index] : null; }

        internal TableVectorCollection Clone()
        {
            var c = new TableVectorCollection();
            foreach (var v in _list) { var n = c[c._list.Count]; n.Size = v.Size; }
            return c;
        }
    }

    /// <summary>Paper, orientation and margins.</summary>
    public class C1PageSettings
    {
        private Unit _width, _height;

        public C1PageSettings()
        {
            PaperKind = PaperKind.A4;
            TopMargin = BottomMargin = LeftMargin = RightMargin = new Unit(1, UnitTypeEnum.Inch);
        }

        public bool Landscape { get; set; }
        public PaperKind PaperKind { get; set; }
        public Unit TopMargin { get; set; }
        public Unit BottomMargin { get; set; }
        public Unit LeftMargin { get; set; }
        public Unit RightMargin { get; set; }

        /// <summary>The page width, orientation applied.</summary>
        public Unit Width
        {
            get { if (_width.IsAbsolute) return _width; var s = PaperSizeInches(); return new Unit(Landscape ? s.Height : s.Width, UnitTypeEnum.Inch); }
            set { _width = value; }
        }

        /// <summary>The page height, orientation applied.</summary>
        public Unit Height
        {
            get { if (_height.IsAbsolute) return _height; var s = PaperSizeInches(); return new Unit(Landscape ? s.Width : s.Height, UnitTypeEnum.Inch); }
            set { _height = value; }
        }

        private SizeD PaperSizeInches()
        {
            switch (PaperKind)
            {
                case PaperKind.Letter: case PaperKind.LetterSmall: return new SizeD(8.5, 11);
                case PaperKind.Legal: return new SizeD(8.5, 14);
                case PaperKind.Executive: return new SizeD(7.25, 10.5);
                case PaperKind.A3: return new SizeD(297 / 25.4, 420 / 25.4);
                case PaperKind.A5: return new SizeD(148 / 25.4, 210 / 25.4);
                case PaperKind.B5: return new SizeD(182 / 25.4, 257 / 25.4);
                default: return new SizeD(210 / 25.4, 297 / 25.4); // A4
            }
        }

        internal C1PageSettings Clone() { return (C1PageSettings)MemberwiseClone(); }
    }

    /// <summary>Page settings with the header, footer and watermark drawn on each page that uses the layout.</summary>
    public class PageLayout
    {
        public PageLayout() { }
        public C1PageSettings PageSettings { get; set; }
        public RenderObject PageHeader { get; set; }
        public RenderObject PageFooter { get; set; }
        /// <summary>Drawn under the page content, from the page's top left corner.</summary>
        public RenderObject Watermark { get; set; }

        /// <summary>A deep copy: its header, footer and watermark can be changed without touching this one.</summary>
        public PageLayout Clone()
        {
            var c = new PageLayout();
            c.PageSettings = PageSettings == null ? null : PageSettings.Clone();
            c.PageHeader = PageHeader == null ? null : PageHeader.CloneTree();
            c.PageFooter = PageFooter == null ? null : PageFooter.CloneTree();
            c.Watermark = Watermark == null ? null : Watermark.CloneTree();
            return c;
        }
    }

    /// <summary>The layouts of the first page and of the other pages.</summary>
    public class PageLayouts
    {
        public PageLayout Default { get; set; }
        public PageLayout FirstPage { get; set; }
    }
}
