// Stands in for ComponentOne PrintDocument (C1.C1Preview): drawing generated pages on GDI+ graphics
// (print, preview) and on PDF pages (PDFsharp). All lengths are points from the paper's top left corner.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace C1.C1Preview
{
    /// <summary>
    /// Draws generated pages onto an ICanvas: PaintPage paints the watermark over the whole page
    /// first, so later drawing covers it, then the header inside the top margin, the footer above
    /// the bottom margin and the placed body bands, with [PageNo] and [PageCount] taken from a
    /// shared page context. GdiCanvas turns points into pixels by scale and origin, draws pens at
    /// least one pixel wide and draws custom dashes as solid lines. PdfCanvas draws through
    /// PDFsharp and caches each image, converted once to PNG, in a dictionary that PdfWriter.Write
    /// shares across all pages of one file. PdfWriter installs the font resolver before drawing,
    /// adds one PDF page per generated page, adds a blank page when there are none, and creates the
    /// target folder before saving. SystemFontResolver uses the Windows fonts on Windows; elsewhere
    /// it asks fc-match for a .ttf file, falls back to the first .ttf under the usual font folders,
    /// and caches each result by family and style.
    /// </summary>
    internal interface ICanvas
    {
        void DrawText(string text, Font font, Color color, double x, double y);
        void DrawImage(Image image, double x, double y, double width, double height);
        void FillRect(Color color, double x, double y, double width, double height);
        void DrawRect(LineDef line, double x, double y, double width, double height);
        void DrawLine(LineDef line, double x1, double y1, double x2, double y2);
    }

    internal static class Painter
    {
        /// <summary>Watermark, header, footer, body bands.</summary>
        public static void PaintPage(C1PrintDocument doc, PageInfo page, ICanvas cv)
        {
            var engine = new LayoutEngine(doc);
            var ctx = new PageContext { PageNo = page.Number, PageCount = doc.GeneratedPages.Count };
            Font font = doc.Style.Font;
            Color color = doc.Style.TextColor;
            PageLayout layout = page.Layout;
            double bw = engine.BodyWidth(page);
            if (layout != null && layout.Watermark != null) PaintWholePage(engine, layout.Watermark, page, cv, font, color, ctx);
            if (layout != null && layout.PageHeader != null)
                engine.PaintOuter(layout.PageHeader, cv, page.Left, page.Top, bw, page.HeaderHeight, font, color, ctx);
            if (layout != null && layout.PageFooter != null)
                engine.PaintOuter(layout.PageFooter, cv, page.Left, page.Height - page.Bottom - page.FooterHeight, bw, page.FooterHeight, font, color, ctx);
            foreach (PlacedBand b in page.Bands) b.Band.Paint(cv, b.X, b.Y, ctx);
        }

        private static void PaintWholePage(LayoutEngine engine, RenderObject o, PageInfo page, ICanvas cv, Font font, Color color, PageContext ctx)
        {
            double x = o.X.IsAbsolute ? o.X.Points : 0, y = o.Y.IsAbsolute ? o.Y.Points : 0;
            double w = o.Width.IsAbsolute ? o.Width.Points : page.Width;
            double h = o.Height.IsAbsolute ? o.Height.Points : page.Height;
            engine.PaintOuter(o, cv, x, y, w, h, font, color, ctx);
        }
    }

    /// <summary>Draws on GDI+ graphics in pixels: points × scale, from an origin (the page unit is set to Pixel).</summary>
    internal class GdiCanvas : ICanvas
    {
        private readonly Graphics _g;
        private readonly float _sx, _sy, _ox, _oy;

        public GdiCanvas(Graphics g, double scaleX, double scaleY, double originX, double originY)
        {
            _g = g;
            _g.PageUnit = GraphicsUnit.Pixel;
            _sx = (float)scaleX; _sy = (float)scaleY; _ox = (float)originX; _oy = (float)originY;
        }

        private float X(double x) { return _ox + (float)x * _sx; }
        private float Y(double y) { return _oy + (float)y * _sy; }

        public void DrawText(string text, Font font, Color color, double x, double y)
        {
            using (var b = new SolidBrush(color)) _g.DrawString(text, Measure.PixelFont(font, _sy), b, X(x), Y(y), Measure.Format);
        }

        public void DrawImage(Image image, double x, double y, double width, double height)
        {
            _g.DrawImage(image, X(x), Y(y), (float)width * _sx, (float)height * _sy);
        }

        public void FillRect(Color color, double x, double y, double width, double height)
        {
            using (var b = new SolidBrush(color)) _g.FillRectangle(b, X(x), Y(y), (float)width * _sx, (float)height * _sy);
        }

        private Pen PenOf(LineDef l)
        {
            var p = new Pen(l.Color, (float)Math.Max(1.0, l.Width.Points * _sx));
            p.DashStyle = l.DashStyle == DashStyle.Custom ? DashStyle.Solid : l.DashStyle;
            return p;
        }

        public void DrawRect(LineDef line, double x, double y, double width, double height)
        {
            using (var p = PenOf(line)) _g.DrawRectangle(p, X(x), Y(y), (float)width * _sx, (float)height * _sy);
        }

        public void DrawLine(LineDef line, double x1, double y1, double x2, double y2)
        {
            using (var p = PenOf(line)) _g.DrawLine(p, X(x1), Y(y1), X(x2), Y(y2));
        }
    }

    /// <summary>Draws on a PDF page through PDFsharp.</summary>
    internal class PdfCanvas : ICanvas
    {
        private readonly XGraphics _g;
        private readonly Dictionary<Image, XImage> _images;

        public PdfCanvas(XGraphics g, Dictionary<Image, XImage> images) { _g = g; _images = images; }

        private static XColor X(Color c) { return XColor.FromArgb(c.A, c.R, c.G, c.B); }

        public void DrawText(string text, Font font, Color color, double x, double y)
        {
            XFontStyleEx style = XFontStyleEx.Regular;
            if (font.Bold) style |= XFontStyleEx.Bold;
            if (font.Italic) style |= XFontStyleEx.Italic;
            if (font.Underline) style |= XFontStyleEx.Underline;
            if (font.Strikeout) style |= XFontStyleEx.Strikeout;
            var xf = new XFont(font.FontFamily.Name, font.SizeInPoints, style);
            _g.DrawString(text, xf, new XSolidBrush(X(color)), x, y, XStringFormats.TopLeft);
        }

        public void DrawImage(Image image, double x, double y, double width, double height)
        {
            XImage xi;
            if (!_images.TryGetValue(image, out xi))
            {
                var ms = new MemoryStream();
                image.Save(ms, ImageFormat.Png);
                ms.Position = 0;
                xi = XImage.FromStream(ms);
                _images[image] = xi;
            }
            _g.DrawImage(xi, x, y, width, height);
        }

        public void FillRect(Color color, double x, double y, double width, double height)
        {
            _g.DrawRectangle(new XSolidBrush(X(color)), x, y, width, height);
        }

        private static XPen PenOf(LineDef l)
        {
            var p = new XPen(X(l.Color), Math.Max(0.1, l.Width.Points));
            switch (l.DashStyle)
            {
                case DashStyle.Dash: p.DashStyle = XDashStyle.Dash; break;
                case DashStyle.Dot: p.DashStyle = XDashStyle.Dot; break;
                case DashStyle.DashDot: p.DashStyle = XDashStyle.DashDot; break;
                case DashStyle.DashDotDot: p.DashStyle = XDashStyle.DashDotDot; break;
                default: p.DashStyle = XDashStyle.Solid; break;
            }
            return p;
        }

        public void DrawRect(LineDef line, double x, double y, double width, double height)
        {
            _g.DrawRectangle(PenOf(line), x, y, width, height);
        }

        public void DrawLine(LineDef line, double x1, double y1, double x2, double y2)
        {
            _g.DrawLine(PenOf(line), x1, y1, x2, y2);
        }
    }

    /// <summary>Writes a generated document as a PDF file.</summary>
    internal static class PdfWriter
    {
        public static void Write(C1PrintDocument doc, string fileName)
        {
            SystemFontResolver.Install();
            List<PageInfo> pages = doc.GeneratedPages;
            using (var pdf = new PdfDocument())
            {
                var images = new Dictionary<Image, XImage>();
                foreach (PageInfo p in pages)
                {
                    PdfPage page = pdf.AddPage();
                    page.Width = XUnit.FromPoint(p.Width);
                    page.Height = XUnit.FromPoint(p.Height);
                    using (XGraphics g = XGraphics.FromPdfPage(page))
                        Painter.PaintPage(doc, p, new PdfCanvas(g, images));
                }
                if (pdf.PageCount == 0) pdf.AddPage();
                string dir = Path.GetDirectoryName(Path.GetFullPath(fileName));
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                pdf.Save(fileName);
            }
        }
    }

    /// <summary>Finds TrueType font files for PDFsharp: the Windows fonts folder on Windows, fontconfig elsewhere.</summary>
    internal class SystemFontResolver : IFontResolver
    {
        private static bool _installed;
        private static readonly object _lock = new object();
        private readonly Dictionary<string, string> _files = new Dictionary<string, string>();

        public static void Install()
        {
            lock (_lock)
            {
                if (_installed) return;
                _installed = true;
                if (Path.DirectorySeparatorChar == '\\') { GlobalFontSettings.UseWindowsFontsUnderWindows = true; return; }
                if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new SystemFontResolver();
            }
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            string style = isBold && isItalic ? "Bold Italic" : isBold ? "Bold" : isItalic ? "Italic" : "Regular";
            string key = familyName + ":" + style;
            lock (_files)
            {
                if (!_files.ContainsKey(key)) _files[key] = FindFile(familyName, style);
                return _files[key] == null ? null : new FontResolverInfo(key);
            }
        }

        public byte[] GetFont(string faceName)
        {
            string file;
            lock (_files) _files.TryGetValue(faceName, out file);
            return file == null ? null : File.ReadAllBytes(file);
        }

        /// <summary>The first TrueType file fontconfig offers for the family and style.</summary>
        private static string FindFile(string family, string style)
        {
            try
            {
                var psi = new ProcessStartInfo("fc-match", "-s -f \"%{file}\\n\" \"" + family.Replace("\"", "") + ":style=" + style + "\"")
                {
                    UseShellExecute = false,
                    RedirectStandardOutput = true,
                    CreateNoWindow = true
                };
                using (var p = Process.Start(psi))
                {
                    string line;
                    while ((line = p.StandardOutput.ReadLine()) != null)
                    {
                        if (line.EndsWith(".ttf", StringComparison.OrdinalIgnoreCase) && File.Exists(line))
                        {
                            p.StandardOutput.ReadToEnd();
                            p.WaitForExit();
                            return line;
                        }
                    }
                    p.WaitForExit();
                }
            }
            catch (Exception)
            {
                // no fontconfig: look in the usual folder below
            }
            foreach (string dir in new[] { "/usr/share/fonts", "/usr/local/share/fonts" })
                if (Directory.Exists(dir))
                    foreach (string f in Directory.GetFiles(dir, "*.ttf", SearchOption.AllDirectories))
                        return f;
            return null;
        }
    }
}
