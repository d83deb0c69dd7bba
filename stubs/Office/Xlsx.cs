// Stands in for the Office host programs' file handling: reading and writing workbooks with ClosedXML for the
// Access and Excel stand-ins. The file is read whole and written whole, so it is never left locked.
using System;
using System.IO;
using System.Linq;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop
{
    internal static class Xlsx
    {
        internal static XLWorkbook Load(string file)
        {
            var ms = new MemoryStream(File.ReadAllBytes(file));
            return new XLWorkbook(ms);
        }

        /// <summary>Writes the workbook (Open XML) to the file, whatever its extension.</summary>
        internal static void Save(XLWorkbook wb, string file)
        {
            using (var ms = new MemoryStream())
            {
                wb.SaveAs(ms);
                File.WriteAllBytes(file, ms.ToArray());
            }
        }

        internal static XLCellValue ToCellValue(object v)
        {
            if (v == null || v is DBNull) return Blank.Value;
            if (v is bool) return (bool)v;
            if (v is DateTime) return (DateTime)v;
            if (v is string) return (string)v;
            if (v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal)
                return Convert.ToDouble(v);
            return Convert.ToString(v);
        }

        /// <summary>The cell's value as a .NET value: null for a blank or empty cell.</summary>
        internal static object FromCell(IXLCell cell)
        {
            XLCellValue v = cell.Value;
            switch (v.Type)
            {
                case XLDataType.Blank: return null;
                case XLDataType.Boolean: return v.GetBoolean();
                case XLDataType.Number: return v.GetNumber();
                case XLDataType.DateTime: return v.GetDateTime();
                case XLDataType.TimeSpan: return v.GetTimeSpan().ToString();
                case XLDataType.Text: string s = v.GetText(); return s.Length == 0 ? null : s;
                default: return null;
            }
        }

        /// <summary>"Sheet$" (the sheet's cells from A1 to the last used), "Sheet$A1:C9", a defined name,
        /// an address on the first sheet, or (null) the first sheet.</summary>
        internal static IXLRange ResolveRange(XLWorkbook wb, string range)
        {
            if (string.IsNullOrEmpty(range)) return UsedFromA1(wb.Worksheets.First());
            int dollar = range.IndexOf('$');
            if (dollar > 0)
            {
                IXLWorksheet ws;
                if (!wb.Worksheets.TryGetWorksheet(range.Substring(0, dollar), out ws)) return null;
                string address = range.Substring(dollar + 1);
                return address.Length == 0 ? UsedFromA1(ws) : ws.Range(address);
            }
            IXLDefinedName name;
            if (wb.DefinedNames.TryGetValue(range, out name)) return name.Ranges.FirstOrDefault();
            return wb.Worksheets.First().Range(range);
        }

        private static IXLRange UsedFromA1(IXLWorksheet ws)
        {
            IXLCell last = ws.LastCellUsed();
            if (last == null) return ws.Range(1, 1, 1, 1);
            int lastRow = ws.LastRowUsed().RowNumber(), lastCol = ws.LastColumnUsed().ColumnNumber();
            return ws.Range(1, 1, lastRow, lastCol);
        }
    }
}
