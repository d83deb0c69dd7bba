// Stands in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 upgrade helpers): the module Support with
// ShowForm, FontChangeBold, GetItemString and the twip/pixel conversions, and the enum FormShowConstants.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>VB6 Show arguments: 0 shows the form modeless, 1 modal.</summary>
    public enum FormShowConstants
    {
        Modeless = 0,
        Modal = 1
    }

    /// <summary>A standard module, so that VB code reaches its members as VB6.X as well as VB6.Support.X.</summary>
    [StandardModule]
    public static class Support
    {
        private const double TwipsPerInch = 1440.0;
        private static float _dpiX, _dpiY;

        /// <summary>VB6 Form.Show: Modal shows the form as a dialog owned by ownerForm; Modeless shows it.</summary>
        public static void ShowForm(Form form, FormShowConstants modal = FormShowConstants.Modeless, Form ownerForm = null)
        {
            if (modal == FormShowConstants.Modal)
            {
                if (ownerForm != null) form.ShowDialog(ownerForm); else form.ShowDialog();
            }
            else
            {
                if (ownerForm != null) form.Show(ownerForm); else form.Show();
            }
        }

        /// <summary>A copy of the font with Bold set or cleared; its other styles are kept.</summary>
        public static Font FontChangeBold(Font currentFont, bool bold)
        {
            FontStyle style = bold ? currentFont.Style | FontStyle.Bold : currentFont.Style & ~FontStyle.Bold;
            if (style == currentFont.Style) return currentFont;
            return new Font(currentFont, style);
        }

        /// <summary>VB6 List(index): the text of item index; "" when index is not an item (e.g. ListIndex -1).</summary>
        public static string GetItemString(ListBox lb, int index)
        {
            if (index < 0 || index >= lb.Items.Count) return "";
            return lb.GetItemText(lb.Items[index]);
        }

        public static string GetItemString(ComboBox cb, int index)
        {
            if (index < 0 || index >= cb.Items.Count) return "";
            return cb.GetItemText(cb.Items[index]);
        }

        /// <summary>Twips (1/1440 inch) to screen pixels across: 15 twips a pixel at 96 dpi.</summary>
        public static double TwipsToPixelsX(double x) { return x * DpiX / TwipsPerInch; }
        public static double TwipsToPixelsY(double y) { return y * DpiY / TwipsPerInch; }
        public static double PixelsToTwipsX(double x) { return x * TwipsPerInch / DpiX; }
        public static double PixelsToTwipsY(double y) { return y * TwipsPerInch / DpiY; }

        private static float DpiX { get { ReadDpi(); return _dpiX; } }
        private static float DpiY { get { ReadDpi(); return _dpiY; } }

        /// <summary>The screen's resolution, read once; 96 dpi when no screen can be asked.</summary>
        private static void ReadDpi()
        {
            if (_dpiX > 0) return;
            float x = 96f, y = 96f;
            try
            {
                using (var g = Graphics.FromHwnd(IntPtr.Zero))
                {
                    if (g.DpiX > 0) x = g.DpiX;
                    if (g.DpiY > 0) y = g.DpiY;
                }
            }
            catch (Exception)
            {
                // no display: keep 96 dpi
            }
            _dpiX = x; _dpiY = y;
        }
    }
}
