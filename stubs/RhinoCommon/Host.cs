// Plain stand-in of the CAD host's SDK (RhinoCommon): persistent settings and the stand-in's own document file; only the members the plug-in calls and the host part needs.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Rhino.DocObjects;
using Rhino.DocObjects.Custom;
using Rhino.FileIO;
using Rhino.Geometry;

namespace Rhino
{
    /// <summary>
    /// Settings kept as text in a plain XML file under the user's profile,
    /// ~/.config/RhinoStandIn/&lt;plug-in id&gt;.xml (RhinoApp.xml for the application's); written at every Set.
    /// </summary>
    public class PersistentSettings
    {
        private static PersistentSettings appSettings;
        private readonly string file;
        private readonly Dictionary<string, string> values = new Dictionary<string, string>();

        internal PersistentSettings(string name)
        {
            string dir = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RhinoStandIn");
            file = System.IO.Path.Combine(dir, name + ".xml");
            if (File.Exists(file))
                foreach (var e in XDocument.Load(file).Root.Elements("entry"))
                    values[(string)e.Attribute("key")] = (string)e.Attribute("value");
        }

        public static PersistentSettings RhinoAppSettings => appSettings ?? (appSettings = new PersistentSettings("RhinoApp"));

        private static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        private bool TryGet(string key, out string value) => values.TryGetValue(key, out value) && value != null;

        private void Set(string key, string value)
        {
            values[key] = value;
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(file));
            new XDocument(new XElement("settings", values.Select(kv => new XElement("entry", new XAttribute("key", kv.Key), new XAttribute("value", kv.Value ?? ""))))).Save(file);
        }

        public bool GetBool(string key, bool defaultValue) => TryGet(key, out var s) && bool.TryParse(s, out var b) ? b : defaultValue;
        public void SetBool(string key, bool value) => Set(key, value.ToString(Inv));

        /// <summary>A value stored as a number with decimals (e.g. by SetDouble) is rounded.</summary>
        public int GetInteger(string key, int defaultValue) => (int)Math.Round(GetDouble(key, defaultValue));
        public void SetInteger(string key, int value) => Set(key, value.ToString(Inv));

        public double GetDouble(string key, double defaultValue) =>
            TryGet(key, out var s) && double.TryParse(s, NumberStyles.Float, Inv, out var d) ? d : defaultValue;
        public void SetDouble(string key, double value) => Set(key, value.ToString("R", Inv));

        public string GetString(string key, string defaultValue) => TryGet(key, out var s) ? s : defaultValue;
        public void SetString(string key, string value) => Set(key, value);

