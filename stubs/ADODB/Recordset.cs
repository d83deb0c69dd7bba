// Stands in for Microsoft ADO (COM: ADOR.Recordset / ADODB.Recordset, Fields, Field, Properties) over SQLite.
// Every recordset is a client-side static cursor: all rows are read into memory; AddNew/Delete/field writes
// are kept pending and written back to the base tables by Update/UpdateBatch.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.InteropServices;
using ADODB;

namespace ADOR
{
    /// <summary>The recordset; ADODB.Recordset derives from it, so both names hold the same objects.</summary>
    public class Recordset : IEnumerable
    {
        internal List<ColumnInfo> Cols = new List<ColumnInfo>();
        internal List<RowData> AllRows = new List<RowData>();
        internal List<RowData> View = new List<RowData>();
        internal int Pos = -1;
        private int mLastOrdinal;
        private int mState;
        private object mFilter = 0;
        private FilterExpr mFilterExpr;
        private ADODB.Fields mFields;
        private string mSource;
        private object[] mParams;
        private ADODB.Connection mConn;
        internal ADODB.LockTypeEnum LockType = ADODB.LockTypeEnum.adLockReadOnly;

        public Recordset() { mFields = new ADODB.Fields(this); }

        // ---- opening -----------------------------------------------------------------------------------

        public void Open(object Source = null, object ActiveConnection = null, ADODB.CursorTypeEnum CursorType = ADODB.CursorTypeEnum.adOpenUnspecified,
                         ADODB.LockTypeEnum LockType = ADODB.LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            if (mState == 1) throw new AdoException(3705, "Operation is not allowed when the object is open.");
            object[] prms = null;
            string text;
            ADODB.Connection conn;
            var cmd = Source as ADODB.Command;
            if (cmd != null)
            {
                conn = cmd.ActiveConnection;
                text = cmd.CommandText;
                prms = cmd.Parameters.Values();
            }
            else
            {
                text = Source == null || Source is Missing ? mSource : Convert.ToString(Source, CultureInfo.InvariantCulture);
                conn = ConnectionOf(ActiveConnection) ?? mConn;
                if (Source == null || Source is Missing) prms = mParams;
            }
            if (conn == null) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            if (string.IsNullOrEmpty(text)) throw new AdoException(3709, "The Source property has not been set.");
            int affected;
            OpenFrom(conn, text, prms, CursorType, LockType == ADODB.LockTypeEnum.adLockUnspecified ? ADODB.LockTypeEnum.adLockReadOnly : LockType, out affected);
        }

        private static ADODB.Connection ConnectionOf(object ac)
        {
            if (ac == null || ac is Missing) return null;
            var c = ac as ADODB.Connection;
            if (c != null) return c;
            var s = ac as string;
            if (!string.IsNullOrEmpty(s)) { c = new ADODB.Connection(); c.Open(s); return c; }
            return null;
        }

        internal void OpenFrom(ADODB.Connection conn, string text, object[] prms, ADODB.CursorTypeEnum cursor, ADODB.LockTypeEnum lockType, out int affected)
        {
            conn.RequireOpen();
            mConn = conn;
            mSource = text;
            mParams = prms;
            LockType = lockType;
            mFilter = 0; mFilterExpr = null;
            var result = conn.Db.Run(text, prms, out affected);
            Load(result);
            if (mState == 1) conn.Register(this);
        }

        internal void CloseByConnection()
        {
            mState = 0;
            AllRows.Clear(); View.Clear(); Pos = -1;
        }

        internal void Load(ResultData result)
        {
            Cols.Clear(); AllRows.Clear(); View.Clear(); mLastOrdinal = 0;
            if (result == null) { mState = 0; Pos = -1; return; }
            Cols.AddRange(result.Cols);
            foreach (var r in result.Rows) AllRows.Add(new RowData(r) { Ordinal = ++mLastOrdinal });
            mState = 1;
            mFields.Reset();
            ApplyView();
        }

        public void Close()
        {
            if (mState == 0) throw new AdoException(3704, "Operation is not allowed when the object is closed.");
            mState = 0;
            AllRows.Clear(); View.Clear(); Pos = -1;
        }

        public int State { get { return mState; } }

        public string Source { get { return mSource; } set { mSource = value; } }

        public ADODB.Connection ActiveConnection
        {
            get { return mConn; }
            set { mConn = value; }
        }

