// Stands in for Microsoft ADO (COM: ADODB.Connection) over SQLite through Mono.Data.Sqlite.
// The Jet .mdb the program opens is a SQLite file under the same name; a connection string that names a
// database server opens $FARMSYNC_DATA/<server>.mdb instead.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace ADODB
{
    public class Connection
    {
        internal Engine Db;
        private string mConnectionString = "";

        public Connection() { Provider = "MSDASQL"; CursorLocation = CursorLocationEnum.adUseServer; }

        public CursorLocationEnum CursorLocation { get; set; }

        /// <summary>The provider; the program passes "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=…" here.</summary>
        public string Provider { get; set; }

        public string ConnectionString
        {
            get { return mConnectionString; }
            set { mConnectionString = value ?? ""; }
        }

        public int State { get { return Db != null && Db.IsOpen ? (int)ObjectStateEnum.adStateOpen : (int)ObjectStateEnum.adStateClosed; } }

        public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
        {
            if (State == 1) throw new AdoException(3705, "Operation is not allowed when the object is open.");
            string cs = string.IsNullOrEmpty(ConnectionString) ? mConnectionString : ConnectionString;
            if (string.IsNullOrEmpty(cs)) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            if (cs.IndexOf('=') < 0)
            {
                // A bare file path: the provider string set before carries the rest.
                cs = "Provider=" + Provider + ";Data Source=" + cs;
            }
            Db = Engine.OpenFromConnectionString(cs);
            mConnectionString = cs;
        }

        /// <summary>Closes the database; the recordsets still connected to it are closed too (disconnected ones stay open).</summary>
        public void Close()
        {
            if (Db != null) { Db.Close(); Db = null; }
            foreach (var w in mRecordsets)
            {
                var rs = w.Target as ADOR.Recordset;
                if (rs != null && rs.ActiveConnection == this && rs.State == 1) rs.CloseByConnection();
            }
            mRecordsets.Clear();
        }

        private readonly List<WeakReference> mRecordsets = new List<WeakReference>();

        internal void Register(ADOR.Recordset rs)
        {
            mRecordsets.RemoveAll(w => !w.IsAlive);
            foreach (var w in mRecordsets) if (w.Target == rs) return;
            mRecordsets.Add(new WeakReference(rs));
        }

        /// <summary>Runs SQL text or a saved query's name; returns its rows (closed recordset for action queries).</summary>
        public Recordset Execute(string CommandText, [Optional] ref object RecordsAffected, int Options = -1)
        {
            RequireOpen();
            var rs = new Recordset();
            int affected;
            rs.OpenFrom(this, CommandText, null, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly, out affected);
            RecordsAffected = affected;
            if (Options != -1 && (Options & (int)ExecuteOptionEnum.adExecuteNoRecords) != 0) return null;
            return rs;
        }

        public int BeginTrans() { RequireOpen(); return Db.BeginTrans(); }
        public void CommitTrans() { if (Db != null) Db.CommitTrans(); }
        public void RollbackTrans() { if (Db != null) Db.RollbackTrans(); }

        internal void RequireOpen()
        {
            if (Db == null || !Db.IsOpen) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
        }
    }

    /// <summary>An ADO error (the number is ADO's, as Err.Number would show it).</summary>
    public class AdoException : COMException
    {
        public AdoException(int number, string message) : base(message, number > 0 && number < 65536 ? unchecked((int)0x800A0000) | number : number) { }
    }
}
