// Stands in for ComponentOne PrintPreview (C1.Win.C1Preview.C1PrintPreviewControl): a preview control with
// tool bars (file, navigation, page, text, zoom) over a page view that the document draws itself.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using C1.C1Preview;

namespace C1.Win.C1Preview
{
    /// <summary>Which preview actions the tool bars offer (a bit mask).</summary>
    [Flags]
    public enum C1PreviewActionFlags : long
    {
        None = 0,
        FileOpen = 1 << 0,
        FileSave = 1 << 1,
        FilePrint = 1 << 2,
        PageSetup = 1 << 3,
        Reflow = 1 << 4,
        Stop = 1 << 5,
        FileExport = 1 << 6,
        GoFirst = 1 << 7,
        GoPrev = 1 << 8,
        GoNext = 1 << 9,
        GoLast = 1 << 10,
        GoPage = 1 << 11,
        HistoryPrev = 1 << 12,
        HistoryNext = 1 << 13,
        ZoomIn = 1 << 14,
        ZoomOut = 1 << 15,
        ZoomFactor = 1 << 16,
        All = 0x7FFFFFFFFFFFL
    }

    [Flags]
    public enum ShowRulersFlags { None = 0, Horizontal = 1, Vertical = 2, Both = 3 }

    public enum ZoomModeEnum { ActualSize, PageWidth, WholePage, Custom }

    /// <summary>One entry of the export formats offered by the preview.</summary>
    public class ExporterOptions
    {
        public ExporterOptions() { }
        public ExporterOptions(string exportProviderName, string optionsFormClassName, bool showOptions, bool enabled, bool visible)
        {
            ExportProviderName = exportProviderName;
            OptionsFormClassName = optionsFormClassName;
            ShowOptions = showOptions;
            Enabled = enabled;
            Visible = visible;
        }
        public string ExportProviderName { get; set; }
        public string OptionsFormClassName { get; set; }
        public bool ShowOptions { get; set; }
        public bool Enabled { get; set; }
        public bool Visible { get; set; }
    }

    public class ExportOptionsCollection
    {
        public ExporterOptions[] Content { get; set; } = new ExporterOptions[0];
    }

    /// <summary>The page view: the pages one below another, drawn by the document itself (the WinForms
    /// PrintPreviewControl cannot be used here: under Mono it asks for an installed printer before it draws).</summary>
    public class C1PreviewPane : Panel, ISupportInitialize
    {
        private const int Gap = 10;
        private ZoomModeEnum _zoomMode = ZoomModeEnum.WholePage;
        private double _zoom = 1.0;
        private C1PrintDocument _doc;
        private readonly Dictionary<int, Bitmap> _cache = new Dictionary<int, Bitmap>();
        private double _cacheZoom;

        public C1PreviewPane()
        {
            DoubleBuffered = true;
            AutoScroll = true;
            BackColor = SystemColors.AppWorkspace;
        }

        public ExportOptionsCollection ExportOptions { get; } = new ExportOptionsCollection();
        public bool IntegrateExternalTools { get; set; }
        /// <summary>
        /// Only stored: the pane draws no rulers whatever this holds, unlike the ComponentOne pane,
        /// which shows the rulers it names.
        /// </summary>
        public ShowRulersFlags ShowRulers { get; set; }

        public ZoomModeEnum ZoomMode
        {
            get { return _zoomMode; }
            set { _zoomMode = value; Relayout(); }
        }

        /// <summary>The zoom factor (1 = actual size); setting it selects the Custom zoom mode.</summary>
        public double ZoomFactor
        {
            get { return EffectiveZoom(); }
            set { _zoom = Math.Max(0.05, Math.Min(8, value)); _zoomMode = ZoomModeEnum.Custom; Relayout(); }
        }

        /// <summary>The page at the top of the view (0-based).</summary>
        public int StartPage
        {
            get
            {
                if (_doc == null) return 0;
                List<PageInfo> pages = _doc.GeneratedPages;
                double y = -AutoScrollPosition.Y + 1;
                for (int i = 0; i < pages.Count; i++)
                {
                    if (y < PageTop(i) + PageSize(pages[i]).Height + Gap) return i;
                }
                return Math.Max(0, pages.Count - 1);
            }
            set
            {
                if (_doc == null) return;
                int i = Math.Max(0, Math.Min(_doc.GeneratedPages.Count - 1, value));
                AutoScrollPosition = new Point(-AutoScrollPosition.X, PageTop(i) - Gap);
                Invalidate();
                OnStartPageChanged();
            }
        }

        public event EventHandler StartPageChanged;
        private void OnStartPageChanged() { if (StartPageChanged != null) StartPageChanged(this, EventArgs.Empty); }