        // ---- navigation --------------------------------------------------------------------------------

        public bool EOF { get { RequireOpen(); return View.Count == 0 || Pos >= View.Count; } }
        public bool BOF { get { RequireOpen(); return View.Count == 0 || Pos < 0; } }

        public int RecordCount { get { RequireOpen(); return View.Count; } }

        public void MoveFirst()
        {
            RequireOpen();
            if (View.Count == 0) throw NoCurrent();
            Pos = 0;
        }

        public void MoveLast()
        {
            RequireOpen();
            if (View.Count == 0) throw NoCurrent();
            Pos = View.Count - 1;
        }

        public void MoveNext()
        {
            RequireOpen();
            if (Pos >= View.Count) throw NoCurrent();
            Pos++;
        }

        public void MovePrevious()
        {
            RequireOpen();
            if (Pos < 0) throw NoCurrent();
            Pos--;
        }

        /// <summary>A bookmark is the 1-based ordinal of the row in the recordset.</summary>
        public object Bookmark
        {
            get { RequireCurrent(); return (double)View[Pos].Ordinal; }
            set
            {
                RequireOpen();
                int i = ViewIndexFrom(Convert.ToInt32(value, CultureInfo.InvariantCulture));
                if (i >= View.Count || View[i].Ordinal != Convert.ToInt32(value, CultureInfo.InvariantCulture))
                    throw new AdoException(3001, "Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.");
                Pos = i;
            }
        }

        /// <summary>The first visible row whose ordinal is at least the given one (rows stay in ordinal order).</summary>
        private int ViewIndexFrom(int ordinal)
        {
            int lo = 0, hi = View.Count;
            while (lo < hi)
            {
                int mid = (lo + hi) / 2;
                if (View[mid].Ordinal < ordinal) lo = mid + 1; else hi = mid;
            }
            return lo;
        }

        // ---- fields ------------------------------------------------------------------------------------

        public ADODB.Fields Fields { get { return mFields; } }

        /// <summary>rs("name") / rs(0) / rs!name: the field.</summary>
        public ADODB.Field this[object Index] { get { return mFields[Index]; } }

        public IEnumerator GetEnumerator() { return mFields.GetEnumerator(); }

        internal RowData CurrentRow
        {
            get { RequireCurrent(); return View[Pos]; }
        }

        // ---- filter and find ---------------------------------------------------------------------------

        public object Filter
        {
            get { return mFilter; }
            set
            {
                RequireOpen();
                string s = value as string;
                if (value == null || value is DBNull || (s == null && Convert.ToInt32(value, CultureInfo.InvariantCulture) == 0) || (s != null && s.Trim().Length == 0))
                {
                    mFilter = 0; mFilterExpr = null;
                }
                else
                {
                    mFilterExpr = FilterExpr.Parse(s ?? Convert.ToString(value, CultureInfo.InvariantCulture));
                    mFilter = s;
                }
                ApplyView();
            }
        }

        private void ApplyView()
        {
            View.Clear();
            foreach (var r in AllRows)
            {
                if (r.State == RowState.Deleted) continue;
                if (mFilterExpr != null && !mFilterExpr.Matches(this, r)) continue;
                View.Add(r);
            }
            Pos = 0;
        }

        public void Find(string Criteria, int SkipRecords = 0, ADODB.SearchDirectionEnum SearchDirection = ADODB.SearchDirectionEnum.adSearchForward, object Start = null)
        {
            RequireOpen();
            var expr = FilterExpr.Parse(Criteria);
            int i = Pos;
            if (Start != null && !(Start is Missing) && !(Start is DBNull))
            {
                i = ViewIndexFrom(Convert.ToInt32(Start, CultureInfo.InvariantCulture));
            }
            bool forward = SearchDirection != ADODB.SearchDirectionEnum.adSearchBackward;
            i += forward ? SkipRecords : -SkipRecords;
            if (forward)
            {
                if (i < 0) i = 0;
                for (; i < View.Count; i++) if (expr.Matches(this, View[i])) { Pos = i; return; }
                Pos = View.Count;
            }
            else
            {
                if (i >= View.Count) i = View.Count - 1;
                for (; i >= 0; i--) if (expr.Matches(this, View[i])) { Pos = i; return; }
                Pos = -1;
            }
        }

        // ---- editing -----------------------------------------------------------------------------------

