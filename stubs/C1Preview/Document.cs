// Stands in for ComponentOne PrintDocument (C1.C1Preview.C1PrintDocument): the document, its layout into
// pages (Generate), printing through System.Drawing.Printing and export to PDF (Export).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

namespace C1.C1Preview
{
    /// <summary>A document of render objects, laid out on pages by Generate.</summary>
    public class C1PrintDocument
    {
        private RenderBody _body;
        private Style _style;
        private PageLayouts _pageLayouts;
        private List<PageInfo> _pages = new List<PageInfo>();
        private bool _generated;

        public C1PrintDocument()
        {
            ResolvedUnit = UnitTypeEnum.Twip;
            Reset();
        }

        private void Reset()
        {
            _body = new RenderBody(this);
            _style = new Style();
            _style.Font = new Font("Arial", 10f, FontStyle.Regular, GraphicsUnit.Point);
            _style.TextColor = Color.Black;
            _pageLayouts = new PageLayouts();
            _pageLayouts.Default = new PageLayout { PageSettings = new C1PageSettings() };
            _pages = new List<PageInfo>();
            _generated = false;
        }

        public RenderArea Body { get { return _body; } }
        /// <summary>The root style: its Font and TextColor are used by every object that sets none.</summary>
        public Style Style { get { return _style; } }
        public PageLayouts PageLayouts { get { return _pageLayouts; } }
        /// <summary>The layout of the pages (the same as PageLayouts.Default).</summary>
        public PageLayout PageLayout { get { return _pageLayouts.Default; } set { _pageLayouts.Default = value; } }
        /// <summary>The unit of sizes returned by CalcSize (twips unless set).</summary>
        public UnitTypeEnum ResolvedUnit { get; set; }
        public PageCollection Pages { get { EnsureGenerated(); return new PageCollection(_pages.Count); } }

        /// <summary>Removes all content and goes back to the default page layout.</summary>
        public void Clear() { Reset(); }

        /// <summary>Lays the body out on pages; after this each body object knows its first and last page.</summary>
        public void Generate()
        {
            _pages = new LayoutEngine(this).Paginate();
            _generated = true;
        }

        internal void EnsureGenerated() { if (!_generated) Generate(); }
        internal List<PageInfo> GeneratedPages { get { EnsureGenerated(); return _pages; } }

        internal C1PageSettings SettingsOf(PageLayout layout)
        {
            if (layout != null && layout.PageSettings != null) return layout.PageSettings;
            if (_pageLayouts.Default != null && _pageLayouts.Default.PageSettings != null) return _pageLayouts.Default.PageSettings;
            return new C1PageSettings();
        }

        internal SizeD CalcSizeOf(RenderObject obj, Unit width, Unit height)
        {
            var engine = new LayoutEngine(this);
            C1PageSettings ps = SettingsOf(PageLayout);
            double w = width.IsAbsolute ? width.Points : ps.Width.Points - ps.LeftMargin.Points - ps.RightMargin.Points;
            // The content's height: the object's own padding is space around it and is not counted (a footer
            // table of one 8 pt line measures about 184 twips whatever its top padding).
            double pad = (obj.Style.Padding.Top.IsAbsolute ? obj.Style.Padding.Top.Points : 0)
                       + (obj.Style.Padding.Bottom.IsAbsolute ? obj.Style.Padding.Bottom.Points : 0);
            double h = height.IsAbsolute ? height.Points : engine.MeasureOuter(obj, w, engine.InheritedFont(obj), engine.InheritedColor(obj)) - pad;
            double f = Unit.PerInch(ResolvedUnit) / 72.0;
            return new SizeD(w * f, h * f);
        }

        /// <summary>Makes a System.Drawing.Printing document that prints the pages.</summary>
        internal PrintDocument MakePrintDocument()
        {
            EnsureGenerated();
            var pd = new PrintDocument();
            int next = 0;
            pd.BeginPrint += (s, e) => { next = 0; };
            pd.QueryPageSettings += (s, e) =>
            {
                if (next < _pages.Count) e.PageSettings.Landscape = _pages[next].Landscape;
            };
            pd.PrintPage += (s, e) =>
            {
                if (_pages.Count == 0) { e.HasMorePages = false; return; }
                var g = e.Graphics;
                var state = g.Save();
                // The printer's graphics start at its printable area: the hard margins move back to the paper's corner.
                double ox = pd.PrintController.IsPreview ? 0 : -e.PageSettings.HardMarginX / 100.0 * g.DpiX;
                double oy = pd.PrintController.IsPreview ? 0 : -e.PageSettings.HardMarginY / 100.0 * g.DpiY;
                Painter.PaintPage(this, _pages[next], new GdiCanvas(g, g.DpiX / 72.0, g.DpiY / 72.0, ox, oy));
                g.Restore(state);
                next++;
                e.HasMorePages = next < _pages.Count;
            };
            return pd;
        }

        /// <summary>Asks for a printer and prints; returns False when the user cancels.</summary>
        public bool PrintDialog()
        {
            using (var pd = MakePrintDocument())
            using (var dlg = new System.Windows.Forms.PrintDialog())
            {
                dlg.Document = pd;
                dlg.UseEXDialog = true;
                dlg.AllowSomePages = false;
                if (dlg.ShowDialog() != DialogResult.OK) return false;
                pd.PrinterSettings = dlg.PrinterSettings;
                pd.Print();
                return true;
            }
        }

        /// <summary>Writes the document to a file; the format follows the extension (.pdf).</summary>
        public void Export(string fileName)
        {
            string ext = Path.GetExtension(fileName ?? "").ToLowerInvariant();
            if (ext != ".pdf") throw new NotSupportedException("Only PDF export is available: " + fileName);
            PdfWriter.Write(this, fileName);
        }
    }

    /// <summary>The pages of a generated document (only their number is kept here).</summary>
    public class PageCollection
    {
        internal PageCollection(int count) { Count = count; }
        public int Count { get; private set; }
    }
}
