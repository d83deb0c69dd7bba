// Stands in for Microsoft ADO (COM: Recordset.Filter / Recordset.Find criteria) over SQLite:
// criteria such as "ID=3", "[Displayed] = True and SubcategoryID = 5", "Stock = 'Dairy' or Stock = ''",
// evaluated on the rows in memory; text compares without regard to case, as Jet does.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;

namespace ADODB
{
    internal abstract class FilterExpr
    {
        public abstract bool Matches(ADOR.Recordset rs, RowData row);

        public static FilterExpr Parse(string criteria)
        {
            var p = new Parser(criteria ?? "");
            var e = p.ParseOr();
            p.SkipWs();
            if (!p.AtEnd) throw p.Error();
            return e;
        }

        private sealed class Or : FilterExpr
        {
            public FilterExpr A, B;
            public override bool Matches(ADOR.Recordset rs, RowData row) { return A.Matches(rs, row) || B.Matches(rs, row); }
        }

        private sealed class And : FilterExpr
        {
            public FilterExpr A, B;
            public override bool Matches(ADOR.Recordset rs, RowData row) { return A.Matches(rs, row) && B.Matches(rs, row); }
        }

        private sealed class Compare : FilterExpr
        {
            public string Field, Op;
            public object Literal;   // string, double, bool, DateTime or null (Null)
            private int mIndex = -1;

            public override bool Matches(ADOR.Recordset rs, RowData row)
            {
                if (mIndex < 0) mIndex = rs.Fields.IndexOf(Field);
                object v = row.Values[mIndex];
                if (Literal == null)
                {
                    bool isNull = v == null || v is DBNull;
                    return Op == "<>" ? !isNull : isNull;
                }
                if (v == null || v is DBNull) return false;
                if (Op == "LIKE") return Like(Convert.ToString(v, CultureInfo.CurrentCulture), Convert.ToString(Literal, CultureInfo.CurrentCulture));
                int c;
                if (!TryCompare(v, Literal, out c)) return Op == "<>";
                switch (Op)
                {
                    case "=": return c == 0;
                    case "<>": return c != 0;
                    case "<": return c < 0;
                    case ">": return c > 0;
                    case "<=": return c <= 0;
                    case ">=": return c >= 0;
                }
                return false;
            }