        public void AddNew([Optional] object FieldList, [Optional] object Values)
        {
            // There is no lock or updatability check here, so a read-only recordset accepts
            // AddNew, and likewise Delete and field writes, whereas ADO raises an error on a
            // recordset that does not support updating.
            RequireOpen();
            var row = new RowData(new object[Cols.Count]) { Ordinal = ++mLastOrdinal };
            for (int i = 0; i < Cols.Count; i++) row.Values[i] = DBNull.Value;
            row.State = RowState.Added;
            AllRows.Add(row);
            View.Add(row);
            Pos = View.Count - 1;
            if (FieldList != null && !(FieldList is Missing) && Values != null && !(Values is Missing))
            {
                var names = FieldList as Array; var vals = Values as Array;
                if (names != null && vals != null)
                    for (int i = 0; i < names.Length; i++) mFields[names.GetValue(i)].Value = vals.GetValue(i);
                else mFields[FieldList].Value = Values;
            }
        }

        /// <summary>
        /// AffectRecords is ignored, so adAffectGroup deletes only the current row here, unlike
        /// ADO, which deletes every row that passes the current Filter; the stub also takes the row
        /// out of the view and makes the previous row current (BOF if it was the first), where ADO
        /// keeps the deleted row current until the next move and raises an error when its fields
        /// are read.
        /// </summary>
        public void Delete(ADODB.AffectEnum AffectRecords = ADODB.AffectEnum.adAffectCurrent)
        {
            var row = CurrentRow;
            if (row.State == RowState.Added) AllRows.Remove(row);
            else row.State = RowState.Deleted;
            View.RemoveAt(Pos);
            Pos--;
            if (Pos < 0 && View.Count > 0) Pos = -1;
        }

        public void Update([Optional] object Fields, [Optional] object Values)
        {
            RequireOpen();
            if (Fields != null && !(Fields is Missing) && Values != null && !(Values is Missing))
            {
                var names = Fields as Array; var vals = Values as Array;
                if (names != null && vals != null)
                    for (int i = 0; i < names.Length; i++) mFields[names.GetValue(i)].Value = vals.GetValue(i);
                else mFields[Fields].Value = Values;
            }
            // Client cursors in batch mode keep the change pending until UpdateBatch; otherwise write now.
            if (LockType != ADODB.LockTypeEnum.adLockBatchOptimistic && Pos >= 0 && Pos < View.Count) WriteBack(new[] { View[Pos] });
        }

        public void UpdateBatch(ADODB.AffectEnum AffectRecords = ADODB.AffectEnum.adAffectAll)
        {
            RequireOpen();
            var rows = new List<RowData>();
            if (AffectRecords == ADODB.AffectEnum.adAffectCurrent)
            {
                if (Pos >= 0 && Pos < View.Count) rows.Add(View[Pos]);
            }
            else
            {
                foreach (var r in AllRows) if (r.State != RowState.Unchanged) rows.Add(r);
            }
            WriteBack(rows);
        }

        private void WriteBack(IList<RowData> rows)
        {
            if (rows.Count == 0) return;
            if (mConn == null || mConn.Db == null) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            foreach (var r in rows)
            {
                if (r.State == RowState.Unchanged) continue;
                mConn.Db.WriteRow(Cols, r);
                if (r.State == RowState.Deleted) AllRows.Remove(r);
                r.AcceptChanges();
            }
        }

        public void CancelUpdate()
        {
            if (Pos < 0 || Pos >= View.Count) return;
            var row = View[Pos];
            if (row.State == RowState.Added) { AllRows.Remove(row); View.RemoveAt(Pos); if (Pos >= View.Count) Pos = View.Count - 1; }
            else row.RejectChanges();
        }

        /// <summary>Re-runs the source (with its parameters); the Filter stays applied.</summary>
        public void Requery(int Options = -1)
        {
            RequireOpen();
            Reload();
        }

        /// <summary>Re-reads the rows from the database, staying on the same row where it still exists.</summary>
        public void Resync(ADODB.AffectEnum AffectRecords = ADODB.AffectEnum.adAffectAll, ADODB.ResyncEnum ResyncValues = ADODB.ResyncEnum.adResyncAllValues)
        {
            // This Resync re-runs the source through Reload, so rows added to the database since
            // opening appear, vanished rows drop out and pending edits are lost; ADO's Resync
            // refreshes only the rows already in the recordset without re-executing the command.
            // AffectRecords and ResyncValues are ignored.
            RequireOpen();
            int index = Pos >= 0 && Pos < View.Count ? AllRows.IndexOf(View[Pos]) : -1;
            Reload();
            if (index >= 0 && index < AllRows.Count)
            {
                int i = View.IndexOf(AllRows[index]);
                if (i >= 0) Pos = i;
            }
        }

