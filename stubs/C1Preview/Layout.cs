// Stands in for ComponentOne PrintDocument (C1.C1Preview): the layout of render objects into bands and pages.
// All lengths here are points (1/72 inch).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace C1.C1Preview
{
    /// <summary>What a page draw needs to know: its number and the page count (for [PageNo] and [PageCount]).</summary>
    internal class PageContext
    {
        public int PageNo;
        public int PageCount;
    }

    /// <summary>A piece of an object that is not split across pages.</summary>
    internal class Band
    {
        public double Height;
        public Action<ICanvas, double, double, PageContext> Paint;
    }

    internal class PlacedBand
    {
        public Band Band;
        public double X, Y;
    }

    /// <summary>One generated page.</summary>
    internal class PageInfo
    {
        public PageLayout Layout;
        public double Width, Height, Left, Top, Right, Bottom, HeaderHeight, FooterHeight;
        public bool Landscape;
        public int Number;
        public readonly List<PlacedBand> Bands = new List<PlacedBand>();
    }

    /// <summary>Measures objects, splits them into bands and places the bands on pages.</summary>
    internal class LayoutEngine
    {
        private readonly C1PrintDocument _doc;

        public LayoutEngine(C1PrintDocument doc) { _doc = doc; }

        // ---- inherited style ----

        public Font InheritedFont(RenderObject o)
        {
            var chain = new List<RenderObject>();
            for (var p = o.Parent; p != null; p = p.Parent) chain.Add(p);
            Font f = _doc.Style.Font ?? new Font("Arial", 10f);
            for (int i = chain.Count - 1; i >= 0; i--) if (chain[i].Style.Font != null) f = chain[i].Style.Font;
            return f;
        }

        public Color InheritedColor(RenderObject o)
        {
            var chain = new List<RenderObject>();
            for (var p = o.Parent; p != null; p = p.Parent) chain.Add(p);
            Color c = _doc.Style.TextColor.IsEmpty ? Color.Black : _doc.Style.TextColor;
            for (int i = chain.Count - 1; i >= 0; i--) if (!chain[i].Style.TextColor.IsEmpty) c = chain[i].Style.TextColor;
            return c;
        }

        private static Font FontOf(RenderObject o, Font inherited) { return o.Style.Font ?? inherited; }
        private static Color ColorOf(RenderObject o, Color inherited) { return o.Style.TextColor.IsEmpty ? inherited : o.Style.TextColor; }

        private static double Pt(Unit u) { return u.IsAbsolute ? u.Points : 0; }

        // ---- measuring ----

        /// <summary>Height of the object with its padding, at the given outer width.</summary>
        public double MeasureOuter(RenderObject o, double width, Font font, Color color)
        {
            if (o.Height.IsAbsolute) return o.Height.Points;
            var pad = o.Style.Padding;
            double inner = Math.Max(0, OuterWidth(o, width) - Pt(pad.Left) - Pt(pad.Right));
            return Pt(pad.Top) + Pt(pad.Bottom) + MeasureContent(o, inner, FontOf(o, font), ColorOf(o, color));
        }

        /// <summary>The width an object takes: its own Width when set, else all it is given.</summary>
        private static double OuterWidth(RenderObject o, double avail)
        {
            if (o.Width.IsAbsolute) return o.Width.Points;
            var img = o as RenderImage;
            if (img != null && img.Image != null) return Math.Min(avail, ImageNaturalSize(img.Image).Width);
            return avail;
        }

        private double MeasureContent(RenderObject o, double width, Font font, Color color)
        {
            if (o is RenderText)
                return TextLines(((RenderText)o).Text, font, width).Count * Measure.LineHeight(font);
            if (o is RenderImage)
                return ImageSize((RenderImage)o, width).Height;
            if (o is RenderTable)
                return TableLayoutOf((RenderTable)o, width, font, color).RowHeights.Sum();
            if (o is RenderRectangle)
                return 0;
            // area: children that flow
            double h = 0;
            foreach (RenderObject c in o.Children)
            {
                if (c.X.IsAbsolute || c.Y.IsAbsolute) continue;
                h += MeasureOuter(c, width, font, color);
            }
            return h;
        }

        // ---- text ----

        internal static List<string> TextLines(string text, Font font, double width)
        {
            var lines = new List<string>();
            string[] paras = (text ?? "").Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
            foreach (string para in paras)
            {
                if (width <= 0 || Measure.TextWidth(para, font) <= width) { lines.Add(para); continue; }
                string line = "";
                foreach (string word in para.Split(' '))
                {
                    string tryLine = line.Length == 0 ? word : line + " " + word;
                    if (Measure.TextWidth(tryLine, font) <= width || line.Length == 0)
                    {
                        line = tryLine;
                        // a single word wider than the line is cut by characters
                        while (Measure.TextWidth(line, font) > width && line.Length > 1)
                        {
                            int n = line.Length - 1;
                            while (n > 1 && Measure.TextWidth(line.Substring(0, n), font) > width) n--;
                            lines.Add(line.Substring(0, n));
                            line = line.Substring(n);
                        }
                    }
                    else
                    {
                        lines.Add(line);
                        line = word;
                    }
                }
                lines.Add(line);
            }
            return lines;
        }

        internal static string Substitute(string text, PageContext ctx)
        {
            if (ctx == null || text == null || text.IndexOf('[') < 0) return text;
            // Only the [PageNo] and [PageCount] tags are replaced in this stub. Other tags that
            // the library defines, such as [PageX] and [PageY], stay in the text unchanged.
            return text.Replace("[PageNo]", ctx.PageNo.ToString()).Replace("[PageCount]", ctx.PageCount.ToString());
        }

        // ---- images ----

        internal static SizeD ImageNaturalSize(Image img)
        {
            double dx = img.HorizontalResolution > 0 ? img.HorizontalResolution : 96;
            double dy = img.VerticalResolution > 0 ? img.VerticalResolution : 96;
            return new SizeD(img.Width / dx * 72.0, img.Height / dy * 72.0);
        }

        private static SizeD ImageSize(RenderImage o, double width)
        {
            if (o.Image == null) return new SizeD(0, 0);
            SizeD n = ImageNaturalSize(o.Image);
            if (n.Width <= 0 || n.Height <= 0) return new SizeD(0, 0);
            double w = n.Width, h = n.Height;
            if (w > width) { h = h * width / w; w = width; }
            if (w < width && o.Width.IsAbsolute) { h = h * width / w; w = width; }
            return new SizeD(w, h);
        }

        // ---- tables ----

        internal class TableLayout
        {
            public double[] ColWidths;
            public double[] RowHeights;
            public int Rows, Cols;
            public List<TableCell> Cells = new List<TableCell>();
        }

        /// <summary>The table's CellStyle with what the cell's own style sets laid over it.</summary>
        private static Style CellStyleOf(RenderTable t, TableCell c)
        {
            Style own = c.OwnStyle;
            if (own == null) return t.CellStyle;
            Style s = t.CellStyle.Clone();
            if (own.Font != null) s.Font = own.Font;
            if (!own.TextColor.IsEmpty) s.TextColor = own.TextColor;
            if (!own.BackColor.IsEmpty) s.BackColor = own.BackColor;
            if (own.TextAlignHorz != AlignHorzEnum.Left) s.TextAlignHorz = own.TextAlignHorz;
            if (own.TextAlignVert != AlignVertEnum.Top) s.TextAlignVert = own.TextAlignVert;
            if (!own.Padding.Top.IsEmpty) s.Padding.Top = own.Padding.Top;
            if (!own.Padding.Bottom.IsEmpty) s.Padding.Bottom = own.Padding.Bottom;
            if (!own.Padding.Left.IsEmpty) s.Padding.Left = own.Padding.Left;
            if (!own.Padding.Right.IsEmpty) s.Padding.Right = own.Padding.Right;
            return s;
        }

        internal TableLayout TableLayoutOf(RenderTable t, double width, Font font, Color color)
        {
            var L = new TableLayout();
            foreach (var kv in t.Cells.Map)
            {
                TableCell c = kv.Value;
                L.Cells.Add(c);
                L.Rows = Math.Max(L.Rows, c.Row + Math.Max(1, c.SpanRows));
                L.Cols = Math.Max(L.Cols, c.Col + Math.Max(1, c.SpanCols));
            }
            L.Cols = Math.Max(L.Cols, t.Cols.Count);
            L.Rows = Math.Max(L.Rows, t.Rows.Count);

            // columns: fixed sizes first, the rest share what is left
            L.ColWidths = new double[L.Cols];
            double fixedSum = 0; int autoCount = 0;
            for (int i = 0; i < L.Cols; i++)
            {
                TableVector v = t.Cols.Get(i);
                if (v != null && v.Size.IsAbsolute) { L.ColWidths[i] = Math.Max(0, v.Size.Points); fixedSum += L.ColWidths[i]; }
                else autoCount++;
            }
            if (autoCount > 0)
            {
                double share = Math.Max(0, (width - fixedSum) / autoCount);
                for (int i = 0; i < L.Cols; i++)
                {
                    TableVector v = t.Cols.Get(i);
                    if (v == null || !v.Size.IsAbsolute) L.ColWidths[i] = share;
                }
            }

            // rows: fixed heights, else the tallest one-row cell; spanning cells stretch their last row
            L.RowHeights = new double[L.Rows];
            var fixedRow = new bool[L.Rows];
            for (int r = 0; r < L.Rows; r++)
            {
                TableVector v = t.Rows.Get(r);
                if (v != null && v.Size.IsAbsolute) { L.RowHeights[r] = v.Size.Points; fixedRow[r] = true; }
            }
            var spanning = new List<Tuple<TableCell, double>>();
            foreach (TableCell c in L.Cells)
            {
                double h = CellHeight(t, c, L, font, color);
                if (Math.Max(1, c.SpanRows) == 1) { if (!fixedRow[c.Row]) L.RowHeights[c.Row] = Math.Max(L.RowHeights[c.Row], h); }
                else spanning.Add(Tuple.Create(c, h));
            }
            foreach (var s in spanning)
            {
                int last = Math.Min(L.Rows - 1, s.Item1.Row + s.Item1.SpanRows - 1);
                double sum = 0;
                for (int r = s.Item1.Row; r <= last; r++) sum += L.RowHeights[r];
                if (sum < s.Item2 && !fixedRow[last]) L.RowHeights[last] += s.Item2 - sum;
            }
            return L;
        }

        private double CellWidth(TableCell c, TableLayout L)
        {
            double w = 0;
            for (int i = c.Col; i < Math.Min(L.Cols, c.Col + Math.Max(1, c.SpanCols)); i++) w += L.ColWidths[i];
            return w;
        }

        private double CellHeight(RenderTable t, TableCell c, TableLayout L, Font font, Color color)
        {
            Style cs = CellStyleOf(t, c);
            double h = Pt(cs.Padding.Top) + Pt(cs.Padding.Bottom);
            if (c.RenderObject != null)
            {
                double w = Math.Max(0, CellWidth(c, L) - Pt(cs.Padding.Left) - Pt(cs.Padding.Right));
                h += MeasureOuter(c.RenderObject, w, cs.Font ?? font, cs.TextColor.IsEmpty ? color : cs.TextColor);
            }
            return h;
        }

        /// <summary>Splits a table into bands of rows that no row span crosses.</summary>
        private List<Band> TableBands(RenderTable t, double width, Font font, Color color)
        {
            TableLayout L = TableLayoutOf(t, width, font, color);
            var bands = new List<Band>();
            int start = 0;
            while (start < L.Rows)
            {
                int end = start;
                for (int r = start; r <= end && r < L.Rows; r++)
                    foreach (TableCell c in L.Cells)
                        if (c.Row == r) end = Math.Max(end, Math.Min(L.Rows - 1, c.Row + Math.Max(1, c.SpanRows) - 1));
                int r0 = start, r1 = end;
                double h = 0;
                for (int r = r0; r <= r1; r++) h += L.RowHeights[r];
                bands.Add(new Band
                {
                    Height = h,
                    Paint = (cv, x, y, ctx) => PaintTableRows(t, L, r0, r1, cv, x, y, font, color, ctx)
                });
                start = end + 1;
            }
            return bands;
        }

        private void PaintTableRows(RenderTable t, TableLayout L, int r0, int r1, ICanvas cv, double x, double y, Font font, Color color, PageContext ctx)
        {
            var rowTop = new double[L.Rows + 1];
            rowTop[r0] = y;
            for (int r = r0; r <= r1; r++) rowTop[r + 1] = rowTop[r] + L.RowHeights[r];
            var colLeft = new double[L.Cols + 1];
            colLeft[0] = x;
            for (int i = 0; i < L.Cols; i++) colLeft[i + 1] = colLeft[i] + L.ColWidths[i];

            foreach (TableCell c in L.Cells)
            {
                if (c.Row < r0 || c.Row > r1) continue;
                int lastRow = Math.Min(r1, c.Row + Math.Max(1, c.SpanRows) - 1);
                int lastCol = Math.Min(L.Cols - 1, c.Col + Math.Max(1, c.SpanCols) - 1);
                double cx = colLeft[c.Col], cy = rowTop[c.Row];
                double cw = colLeft[lastCol + 1] - cx, ch = rowTop[lastRow + 1] - cy;
                Style cs = CellStyleOf(t, c);
                if (!cs.BackColor.IsEmpty) cv.FillRect(cs.BackColor, cx, cy, cw, ch);
                if (c.RenderObject == null) continue;
                double ix = cx + Pt(cs.Padding.Left), iy = cy + Pt(cs.Padding.Top);
                double iw = Math.Max(0, cw - Pt(cs.Padding.Left) - Pt(cs.Padding.Right));
                double ih = Math.Max(0, ch - Pt(cs.Padding.Top) - Pt(cs.Padding.Bottom));
                Font f = cs.Font ?? font;
                Color col = cs.TextColor.IsEmpty ? color : cs.TextColor;
                RenderObject o = c.RenderObject;
                double oh = MeasureOuter(o, iw, f, col);
                AlignVertEnum va = o.Style.TextAlignVert != AlignVertEnum.Top ? o.Style.TextAlignVert : cs.TextAlignVert;
                if (va == AlignVertEnum.Center) iy += Math.Max(0, (ih - oh) / 2);
                else if (va == AlignVertEnum.Bottom) iy += Math.Max(0, ih - oh);
                PaintOuter(o, cv, ix, iy, iw, oh, f, col, ctx);
            }

            // grid lines and outer border
            TableBorders g = t.Style.GridLines;
            double top = rowTop[r0], bottom = rowTop[r1 + 1], left = colLeft[0], right = colLeft[L.Cols];
            if (g.Vert != null) for (int i = 1; i < L.Cols; i++) cv.DrawLine(g.Vert, colLeft[i], top, colLeft[i], bottom);
            if (g.Horz != null) for (int r = r0 + 1; r <= r1; r++) cv.DrawLine(g.Horz, left, rowTop[r], right, rowTop[r]);
            if (g.Left != null) cv.DrawLine(g.Left, left, top, left, bottom);
            if (g.Right != null) cv.DrawLine(g.Right, right, top, right, bottom);
            LineDef topLine = r0 == 0 ? g.Top : g.Horz;
            if (topLine != null) cv.DrawLine(topLine, left, top, right, top);
            if (g.Bottom != null && r1 == L.Rows - 1) cv.DrawLine(g.Bottom, left, bottom, right, bottom);
        }

        // ---- painting ----

        /// <summary>Paints an object (background, borders, padding and content) in the given box.</summary>
        public void PaintOuter(RenderObject o, ICanvas cv, double x, double y, double width, double height, Font font, Color color, PageContext ctx)
        {
            Font f = FontOf(o, font);
            Color col = ColorOf(o, color);
            double w = OuterWidth(o, width);
            if (o is RenderImage && o.Style.TextAlignHorz == AlignHorzEnum.Center) x += (width - w) / 2;
            else if (o is RenderImage && o.Style.TextAlignHorz == AlignHorzEnum.Right) x += width - w;
            if (!o.Style.BackColor.IsEmpty) cv.FillRect(o.Style.BackColor, x, y, w, height);
            var pad = o.Style.Padding;
            double ix = x + Pt(pad.Left), iy = y + Pt(pad.Top);
            double iw = Math.Max(0, w - Pt(pad.Left) - Pt(pad.Right));
            double ih = Math.Max(0, height - Pt(pad.Top) - Pt(pad.Bottom));
            PaintContent(o, cv, ix, iy, iw, ih, f, col, ctx);
            PaintBorders(o.Style.Borders, cv, x, y, w, height);
        }

        private static void PaintBorders(Borders b, ICanvas cv, double x, double y, double w, double h)
        {
            if (b.Top != null) cv.DrawLine(b.Top, x, y, x + w, y);
            if (b.Bottom != null) cv.DrawLine(b.Bottom, x, y + h, x + w, y + h);
            if (b.Left != null) cv.DrawLine(b.Left, x, y, x, y + h);
            if (b.Right != null) cv.DrawLine(b.Right, x + w, y, x + w, y + h);
        }

        private void PaintContent(RenderObject o, ICanvas cv, double x, double y, double w, double h, Font font, Color color, PageContext ctx)
        {
            var text = o as RenderText;
            if (text != null)
            {
                double lh = Measure.LineHeight(font);
                double ly = y;
                foreach (string line in TextLines(Substitute(text.Text, ctx), font, w))
                {
                    PaintLine(line, o.Style.TextAlignHorz, cv, x, ly, w, font, color);
                    ly += lh;
                }
                return;
            }
            var img = o as RenderImage;
            if (img != null)
            {
                if (img.Image == null) return;
                SizeD s = ImageSize(img, w);
                cv.DrawImage(img.Image, x, y, s.Width, s.Height);
                return;
            }
            var table = o as RenderTable;
            if (table != null)
            {
                double ty = y;
                foreach (Band b in TableBands(table, w, font, color)) { b.Paint(cv, x, ty, ctx); ty += b.Height; }
                return;
            }
            var rect = o as RenderRectangle;
            if (rect != null)
            {
                if (!rect.FillColor.IsEmpty) cv.FillRect(rect.FillColor, x, y, w, h);
                if (rect.LineDef != null) cv.DrawRect(rect.LineDef, x, y, w, h);
                return;
            }
            PaintChildren(o, cv, x, y, w, h, font, color, ctx);
        }

        /// <summary>Children of an area: placed ones at their X/Y, the others one below another; lower ZOrder first.</summary>
        private void PaintChildren(RenderObject o, ICanvas cv, double x, double y, double w, double h, Font font, Color color, PageContext ctx)
        {
            var items = new List<Tuple<RenderObject, double, double, double, double>>();
            double fy = y;
            foreach (RenderObject c in o.Children)
            {
                if (c.X.IsAbsolute || c.Y.IsAbsolute)
                {
                    double cx = x + Pt(c.X), cy = y + Pt(c.Y);
                    double cw = c.Width.IsAbsolute ? c.Width.Points : Math.Max(0, w - Pt(c.X));
                    double ch = c.Height.IsAbsolute ? c.Height.Points : MeasureOuter(c, cw, font, color);
                    items.Add(Tuple.Create(c, cx, cy, cw, ch));
                }
                else
                {
                    double cw = c.Width.IsAbsolute ? c.Width.Points : w;
                    double ch = MeasureOuter(c, cw, font, color);
                    items.Add(Tuple.Create(c, x, fy, cw, ch));
                    fy += ch;
                }
            }
            foreach (var it in items.Select((t, i) => new { t, i }).OrderBy(a => a.t.Item1.ZOrder).ThenBy(a => a.i))
                PaintOuter(it.t.Item1, cv, it.t.Item2, it.t.Item3, it.t.Item4, it.t.Item5, font, color, ctx);
        }

        private static void PaintLine(string line, AlignHorzEnum align, ICanvas cv, double x, double y, double w, Font font, Color color)
        {
            if (line.Length == 0) return;
            double lw = Measure.TextWidth(line, font);
            if (align == AlignHorzEnum.Center) x += (w - lw) / 2;
            else if (align == AlignHorzEnum.Right) x += w - lw;
            cv.DrawText(line, font, color, x, y);
        }

        // ---- bands and pages ----

        /// <summary>Splits a body object into bands: lines of text, groups of table rows, or the whole object.</summary>
        private List<Band> BandsOf(RenderObject o, double width, Font font, Color color)
        {
            Font f = FontOf(o, font);
            Color col = ColorOf(o, color);
            var pad = o.Style.Padding;
            double padT = Pt(pad.Top), padB = Pt(pad.Bottom), padL = Pt(pad.Left);
            double w = OuterWidth(o, width);
            double iw = Math.Max(0, w - padL - Pt(pad.Right));
            var bands = new List<Band>();
            bool plain = o.Style.BackColor.IsEmpty && o.Style.Borders.Top == null && o.Style.Borders.Bottom == null
                         && o.Style.Borders.Left == null && o.Style.Borders.Right == null && !o.Height.IsAbsolute;
            var text = o as RenderText;
            if (plain && o is RenderTable)
                bands.AddRange(TableBands((RenderTable)o, iw, f, col));
            else if (plain && text != null && text.Text.IndexOf('[') < 0)
            {
                double lh = Measure.LineHeight(f);
                foreach (string line in TextLines(text.Text, f, iw))
                {
                    string l = line;
                    bands.Add(new Band { Height = lh, Paint = (cv, x, y, ctx) => PaintLine(l, o.Style.TextAlignHorz, cv, x, y, iw, f, col) });
                }
            }
            else
            {
                double h = MeasureOuter(o, width, font, color);
                bands.Add(new Band { Height = h, Paint = (cv, x, y, ctx) => PaintOuter(o, cv, x, y, width, h, font, color, ctx) });
                return bands;
            }
            if (bands.Count == 0) bands.Add(new Band { Height = 0, Paint = (cv, x, y, ctx) => { } });
            // padding: the first band starts lower, the last one ends lower
            if (padT > 0 || padL > 0)
            {
                Band first = bands[0];
                var p0 = first.Paint;
                first.Height += padT;
                first.Paint = (cv, x, y, ctx) => p0(cv, x + padL, y + padT, ctx);
                for (int i = 1; i < bands.Count; i++)
                {
                    var pi = bands[i].Paint;
                    bands[i].Paint = (cv, x, y, ctx) => pi(cv, x + padL, y, ctx);
                }
            }
            bands[bands.Count - 1].Height += padB;
            return bands;
        }

        private PageInfo NewPage(int index)
        {
            PageLayouts pls = _doc.PageLayouts;
            PageLayout layout = (index == 0 && pls.FirstPage != null) ? pls.FirstPage : (pls.Default ?? pls.FirstPage);
            C1PageSettings ps = _doc.SettingsOf(layout);
            var p = new PageInfo
            {
                Layout = layout,
                Width = ps.Width.Points,
                Height = ps.Height.Points,
                Left = ps.LeftMargin.Points,
                Right = ps.RightMargin.Points,
                Top = ps.TopMargin.Points,
                Bottom = ps.BottomMargin.Points,
                Landscape = ps.Landscape
            };
            Font f = _doc.Style.Font;
            Color c = _doc.Style.TextColor;
            double bw = Math.Max(0, p.Width - p.Left - p.Right);
            if (layout != null && layout.PageHeader != null) p.HeaderHeight = MeasureOuter(layout.PageHeader, bw, f, c);
            if (layout != null && layout.PageFooter != null) p.FooterHeight = MeasureOuter(layout.PageFooter, bw, f, c);
            return p;
        }

        internal double BodyWidth(PageInfo p) { return Math.Max(0, p.Width - p.Left - p.Right); }

        /// <summary>Places the body's objects on pages and records each object's first and last page.</summary>
        public List<PageInfo> Paginate()
        {
            var pages = new List<PageInfo>();
            var numberChanges = new Dictionary<int, PageNumberingChange>();
            PageInfo page = NewPage(0);
            pages.Add(page);
            double y = page.Top + page.HeaderHeight;
            Font font = _doc.Style.Font;
            Color color = _doc.Style.TextColor;

            foreach (RenderObject o in _doc.Body.Children)
            {
                o.FirstFragment = null;
                o.LastFragment = null;
                List<Band> bands = BandsOf(o, BodyWidth(page), font, color);
                // An object that fits on a page is kept together: when the rest of this page is too short it
                // starts on the next page. Only an object taller than a page is split across pages.
                double total = bands.Sum(b => b.Height);
                if (page.Bands.Count > 0 && y + total > page.Height - page.Bottom - page.FooterHeight + 0.01)
                {
                    PageInfo next = NewPage(pages.Count);
                    if (total <= next.Height - next.Bottom - next.FooterHeight - next.Top - next.HeaderHeight + 0.01)
                    {
                        page = next;
                        pages.Add(page);
                        y = page.Top + page.HeaderHeight;
                    }
                }
                foreach (Band b in bands)
                {
                    double bottom = page.Height - page.Bottom - page.FooterHeight;
                    bool pageEmpty = page.Bands.Count == 0;
                    if (y + b.Height > bottom + 0.01 && !pageEmpty)
                    {
                        page = NewPage(pages.Count);
                        pages.Add(page);
                        y = page.Top + page.HeaderHeight;
                    }
                    page.Bands.Add(new PlacedBand { Band = b, X = page.Left, Y = y });
                    y += b.Height;
                    int index = pages.Count - 1;
                    if (o.FirstFragment == null)
                    {
                        o.FirstFragment = new RenderFragment(o, index);
                        if (o.PageNumberingChange != null && !numberChanges.ContainsKey(index)) numberChanges[index] = o.PageNumberingChange;
                    }
                    o.LastFragment = new RenderFragment(o, index);
                }
            }

            int number = 0;
            for (int i = 0; i < pages.Count; i++)
            {
                number++;
                PageNumberingChange ch;
                if (numberChanges.TryGetValue(i, out ch))
                {
                    if (ch.Mode == PageNumberingChangeModeEnum.SetValue) number = ch.Value;
                    else if (ch.Mode == PageNumberingChangeModeEnum.Increment) number += ch.Value;
                }
                pages[i].Number = number;
            }
            return pages;
        }
    }

    /// <summary>Text measurement in points through GDI+. Fonts are used in pixel units of the size of their points
    /// (libgdiplus measures point-sized fonts as if the screen had 96 dpi whatever the graphics; pixel fonts it takes as given).</summary>
    internal static class Measure
    {
        private static readonly object _lock = new object();
        private static Graphics _g;
        private static readonly StringFormat _format = MakeFormat();
        private static readonly Dictionary<Tuple<Font, float>, Font> _fonts = new Dictionary<Tuple<Font, float>, Font>();

        private static StringFormat MakeFormat()
        {
            var f = (StringFormat)StringFormat.GenericTypographic.Clone();
            f.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap;
            return f;
        }

        internal static StringFormat Format { get { return _format; } }

        /// <summary>The font in pixel units, sized points × pixelsPerPoint.</summary>
        internal static Font PixelFont(Font font, float pixelsPerPoint)
        {
            var key = Tuple.Create(font, pixelsPerPoint);
            lock (_lock)
            {
                Font f;
                if (!_fonts.TryGetValue(key, out f))
                {
                    f = new Font(font.FontFamily, Math.Max(0.1f, font.SizeInPoints * pixelsPerPoint), font.Style, GraphicsUnit.Pixel);
                    _fonts[key] = f;
                }
                return f;
            }
        }

        private static Graphics G
        {
            get
            {
                if (_g == null)
                {
                    _g = Graphics.FromImage(new Bitmap(1, 1));
                    _g.PageUnit = GraphicsUnit.Pixel;
                }
                return _g;
            }
        }

        public static double TextWidth(string s, Font font)
        {
            if (string.IsNullOrEmpty(s)) return 0;
            lock (_lock) return G.MeasureString(s, PixelFont(font, 1f), PointF.Empty, _format).Width;
        }

        public static double LineHeight(Font font)
        {
            lock (_lock) return PixelFont(font, 1f).GetHeight(G);
        }
    }
}