        internal C1PrintDocument Document
        {
            get { return _doc; }
            set { _doc = value; ClearCache(); AutoScrollPosition = Point.Empty; Relayout(); }
        }

        private double EffectiveZoom()
        {
            if (_doc == null || _doc.GeneratedPages.Count == 0) return _zoom;
            PageInfo p = _doc.GeneratedPages[0];
            double pw = p.Width * 96 / 72, ph = p.Height * 96 / 72;
            double availW = Math.Max(50, ClientSize.Width - 2 * Gap - SystemInformation.VerticalScrollBarWidth);
            double availH = Math.Max(50, ClientSize.Height - 2 * Gap);
            switch (_zoomMode)
            {
                case ZoomModeEnum.ActualSize: return 1.0;
                case ZoomModeEnum.PageWidth: return availW / pw;
                case ZoomModeEnum.WholePage: return Math.Min(availW / pw, availH / ph);
                default: return _zoom;
            }
        }

        private Size PageSize(PageInfo p)
        {
            double z = EffectiveZoom() * 96 / 72;
            return new Size(Math.Max(1, (int)(p.Width * z)), Math.Max(1, (int)(p.Height * z)));
        }

        private int PageTop(int index)
        {
            int y = Gap;
            List<PageInfo> pages = _doc.GeneratedPages;
            for (int i = 0; i < index; i++) y += PageSize(pages[i]).Height + Gap;
            return y;
        }

        private void Relayout()
        {
            if (_doc == null) { AutoScrollMinSize = Size.Empty; Invalidate(); return; }
            List<PageInfo> pages = _doc.GeneratedPages;
            int w = 0;
            foreach (PageInfo p in pages) w = Math.Max(w, PageSize(p).Width);
            AutoScrollMinSize = new Size(w + 2 * Gap, PageTop(pages.Count));
            Invalidate();
        }

        private void ClearCache()
        {
            foreach (Bitmap b in _cache.Values) b.Dispose();
            _cache.Clear();
        }