        private void Reload()
        {
            if (mConn == null || mConn.Db == null) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            object filter = mFilter;
            var expr = mFilterExpr;
            int affected;
            var result = mConn.Db.Run(mSource, mParams, out affected);
            Load(result);
            mFilter = filter; mFilterExpr = expr;
            ApplyView();
        }

        public bool Supports(ADODB.CursorOptionEnum CursorOptions)
        {
            if (mState == 0) return false;
            switch (CursorOptions)
            {
                case ADODB.CursorOptionEnum.adAddNew:
                case ADODB.CursorOptionEnum.adUpdate:
                case ADODB.CursorOptionEnum.adDelete:
                case ADODB.CursorOptionEnum.adUpdateBatch:
                    return LockType != ADODB.LockTypeEnum.adLockReadOnly && Cols.Exists(c => c.BaseTable != null);
                default:
                    return true;
            }
        }

        /// <summary>Object(field, row) from the current row on (only visible rows); the cursor ends after the last row read.</summary>
        public object GetRows(int Rows = -1, object Start = null, object Fields = null)
        {
            RequireOpen();
            if (Start != null && !(Start is Missing)) Bookmark = Start;
            var idx = new List<int>();
            if (Fields == null || Fields is Missing) for (int i = 0; i < Cols.Count; i++) idx.Add(i);
            else if (Fields is Array) foreach (var f in (Array)Fields) idx.Add(mFields.IndexOf(f));
            else idx.Add(mFields.IndexOf(Fields));
            int from = Math.Max(Pos, 0);
            int n = View.Count - from;
            if (Rows >= 0 && Rows < n) n = Rows;
            if (View.Count == 0 || Pos >= View.Count) throw NoCurrent();
            var result = new object[idx.Count, n];
            for (int r = 0; r < n; r++)
                for (int c = 0; c < idx.Count; c++)
                    result[c, r] = View[from + r].Values[idx[c]];
            Pos = from + n;
            return result;
        }

        // ---- helpers -----------------------------------------------------------------------------------

        internal void RequireOpen()
        {
            if (mState == 0) throw new AdoException(3704, "Operation is not allowed when the object is closed.");
        }

        internal void RequireCurrent()
        {
            RequireOpen();
            if (Pos < 0 || Pos >= View.Count) throw NoCurrent();
        }

        internal static AdoException NoCurrent()
        {
            return new AdoException(3021, "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.");
        }
    }
}

namespace ADODB
{
    public class Recordset : ADOR.Recordset { }

    public class RecordsetClass : Recordset { }

    public class Fields : IEnumerable
    {
        private readonly ADOR.Recordset mRs;
        private readonly List<Field> mList = new List<Field>();

        internal Fields(ADOR.Recordset rs) { mRs = rs; }

        private readonly Dictionary<string, int> mByName = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);

        internal void Reset()
        {
            mList.Clear();
            mByName.Clear();
            for (int i = 0; i < mRs.Cols.Count; i++)
            {
                mList.Add(new Field(mRs, i));
                if (!mByName.ContainsKey(mRs.Cols[i].Name)) mByName[mRs.Cols[i].Name] = i;
            }
        }

        public int Count { get { return mRs.Cols.Count; } }

        /// <summary>By name (case-insensitive; "Table.Column" for duplicate names in a join) or by 0-based index.</summary>
        public Field this[object Index] { get { return mList[IndexOf(Index)]; } }