        /// <summary>Colours are kept as "A,R,G,B".</summary>
        public Color GetColor(string key, Color defaultValue)
        {
            if (!TryGet(key, out var s)) return defaultValue;
            var p = s.Split(',');
            return p.Length == 4 && p.All(x => int.TryParse(x, out _))
                ? Color.FromArgb(int.Parse(p[0]), int.Parse(p[1]), int.Parse(p[2]), int.Parse(p[3])) : defaultValue;
        }
        public void SetColor(string key, Color value) => Set(key, string.Join(",", value.A, value.R, value.G, value.B));
    }

    /// <summary>
    /// The stand-in's own document file ("RhinoStandIn document", written with the name the host gives it, usually
    /// .3dm): a binary file with a header, the unit system, the layers (with their user data), the current layer and
    /// the objects (attributes, geometry and its user data). Each user data is kept as its class's full name and the
    /// bytes its own Write produced; on reading, the class is found among the loaded assemblies by that name, made
    /// through its parameterless constructor and filled by its own Read. User data that can't be made or read is
    /// skipped.
    /// </summary>
    internal static class DocumentFile
    {
        private const string Header = "RhinoStandIn document 1";

        internal static bool IsDocumentFile(string path)
        {
            if (!File.Exists(path)) return false;
            try
            {
                using (var r = new BinaryReader(File.OpenRead(path))) return r.ReadString() == Header;
            }
            catch (Exception) { return false; }
        }

        internal static void Write(RhinoDoc doc, string path)
        {
            using (var w = new BinaryWriter(File.Create(path)))
            {
                w.Write(Header);
                w.Write((int)doc.ModelUnitSystem);
                w.Write(doc.Layers.Items.Count);
                foreach (var l in doc.Layers.Items)
                {
                    w.Write(l.Id.ToString()); w.Write(l.ParentLayerId.ToString()); w.Write(l.Name);
                    w.Write(l.Color.ToArgb()); w.Write(l.IsVisible); w.Write(l.IsDeleted);
                    WriteUserData(w, l.UserData);
                }
                w.Write(doc.Layers.CurrentLayerIndex);
                var objs = doc.Objects.ToList();
                w.Write(objs.Count);
                foreach (var o in objs)
                {
                    w.Write(o.Id.ToString());
                    w.Write(o.Attributes.LayerIndex); w.Write((int)o.Attributes.ColorSource);
                    w.Write(o.Attributes.ObjectColor.ToArgb());
                    o.Geometry.WriteGeometry(w);
                    WriteUserData(w, o.Geometry.UserData);
                }
            }
        }

        internal static void Read(RhinoDoc doc, string path)
        {
            using (var r = new BinaryReader(File.OpenRead(path)))
            {
                r.ReadString();
                doc.ModelUnitSystem = (UnitSystem)r.ReadInt32();
                for (int n = r.ReadInt32(); n > 0; n--)
                {
                    var l = new Layer
                    {
                        Id = new Guid(r.ReadString()), ParentLayerId = new Guid(r.ReadString()), Name = r.ReadString(),
                        Color = Color.FromArgb(r.ReadInt32()), IsVisible = r.ReadBoolean(), IsDeleted = r.ReadBoolean()
                    };
                    ReadUserData(r, l.UserData);
                    doc.Layers.AddAsRead(l);
                }
                doc.Layers.SetCurrentLayerIndex(r.ReadInt32(), true);
                for (int n = r.ReadInt32(); n > 0; n--)
                {
                    var id = new Guid(r.ReadString());
                    var attrs = new ObjectAttributes
                    {
                        LayerIndex = r.ReadInt32(), ColorSource = (ObjectColorSource)r.ReadInt32(),
                        ObjectColor = Color.FromArgb(r.ReadInt32())
                    };
                    var geometry = GeometryBase.ReadGeometry(r);
                    ReadUserData(r, geometry.UserData);
                    doc.Objects.AddAsRead(new RhinoObject(geometry, attrs) { Id = id });
                }
            }
        }

        private static void WriteUserData(BinaryWriter w, UserDataList list)
        {
            var items = list.Where(u => u.ShouldWrite).ToList();
            w.Write(items.Count);
            foreach (var u in items)
            {
                var ms = new MemoryStream();
                bool ok;
                using (var uw = new BinaryWriter(ms)) ok = u.CallWrite(new BinaryArchiveWriter(uw));
                w.Write(u.GetType().FullName);
                w.Write(ok);
                var bytes = ms.ToArray();
                w.Write(bytes.Length);
                w.Write(bytes);
            }
        }

        private static void ReadUserData(BinaryReader r, UserDataList list)
        {
            for (int n = r.ReadInt32(); n > 0; n--)
            {
                string typeName = r.ReadString();
                bool ok = r.ReadBoolean();
                var bytes = r.ReadBytes(r.ReadInt32());
                var type = AppDomain.CurrentDomain.GetAssemblies().Select(a => a.GetType(typeName, false)).FirstOrDefault(t => t != null);
                if (!ok || type == null || !typeof(UserData).IsAssignableFrom(type)) continue;
                try
                {
                    var u = (UserData)Activator.CreateInstance(type, true);
                    using (var ur = new BinaryReader(new MemoryStream(bytes)))
                        if (u.CallRead(new BinaryArchiveReader(ur))) list.Add(u);
                }
                catch (Exception ex) { Console.Error.WriteLine("Unable to read user data " + typeName + ": " + ex.Message); }
            }
        }
    }
}
