// Stands in for ComponentOne PrintDocument (C1.C1Preview): units of measurement (Unit, UnitTypeEnum, SizeD).
using System;
using System.Globalization;

namespace C1.C1Preview
{
    /// <summary>Units of measurement. Document is 1/300 inch, Twip 1/1440 inch.</summary>
    public enum UnitTypeEnum
    {
        Default, Inch, Mm, Cm, Point, Pica, Twip, Document, Display, InHs, Pixel
    }

    /// <summary>A length with its unit; also Auto and Empty.</summary>
    public struct Unit
    {
        private readonly double _value;
        private readonly UnitTypeEnum _units;
        private readonly byte _kind; // 0 = empty, 1 = value, 2 = auto

        public static readonly Unit Empty = new Unit();
        public static readonly Unit Auto = new Unit(0, UnitTypeEnum.Default, 2);

        private Unit(double value, UnitTypeEnum units, byte kind) { _value = value; _units = units; _kind = kind; }

        public Unit(double value, UnitTypeEnum units) : this(value, units, 1) { }

        public double Value { get { return _value; } }
        public UnitTypeEnum Units { get { return _units; } }
        public bool IsAuto { get { return _kind == 2; } }
        public bool IsEmpty { get { return _kind == 0; } }
        internal bool IsAbsolute { get { return _kind == 1; } }

        /// <summary>The value in the given unit (0 for Auto and Empty).</summary>
        public double ConvertUnit(UnitTypeEnum unitType)
        {
            if (_kind != 1) return 0;
            return _value * PerInch(unitType) / PerInch(_units);
        }

        /// <summary>The value in points (1/72 inch).</summary>
        internal double Points { get { return ConvertUnit(UnitTypeEnum.Point); } }

        internal static Unit FromPoints(double pt) { return new Unit(pt, UnitTypeEnum.Point); }

        internal static double PerInch(UnitTypeEnum u)
        {
            switch (u)
            {
                case UnitTypeEnum.Inch: case UnitTypeEnum.Default: return 1;
                case UnitTypeEnum.Mm: return 25.4;
                case UnitTypeEnum.Cm: return 2.54;
                case UnitTypeEnum.Point: return 72;
                case UnitTypeEnum.Pica: return 6;
                case UnitTypeEnum.Twip: return 1440;
                case UnitTypeEnum.Document: return 300;
                case UnitTypeEnum.Display: return 75;
                case UnitTypeEnum.InHs: return 100;
                case UnitTypeEnum.Pixel: return 96;
                default: return 1;
            }
        }

        /// <summary>Reads "auto", "8" (inches), or a number with a suffix: doc, in, mm, cm, pt, pc, pix, tw, inhs, dsp.</summary>
        internal static Unit Parse(string str)
        {
            if (str == null) throw new ArgumentNullException("str");
            string s = str.Trim().ToLowerInvariant();
            if (s == "auto") return Auto;
            if (s.Length == 0) return Empty;
            int i = 0;
            while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.' || s[i] == '-' || s[i] == '+')) i++;
            double v = double.Parse(s.Substring(0, i), CultureInfo.InvariantCulture);
            string suffix = s.Substring(i).Trim();
            UnitTypeEnum u;
            switch (suffix)
            {
                case "": case "def": case "in": u = UnitTypeEnum.Inch; break;
                case "doc": u = UnitTypeEnum.Document; break;
                case "mm": u = UnitTypeEnum.Mm; break;
                case "cm": u = UnitTypeEnum.Cm; break;
                case "pt": u = UnitTypeEnum.Point; break;
                case "pc": u = UnitTypeEnum.Pica; break;
                case "pix": case "px": u = UnitTypeEnum.Pixel; break;
                case "tw": u = UnitTypeEnum.Twip; break;
                case "inhs": u = UnitTypeEnum.InHs; break;
                case "dsp": u = UnitTypeEnum.Display; break;
                default: throw new FormatException("Not a unit: " + str);
            }
            return new Unit(v, u);
        }

        public static implicit operator Unit(string str) { return Parse(str); }

        public static bool operator ==(Unit a, Unit b) { return a._kind == b._kind && a._value == b._value && a._units == b._units; }
        public static bool operator !=(Unit a, Unit b) { return !(a == b); }
        public override bool Equals(object obj) { return obj is Unit && (Unit)obj == this; }
        public override int GetHashCode() { return _value.GetHashCode() ^ (int)_units ^ (_kind << 8); }

        public override string ToString()
        {
            if (_kind == 2) return "auto";
            if (_kind == 0) return "";
            return _value.ToString(CultureInfo.InvariantCulture) + _units.ToString().ToLowerInvariant();
        }
    }

    /// <summary>A width and height.</summary>
    public struct SizeD
    {
        public SizeD(double width, double height) { Width = width; Height = height; }
        public double Width { get; set; }
        public double Height { get; set; }
    }
}
