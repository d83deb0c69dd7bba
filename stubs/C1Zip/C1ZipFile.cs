// Stands in for ComponentOne Zip (C1.C1Zip): C1ZipFile, C1ZipEntryCollection and C1ZipEntry,
// only the members the updater and the main program call, over System.IO.Compression.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;

namespace C1.C1Zip
{
    /// <summary>A zip archive on disk. Open reads its directory; the file is not kept open.</summary>
    public class C1ZipFile
    {
        private string _fileName;
        private C1ZipEntryCollection _entries;

        public C1ZipFile() { }

        /// <summary>Opens an existing zip file and reads its entries.</summary>
        public void Open(string fileName)
        {
            fileName = ZipPath.Local(fileName);
            var list = new List<C1ZipEntry>();
            using (var archive = ZipFile.OpenRead(fileName))
            {
                foreach (var e in archive.Entries)
                {
                    // a folder entry holds no data, whatever its compressor wrote
                    bool folder = e.FullName.EndsWith("/");
                    list.Add(new C1ZipEntry(e.FullName, folder ? 0 : e.CompressedLength));
                }
            }
            _fileName = Path.GetFullPath(fileName);
            _entries = new C1ZipEntryCollection(this, list);
        }

        internal string FileName { get { return _fileName; } }

        public C1ZipEntryCollection Entries
        {
            get
            {
                if (_entries == null) throw new InvalidOperationException("No zip file is open.");
                return _entries;
            }
        }
    }

    /// <summary>The entries of an open zip file.</summary>
    public class C1ZipEntryCollection : IEnumerable
    {
        private readonly C1ZipFile _owner;
        private readonly List<C1ZipEntry> _list;

        internal C1ZipEntryCollection(C1ZipFile owner, List<C1ZipEntry> list) { _owner = owner; _list = list; }

        public int Count { get { return _list.Count; } }

        public IEnumerator GetEnumerator() { return _list.GetEnumerator(); }

        /// <summary>Extracts the entry into the folder of the zip file, under the entry's own name.</summary>
        public void Extract(string entryName)
        {
            string dir = Path.GetDirectoryName(_owner.FileName);
            Extract(entryName, Path.Combine(dir, entryName.Replace('/', Path.DirectorySeparatorChar)));
        }

        /// <summary>Extracts the entry to the given file, overwriting it and creating its folder.</summary>
        public void Extract(string entryName, string destFileName)
        {
            destFileName = ZipPath.Local(destFileName);
            if (entryName.EndsWith("/"))
            {
                // a folder entry: make the folder
                Directory.CreateDirectory(destFileName);
                return;
            }
            using (var archive = ZipFile.OpenRead(_owner.FileName))
            {
                ZipArchiveEntry found = archive.GetEntry(entryName);
                if (found == null)
                {
                    foreach (var e in archive.Entries)
                        if (string.Equals(e.FullName, entryName, StringComparison.OrdinalIgnoreCase)) { found = e; break; }
                }
                if (found == null) throw new ArgumentException("Entry not found in zip file: " + entryName);
                string folder = Path.GetDirectoryName(Path.GetFullPath(destFileName));
                if (!string.IsNullOrEmpty(folder)) Directory.CreateDirectory(folder);
                found.ExtractToFile(destFileName, true);
            }
        }
    }

    /// <summary>One entry of a zip file.</summary>
    public class C1ZipEntry
    {
        internal C1ZipEntry(string fileName, long sizeCompressed)
        {
            FileName = fileName;
            SizeCompressed = sizeCompressed;
        }

        /// <summary>Entry path with '/' separators (a folder entry ends with '/').</summary>
        public string FileName { get; private set; }
        public long SizeCompressed { get; private set; }
    }

    internal static class ZipPath
    {
        /// <summary>The callers build paths with '\'; on a system whose separator is '/' they are turned round.</summary>
        internal static string Local(string path)
        {
            if (path != null && Path.DirectorySeparatorChar == '/') return path.Replace('\\', '/');
            return path;
        }
    }
}