        private Bitmap PageImage(int index)
        {
            double z = EffectiveZoom();
            if (z != _cacheZoom) { ClearCache(); _cacheZoom = z; }
            Bitmap bmp;
            if (_cache.TryGetValue(index, out bmp)) return bmp;
            PageInfo p = _doc.GeneratedPages[index];
            Size s = PageSize(p);
            bmp = new Bitmap(s.Width, s.Height);
            bmp.SetResolution(96, 96);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
                g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
                Painter.PaintPage(_doc, p, new GdiCanvas(g, z * 96 / 72, z * 96 / 72, 0, 0));
            }
            _cache[index] = bmp;
            return bmp;
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); if (_zoomMode != ZoomModeEnum.Custom && _zoomMode != ZoomModeEnum.ActualSize) Relayout(); }

        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); Invalidate(); OnStartPageChanged(); }

        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); Invalidate(); OnStartPageChanged(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (_doc == null) return;
            List<PageInfo> pages = _doc.GeneratedPages;
            int totalW = AutoScrollMinSize.Width;
            for (int i = 0; i < pages.Count; i++)
            {
                Size s = PageSize(pages[i]);
                int x = AutoScrollPosition.X + Math.Max(Gap, (Math.Max(totalW, ClientSize.Width) - s.Width) / 2);
                int y = AutoScrollPosition.Y + PageTop(i);
                var r = new Rectangle(x, y, s.Width, s.Height);
                if (!r.IntersectsWith(e.ClipRectangle)) continue;
                e.Graphics.FillRectangle(Brushes.DimGray, x + 3, y + 3, s.Width, s.Height);
                e.Graphics.DrawImageUnscaled(PageImage(i), x, y);
                e.Graphics.DrawRectangle(Pens.Black, x - 1, y - 1, s.Width + 1, s.Height + 1);
            }
        }

        protected override void Dispose(bool disposing) { if (disposing) ClearCache(); base.Dispose(disposing); }

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>The outline view of the navigation panel.</summary>
    public class C1PreviewOutlineView : TreeView { }

    /// <summary>The thumbnail view of the navigation panel.</summary>
    public class C1PreviewThumbnailView : Panel
    {
        /// <summary>
        /// Only stored: this panel draws no thumbnails, where the ComponentOne thumbnail view shows
        /// one per page.
        /// </summary>
        public bool UseImageAsThumbnail { get; set; }
    }

    /// <summary>The text search panel.</summary>
    public class C1PreviewTextSearchPanel : Panel { }

    /// <summary>A preview control: tool bars above the page view; Document is the C1PrintDocument shown.</summary>
    public class C1PrintPreviewControl : UserControl, ISupportInitialize
    {
        /// <summary>One tool bar: a ToolStrip of buttons.</summary>
        public class PreviewToolBar
        {
            private readonly ToolStrip _strip;
            internal PreviewToolBar(string name) { _strip = new ToolStrip { Name = name, GripStyle = ToolStripGripStyle.Visible, Dock = DockStyle.None }; }
            public ToolStrip ToolStrip { get { return _strip; } }
            public bool Visible { get { return _strip.Visible; } set { _strip.Visible = value; } }

            internal ToolStripButton AddButton(string name, string text, EventHandler click)
            {
                var b = new ToolStripButton(text) { Name = name, ToolTipText = text, DisplayStyle = ToolStripItemDisplayStyle.Text };
                if (click != null) b.Click += click;
                _strip.Items.Add(b);
                return b;
            }
        }

        public class FileToolBar : PreviewToolBar
        {
            internal FileToolBar() : base("tbFile") { }
            public ToolStripButton Open { get; internal set; }
            public ToolStripButton Save { get; internal set; }
            public ToolStripButton Print { get; internal set; }
            public ToolStripButton PageSetup { get; internal set; }
        }

        public class NavigationToolBar : PreviewToolBar
        {
            internal NavigationToolBar() : base("tbNavigation") { }
            public ToolStripButton GoFirst { get; internal set; }
            public ToolStripButton GoPrev { get; internal set; }
            public ToolStripButton GoNext { get; internal set; }
            public ToolStripButton GoLast { get; internal set; }
            public ToolStripButton HistoryPrev { get; internal set; }
            public ToolStripButton HistoryNext { get; internal set; }
            internal ToolStripLabel PageNo { get; set; }
            /// <summary>
            /// Only stored: it never becomes the tool tip of the page-number label.
            /// </summary>
            public string ToolTipPageNo { get; set; }
        }

        public class ZoomToolBar : PreviewToolBar
        {
            internal ZoomToolBar() : base("tbZoom") { }
            public ToolStripButton ZoomIn { get; internal set; }
            public ToolStripButton ZoomOut { get; internal set; }
        }

        public class PreviewToolBars
        {
            internal PreviewToolBars() { }
            public FileToolBar File { get; internal set; }
            public NavigationToolBar Navigation { get; internal set; }
            public PreviewToolBar Page { get; internal set; }
            public PreviewToolBar Text { get; internal set; }
            public ZoomToolBar Zoom { get; internal set; }
        }

        private readonly C1PreviewPane _pane = new C1PreviewPane();
        private readonly FlowLayoutPanel _toolPanel = new FlowLayoutPanel();
        private readonly Panel _navPanel = new Panel();
        private readonly C1PreviewOutlineView _outline = new C1PreviewOutlineView();
        private readonly C1PreviewThumbnailView _thumbs = new C1PreviewThumbnailView();
        private readonly C1PreviewTextSearchPanel _search = new C1PreviewTextSearchPanel();
        private readonly PreviewToolBars _toolBars = new PreviewToolBars();
        private object _document;

        public C1PrintPreviewControl()
        {
            BuildToolBars();
            _navPanel.Dock = DockStyle.Left;
            _navPanel.Width = 165;
            _navPanel.Controls.Add(_thumbs);
            _navPanel.Controls.Add(_outline);
            _navPanel.Visible = false;
            _search.Dock = DockStyle.Right;
            _search.Visible = false;
            _pane.Dock = DockStyle.Fill;
            _toolPanel.Dock = DockStyle.Top;
            _toolPanel.AutoSize = true;
            _toolPanel.WrapContents = true;
            Controls.Add(_pane);
            Controls.Add(_search);
            Controls.Add(_navPanel);
            Controls.Add(_toolPanel);
            _pane.StartPageChanged += (s, e) => ShowPageNo();
        }

        private void BuildToolBars()
        {
            var file = new FileToolBar();
            // Open is hidden and has no click handler, and so is Page Setup below, where the
            // ComponentOne file tool bar opens a document and shows a page setup dialog.
            file.Open = file.AddButton("btnFileOpen", "Open", null);
            file.Open.Visible = false;
            file.Save = file.AddButton("btnFileSave", "Save as PDF", (s, e) => SavePdf());
            file.Print = file.AddButton("btnPrint", "Print", (s, e) => PrintDocumentShown());
            file.PageSetup = file.AddButton("btnPageSetup", "Page Setup", null);
            file.PageSetup.Visible = false;

            var nav = new NavigationToolBar();
            nav.GoFirst = nav.AddButton("btnGoFirst", "|<", (s, e) => GoToPage(0));
            nav.GoPrev = nav.AddButton("btnGoPrev", "<", (s, e) => GoToPage(_pane.StartPage - 1));
            nav.PageNo = new ToolStripLabel { Name = "lblPageNo" };
            nav.ToolStrip.Items.Add(nav.PageNo);
            nav.GoNext = nav.AddButton("btnGoNext", ">", (s, e) => GoToPage(_pane.StartPage + 1));
            nav.GoLast = nav.AddButton("btnGoLast", ">|", (s, e) => GoToPage(PageCount - 1));
            // Back and Forward only step one page up or down here, where the ComponentOne buttons
            // move through the history of pages visited.
            nav.HistoryPrev = nav.AddButton("btnHistoryPrev", "Back", (s, e) => GoToPage(_pane.StartPage - 1));
            nav.HistoryNext = nav.AddButton("btnHistoryNext", "Forward", (s, e) => GoToPage(_pane.StartPage + 1));

            var page = new PreviewToolBar("tbPage");
            page.AddButton("btnPageWidth", "Page width", (s, e) => { _pane.ZoomMode = ZoomModeEnum.PageWidth; });
            page.AddButton("btnActualSize", "Actual size", (s, e) => { _pane.ZoomMode = ZoomModeEnum.ActualSize; });

            // The text tool bar stays empty in this stub, where ComponentOne offers text selection
            // and search on it.
            var text = new PreviewToolBar("tbText");

            var zoom = new ZoomToolBar();
            zoom.ZoomIn = zoom.AddButton("btnZoomIn", "Zoom in", (s, e) => { _pane.ZoomFactor = _pane.ZoomFactor * 1.25; });
            zoom.ZoomOut = zoom.AddButton("btnZoomOut", "Zoom out", (s, e) => { _pane.ZoomFactor = _pane.ZoomFactor / 1.25; });
            zoom.AddButton("btnZoomWholePage", "Whole page", (s, e) => { _pane.ZoomMode = ZoomModeEnum.WholePage; });

            _toolBars.File = file;
            _toolBars.Navigation = nav;
            _toolBars.Page = page;
            _toolBars.Text = text;
            _toolBars.Zoom = zoom;
            foreach (PreviewToolBar bar in new PreviewToolBar[] { file, nav, page, text, zoom })
            {
                bar.ToolStrip.AutoSize = true;
                _toolPanel.Controls.Add(bar.ToolStrip);
            }
        }

        public PreviewToolBars ToolBars { get { return _toolBars; } }
        public C1PreviewPane PreviewPane { get { return _pane; } }
        public C1PreviewOutlineView PreviewOutlineView { get { return _outline; } }
        public C1PreviewThumbnailView PreviewThumbnailView { get { return _thumbs; } }
        public C1PreviewTextSearchPanel PreviewTextSearchPanel { get { return _search; } }
        /// <summary>
        /// Only stored: the tool bars are built the same whatever this mask holds, where the
        /// ComponentOne control offers only the actions the mask names.
        /// </summary>
        public C1PreviewActionFlags AvailablePreviewActions { get; set; } = C1PreviewActionFlags.All;

        public bool NavigationPanelVisible
        {
            get { return _navPanel.Visible; }
            set { _navPanel.Visible = value; }
        }

        /// <summary>The document shown: a C1PrintDocument (generated when needed), or Nothing for an empty view.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object Document
        {
            get { return _document; }
            set
            {
                _document = value;
                // Any object other than a C1PrintDocument leaves the pane empty here, unlike
                // ComponentOne, which also previews other document types.
                _pane.Document = value as C1PrintDocument;
                ShowPageNo();
            }
        }

        private int PageCount
        {
            get
            {
                var doc = _document as C1PrintDocument;
                return doc == null ? 0 : doc.GeneratedPages.Count;
            }
        }

        private void GoToPage(int index)
        {
            if (PageCount == 0) return;
            _pane.StartPage = Math.Max(0, Math.Min(PageCount - 1, index));
            ShowPageNo();
        }

        private void ShowPageNo()
        {
            var nav = _toolBars.Navigation;
            if (nav == null || nav.PageNo == null) return;
            nav.PageNo.Text = PageCount == 0 ? "" : (_pane.StartPage + 1) + " / " + PageCount;
        }

        private void PrintDocumentShown()
        {
            var doc = _document as C1PrintDocument;
            if (doc != null) doc.PrintDialog();
        }

        private void SavePdf()
        {
            var doc = _document as C1PrintDocument;
            if (doc == null) return;
            using (var dlg = new SaveFileDialog { Filter = "PDF|*.pdf", DefaultExt = "pdf" })
            {
                if (dlg.ShowDialog(this) == DialogResult.OK) doc.Export(dlg.FileName);
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
