// Plain stand-in of the CAD host's SDK (RhinoCommon): binary archives and the archivable dictionary that user data writes itself with; only the members the plug-in calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Rhino.FileIO
{
    public class BinaryArchiveWriter
    {
        internal readonly BinaryWriter Writer;
        internal BinaryArchiveWriter(BinaryWriter writer) { Writer = writer; }

        /// <summary>
        /// Writes the stub's own plain BinaryWriter layout (see WriteTo) instead of the openNURBS
        /// chunked archive that RhinoCommon writes, so only ReadDictionary in this stub reads these
        /// bytes back.
        /// </summary>
        public void WriteDictionary(Rhino.Collections.ArchivableDictionary dictionary) => dictionary.WriteTo(Writer);
    }

    public class BinaryArchiveReader
    {
        internal readonly BinaryReader Reader;
        internal BinaryArchiveReader(BinaryReader reader) { Reader = reader; }

        public Rhino.Collections.ArchivableDictionary ReadDictionary() => Rhino.Collections.ArchivableDictionary.ReadFrom(Reader);
    }
}

namespace Rhino.Collections
{
    /// <summary>
    /// Keyed values that user data writes itself with. Values keep their type through an archive: string, float,
    /// double, short, int and string lists (read back as a List(Of String)).
    /// </summary>
    public class ArchivableDictionary
    {
        private readonly Dictionary<string, object> items = new Dictionary<string, object>();

        public ArchivableDictionary(int version, string name) { Version = version; Name = name ?? ""; }

        public int Version { get; }
        public string Name { get; }
        public object this[string key] => items.TryGetValue(key, out var v) ? v : null;

        public bool ContainsKey(string key) => items.ContainsKey(key);

        public bool Set(string key, string val) { items[key] = val; return true; }
        public bool Set(string key, float val) { items[key] = val; return true; }
        public bool Set(string key, double val) { items[key] = val; return true; }
        public bool Set(string key, short val) { items[key] = val; return true; }
        public bool Set(string key, int val) { items[key] = val; return true; }
        public bool Set(string key, IEnumerable<string> val) { items[key] = val == null ? new List<string>() : val.ToList(); return true; }

        // Archive layout: version, name, count, then for each entry its key, a type tag and the value.
        internal void WriteTo(BinaryWriter w)
        {
            w.Write(Version);
            w.Write(Name);
            w.Write(items.Count);
            foreach (var kv in items)
            {
                w.Write(kv.Key);
                switch (kv.Value)
                {
                    case string s: w.Write("string"); w.Write(s); break;
                    case float f: w.Write("float"); w.Write(f); break;
                    case double d: w.Write("double"); w.Write(d); break;
                    case short h: w.Write("short"); w.Write(h); break;
                    case int i: w.Write("int"); w.Write(i); break;
                    case List<string> l: w.Write("strings"); w.Write(l.Count); foreach (var s in l) w.Write(s ?? ""); break;
                    default: w.Write("null"); break;
                }
            }
        }

        internal static ArchivableDictionary ReadFrom(BinaryReader r)
        {
            var d = new ArchivableDictionary(r.ReadInt32(), r.ReadString());
            int count = r.ReadInt32();
            for (int n = 0; n < count; n++)
            {
                string key = r.ReadString();
                switch (r.ReadString())
                {
                    case "string": d.items[key] = r.ReadString(); break;
                    case "float": d.items[key] = r.ReadSingle(); break;
                    case "double": d.items[key] = r.ReadDouble(); break;
                    case "short": d.items[key] = r.ReadInt16(); break;
                    case "int": d.items[key] = r.ReadInt32(); break;
                    case "strings":
                        var l = new List<string>();
                        for (int c = r.ReadInt32(); c > 0; c--) l.Add(r.ReadString());
                        d.items[key] = l;
                        break;
                    default: d.items[key] = null; break;
                }
            }
            return d;
        }
    }
}
