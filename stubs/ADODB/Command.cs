// Stands in for Microsoft ADO (COM: ADODB.Command, Parameters, Parameter) over SQLite.
// Parameters are positional (names are ignored), as with Jet's `?` markers and saved queries.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.InteropServices;

namespace ADODB
{
    public class Command
    {
        private readonly Parameters mParameters = new Parameters();

        public Command() { CommandText = ""; CommandType = CommandTypeEnum.adCmdUnknown; }

        public Connection ActiveConnection { get; set; }
        public string CommandText { get; set; }
        public CommandTypeEnum CommandType { get; set; }
        public bool Prepared { get; set; }
        public int CommandTimeout { get; set; }
        public string Name { get; set; }

        public Parameters Parameters { get { return mParameters; } }

        public Parameter CreateParameter(string Name = "", DataTypeEnum Type = DataTypeEnum.adEmpty,
                                         ParameterDirectionEnum Direction = ParameterDirectionEnum.adParamInput, int Size = 0, object Value = null)
        {
            return new Parameter { Name = Name ?? "", Type = Type, Direction = Direction, Size = Size, Value = Value is Missing ? null : Value };
        }

        /// <summary>Runs the command; Parameters (an array) replaces the appended parameters' values positionally.</summary>
        public Recordset Execute([Optional] ref object RecordsAffected, [Optional] ref object Parameters, int Options = -1)
        {
            if (ActiveConnection == null) throw new AdoException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            object[] values = mParameters.Values();
            if (Parameters != null && !(Parameters is Missing))
            {
                var arr = Parameters as Array;
                if (arr != null)
                {
                    values = new object[arr.Length];
                    for (int i = 0; i < arr.Length; i++) values[i] = arr.GetValue(i);
                }
                else values = new[] { Parameters };
            }
            var rs = new Recordset();
            int affected;
            // CommandType, Prepared and CommandTimeout are not used here, and output or
            // return-value parameters never receive values back, unlike ADO, which fills them
            // after the call.
            rs.OpenFrom(ActiveConnection, CommandText, values, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly, out affected);
            RecordsAffected = affected;
            if (Options != -1 && (Options & (int)ExecuteOptionEnum.adExecuteNoRecords) != 0) return null;
            return rs;
        }
    }

    public class CommandClass : Command { }

    public class Parameters : IEnumerable
    {
        private readonly List<Parameter> mList = new List<Parameter>();

        public void Append(object Object) { mList.Add((Parameter)Object); }

        public void Delete(object Index) { mList.Remove(this[Index]); }

        public int Count { get { return mList.Count; } }

        public Parameter this[object Index]
        {
            get
            {
                var s = Index as string;
                if (s != null)
                {
                    var p = mList.Find(x => string.Equals(x.Name, s, StringComparison.OrdinalIgnoreCase));
                    if (p == null) throw new AdoException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.");
                    return p;
                }
                return mList[Convert.ToInt32(Index, CultureInfo.InvariantCulture)];
            }
        }

        /// <summary>
        /// Does nothing in this stub, unlike ADO, which asks the provider for the command's
        /// parameter information and fills the collection.
        /// </summary>
        public void Refresh() { }

        internal object[] Values()
        {
            if (mList.Count == 0) return null;
            var v = new object[mList.Count];
            for (int i = 0; i < v.Length; i++) v[i] = mList[i].Value;
            return v;
        }

        public IEnumerator GetEnumerator() { return mList.GetEnumerator(); }
    }

    public class Parameter
    {
        public string Name { get; set; }
        public DataTypeEnum Type { get; set; }
        public ParameterDirectionEnum Direction { get; set; }
        public int Size { get; set; }
        public object Value { get; set; }
    }
}
