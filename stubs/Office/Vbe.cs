// Stands in for Microsoft.Vbe.Interop (the VBA editor object model): the project of the open database, which
// holds no VBA here, so its component list is empty.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Vbe.Interop
{
    public class VBE
    {
        internal VBE() { ActiveVBProject = new VBProject(); }
        public VBProject ActiveVBProject { get; private set; }
    }

    public class VBProject
    {
        internal VBProject() { VBComponents = new VBComponents(); }
        public VBComponents VBComponents { get; private set; }
    }

    /// <summary>The code modules of the project (none: the SQLite database has no VBA).</summary>
    public class VBComponents : IEnumerable
    {
        private readonly List<VBComponent> _list = new List<VBComponent>();
        internal VBComponents() { }
        public int Count { get { return _list.Count; } }
        public IEnumerator GetEnumerator() { return _list.GetEnumerator(); }
    }

    public class VBComponent
    {
        internal VBComponent() { CodeModule = new CodeModule(); }
        public CodeModule CodeModule { get; private set; }
    }

    /// <summary>The lines of a module (1-based).</summary>
    public class CodeModule
    {
        private readonly List<string> _lines = new List<string>();
        internal CodeModule() { }
        public int CountOfLines { get { return _lines.Count; } }

        public string Lines(int startLine, int count)
        {
            return string.Join("\r\n", _lines.GetRange(startLine - 1, count));
        }

        public void ReplaceLine(int line, string code) { _lines[line - 1] = code; }
    }
}