            private static bool TryCompare(object v, object lit, out int c)
            {
                c = 0;
                if (lit is bool || v is bool)
                {
                    bool a, b;
                    if (!ToBool(v, out a) || !ToBool(lit, out b)) return false;
                    c = a == b ? 0 : (a ? 1 : -1);
                    return true;
                }
                if (v is DateTime || lit is DateTime)
                {
                    DateTime a, b;
                    if (!ToDate(v, out a) || !ToDate(lit, out b)) return false;
                    c = a.CompareTo(b);
                    return true;
                }
                if (lit is double && !(v is string))
                {
                    c = Convert.ToDouble(v, CultureInfo.InvariantCulture).CompareTo((double)lit);
                    return true;
                }
                if (lit is double)
                {
                    double d;
                    if (!double.TryParse((string)v, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return false;
                    c = d.CompareTo((double)lit);
                    return true;
                }
                // text literal
                var s = (string)lit;
                if (!(v is string))
                {
                    double a, b;
                    if (double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out b))
                    {
                        a = Convert.ToDouble(v, CultureInfo.InvariantCulture);
                        c = a.CompareTo(b);
                        return true;
                    }
                }
                c = string.Compare(Convert.ToString(v, CultureInfo.CurrentCulture), s, StringComparison.CurrentCultureIgnoreCase);
                return true;
            }

            private static bool ToBool(object o, out bool b)
            {
                b = false;
                if (o is bool) { b = (bool)o; return true; }
                var s = o as string;
                if (s != null)
                {
                    if (bool.TryParse(s.Trim(), out b)) return true;
                    double d;
                    if (!double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return false;
                    b = d != 0; return true;
                }
                try { b = Convert.ToDouble(o, CultureInfo.InvariantCulture) != 0; return true; } catch (Exception) { return false; }
            }

            private static bool ToDate(object o, out DateTime d)
            {
                d = DateTime.MinValue;
                if (o is DateTime) { d = (DateTime)o; return true; }
                var s = o as string;
                return s != null && Engine.TryParseDate(s, out d);
            }

            private static bool Like(string v, string pattern)
            {
                // Here % and * each match any run of characters, and _ matches exactly one
                // character, at any position in the pattern. ADO's own Filter accepts a * or %
                // wildcard only at the end of the pattern or at both of its ends.
                string rx = "^" + Regex.Escape(pattern).Replace("%", ".*").Replace("\\*", ".*").Replace("_", ".") + "$";
                return Regex.IsMatch(v, rx, RegexOptions.IgnoreCase | RegexOptions.Singleline);
            }
        }

        private sealed class Parser
        {
            private readonly string mS;
            private int mI;
            public Parser(string s) { mS = s; }

            public bool AtEnd { get { return mI >= mS.Length; } }

            public Exception Error()
            {
                return new AdoException(3001, "Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.");
            }

            public void SkipWs() { while (mI < mS.Length && char.IsWhiteSpace(mS[mI])) mI++; }

            private bool Keyword(string kw)
            {
                SkipWs();
                if (mI + kw.Length <= mS.Length && string.Compare(mS, mI, kw, 0, kw.Length, StringComparison.OrdinalIgnoreCase) == 0
                    && (mI + kw.Length == mS.Length || !char.IsLetterOrDigit(mS[mI + kw.Length])))
                {
                    mI += kw.Length;
                    return true;
                }
                return false;
            }

            public FilterExpr ParseOr()
            {
                var e = ParseAnd();
                while (Keyword("OR")) e = new Or { A = e, B = ParseAnd() };
                return e;
            }

            /// <summary>
            /// Here AND binds tighter than OR, and any parenthesized group may be joined to other
            /// clauses with AND. ADO's own Filter gives AND and OR no precedence over each other,
            /// and it rejects a group of clauses joined by OR that is then joined to another clause
            /// with AND.
            /// </summary>
            private FilterExpr ParseAnd()
            {
                var e = ParseTerm();
                while (Keyword("AND")) e = new And { A = e, B = ParseTerm() };
                return e;
            }

            private FilterExpr ParseTerm()
            {
                SkipWs();
                if (mI < mS.Length && mS[mI] == '(')
                {
                    mI++;
                    var e = ParseOr();
                    SkipWs();
                    if (mI >= mS.Length || mS[mI] != ')') throw Error();
                    mI++;
                    return e;
                }
                string field = ParseName();
                SkipWs();
                string op;
                if (Keyword("LIKE")) op = "LIKE";
                else if (Keyword("IS"))
                {
                    bool not = Keyword("NOT");
                    if (!Keyword("NULL")) throw Error();
                    return new Compare { Field = field, Op = not ? "<>" : "=", Literal = null };
                }
                else
                {
                    int start = mI;
                    while (mI < mS.Length && "<>=".IndexOf(mS[mI]) >= 0) mI++;
                    op = mS.Substring(start, mI - start);
                    if (op != "=" && op != "<>" && op != "<" && op != ">" && op != "<=" && op != ">=") throw Error();
                }
                return new Compare { Field = field, Op = op, Literal = ParseLiteral() };
            }

            private string ParseName()
            {
                SkipWs();
                if (mI < mS.Length && mS[mI] == '[')
                {
                    int e = mS.IndexOf(']', mI);
                    if (e < 0) throw Error();
                    string n = mS.Substring(mI + 1, e - mI - 1);
                    mI = e + 1;
                    return n;
                }
                int start = mI;
                while (mI < mS.Length && (char.IsLetterOrDigit(mS[mI]) || mS[mI] == '_' || mS[mI] == '.')) mI++;
                if (mI == start) throw Error();
                return mS.Substring(start, mI - start);
            }

            private object ParseLiteral()
            {
                SkipWs();
                if (mI >= mS.Length) throw Error();
                char ch = mS[mI];
                if (ch == '\'' || ch == '"' || ch == '#')
                {
                    var sb = new System.Text.StringBuilder();
                    mI++;
                    while (true)
                    {
                        if (mI >= mS.Length) throw Error();
                        if (mS[mI] == ch)
                        {
                            if (ch != '#' && mI + 1 < mS.Length && mS[mI + 1] == ch) { sb.Append(ch); mI += 2; continue; }
                            mI++;
                            break;
                        }
                        sb.Append(mS[mI++]);
                    }
                    if (ch == '#')
                    {
                        DateTime d;
                        if (!DateTime.TryParse(sb.ToString(), CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, out d)) throw Error();
                        return d;
                    }
                    return sb.ToString();
                }
                if (Keyword("TRUE")) return true;
                if (Keyword("FALSE")) return false;
                if (Keyword("NULL")) return null;
                int start = mI;
                while (mI < mS.Length && (char.IsDigit(mS[mI]) || mS[mI] == '.' || mS[mI] == '-' || mS[mI] == '+' || mS[mI] == 'E' || mS[mI] == 'e')) mI++;
                double v;
                if (mI == start || !double.TryParse(mS.Substring(start, mI - start), NumberStyles.Float, CultureInfo.InvariantCulture, out v)) throw Error();
                return v;
            }
        }
    }
}