        internal int IndexOf(object index)
        {
            var f = index as Field;
            if (f != null) index = f.Name;
            var s = index as string;
            if (s == null)
            {
                int i = Convert.ToInt32(index, CultureInfo.InvariantCulture);
                if (i >= 0 && i < mRs.Cols.Count) return i;
                throw NotFound();
            }
            int found;
            if (mByName.TryGetValue(s, out found)) return found;
            s = s.Trim();
            if (s.StartsWith("[") && s.EndsWith("]")) s = s.Substring(1, s.Length - 2);
            if (mByName.TryGetValue(s, out found)) return found;
            var cols = mRs.Cols;
            for (int i = 0; i < cols.Count; i++) if (string.Equals(cols[i].PlainName, s, StringComparison.OrdinalIgnoreCase)) return i;
            int dot = s.LastIndexOf('.');
            if (dot > 0)
            {
                string t = s.Substring(0, dot), c = s.Substring(dot + 1);
                for (int i = 0; i < cols.Count; i++)
                    if (string.Equals(cols[i].PlainName, c, StringComparison.OrdinalIgnoreCase) && string.Equals(cols[i].BaseTable, t, StringComparison.OrdinalIgnoreCase)) return i;
            }
            throw NotFound();
        }

        private static AdoException NotFound()
        {
            return new AdoException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.");
        }

        public IEnumerator GetEnumerator() { return mList.GetEnumerator(); }
    }

    /// <summary>One column of the current row. Converts like its Value so CStr(field) etc. work as on the COM object.</summary>
    public class Field : IConvertible
    {
        private readonly ADOR.Recordset mRs;
        private readonly int mIndex;
        private Properties mProperties;

        internal Field(ADOR.Recordset rs, int index) { mRs = rs; mIndex = index; }

        public string Name { get { return mRs.Cols[mIndex].Name; } }

        public object Value
        {
            get { return mRs.CurrentRow.Values[mIndex]; }
            set
            {
                var row = mRs.CurrentRow;
                row.Set(mIndex, Engine.ToClr(value, mRs.Cols[mIndex].Kind));
            }
        }

        public object OriginalValue
        {
            get { var row = mRs.CurrentRow; return (row.Original ?? row.Values)[mIndex]; }
        }

        public Properties Properties { get { return mProperties ?? (mProperties = new Properties()); } }

        public override string ToString() { return Convert.ToString(Value, CultureInfo.CurrentCulture); }

        private IConvertible V { get { var v = Value; return v as IConvertible ?? Convert.ToString(v, CultureInfo.CurrentCulture); } }
        public TypeCode GetTypeCode() { return V.GetTypeCode(); }
        public bool ToBoolean(IFormatProvider p) { return V.ToBoolean(p); }
        public byte ToByte(IFormatProvider p) { return V.ToByte(p); }
        public char ToChar(IFormatProvider p) { return V.ToChar(p); }
        public DateTime ToDateTime(IFormatProvider p) { return V.ToDateTime(p); }
        public decimal ToDecimal(IFormatProvider p) { return V.ToDecimal(p); }
        public double ToDouble(IFormatProvider p) { return V.ToDouble(p); }
        public short ToInt16(IFormatProvider p) { return V.ToInt16(p); }
        public int ToInt32(IFormatProvider p) { return V.ToInt32(p); }
        public long ToInt64(IFormatProvider p) { return V.ToInt64(p); }
        public sbyte ToSByte(IFormatProvider p) { return V.ToSByte(p); }
        public float ToSingle(IFormatProvider p) { return V.ToSingle(p); }
        public string ToString(IFormatProvider p) { return V.ToString(p); }
        public object ToType(Type t, IFormatProvider p) { return V.ToType(t, p); }
        public ushort ToUInt16(IFormatProvider p) { return V.ToUInt16(p); }
        public uint ToUInt32(IFormatProvider p) { return V.ToUInt32(p); }
        public ulong ToUInt64(IFormatProvider p) { return V.ToUInt64(p); }
    }

    /// <summary>Provider-specific field properties (e.g. "Optimize"): kept, with no effect on SQLite.</summary>
    public class Properties
    {
        private readonly Dictionary<string, Property> mItems = new Dictionary<string, Property>(StringComparer.OrdinalIgnoreCase);

        public Property this[object Index]
        {
            get
            {
                // An unknown name silently creates an empty property here, unlike ADO, which
                // raises error 3265 for a property the provider does not expose.
                string name = Convert.ToString(Index, CultureInfo.InvariantCulture);
                Property p;
                if (!mItems.TryGetValue(name, out p)) { p = new Property(name); mItems[name] = p; }
                return p;
            }
        }

        public int Count { get { return mItems.Count; } }
    }

    public class Property
    {
        internal Property(string name) { Name = name; }
        public string Name { get; private set; }
        public object Value { get; set; }
    }
}
