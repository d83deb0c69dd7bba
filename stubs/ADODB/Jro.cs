// Stands in for Microsoft JRO (COM: Jet and Replication Objects, JetEngine) over SQLite:
// compacting a database is a copy of the SQLite file followed by VACUUM.
using System;
using System.IO;

namespace JRO
{
    public class JetEngine
    {
        /// <summary>Writes a compacted copy of the source database (connection strings with Data Source=…) to the destination.</summary>
        public void CompactDatabase(string SourceConnection, string DestConnection)
        {
            string src = ADODB.Engine.DataSourceOf(SourceConnection);
            string dst = ADODB.Engine.DataSourceOf(DestConnection);
            if (!File.Exists(src)) throw new ADODB.AdoException(3024, "Could not find file '" + src + "'.");
            if (File.Exists(dst)) throw new ADODB.AdoException(3204, "Database already exists.");
            File.Copy(src, dst);
            ADODB.Engine.Vacuum(dst);
        }
    }
}
