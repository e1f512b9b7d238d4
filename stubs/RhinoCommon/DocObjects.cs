// Plain stand-in of the CAD host's SDK (RhinoCommon): document objects, layers, attributes and user data; only the members the plug-in calls and the host part needs.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Rhino.Geometry;

namespace Rhino.DocObjects
{
    [Flags]
    public enum ObjectType { None = 0, Point = 1, Curve = 4, Brep = 16, TextDot = 8192, Extrusion = 1073741824 }

    public enum ObjectColorSource { ColorFromLayer = 0, ColorFromObject = 1 }

    public enum ActiveSpace { None = 0, ModelSpace = 1 }

    // The plug-in's handlers read nothing from these arguments.
    public class RhinoObjectSelectionEventArgs : EventArgs
    {
        internal RhinoObjectSelectionEventArgs() { }
    }

    public class RhinoDeselectAllObjectsEventArgs : EventArgs
    {
        internal RhinoDeselectAllObjectsEventArgs() { }
    }

    public class ObjectAttributes
    {
        public int LayerIndex { get; set; }
        public ObjectColorSource ColorSource { get; set; }
        public Color ObjectColor { get; set; } = Color.Black;

        internal ObjectAttributes Duplicate() => (ObjectAttributes)MemberwiseClone();
    }

    /// <summary>
    /// An object of a document. Attributes and Geometry are the document's own (live) instances: changes made to
    /// them are the object's state at once; CommitChanges confirms them.
    /// </summary>
    public class RhinoObject
    {
        private int selected; // 0 not selected, 1 selected, 2 selected persistently

        internal RhinoObject(GeometryBase geometry, ObjectAttributes attributes)
        {
            Geometry = geometry; Attributes = attributes; Id = Guid.NewGuid();
        }

        public Guid Id { get; internal set; }
        public ObjectAttributes Attributes { get; }
        public GeometryBase Geometry { get; }
        public ObjectType ObjectType => Geometry?.ObjectType ?? ObjectType.None;
        public bool IsDeleted { get; internal set; }

        public bool CommitChanges() => !IsDeleted;

        /// <summary>0 when not selected, 1 when selected, 2 when selected persistently.</summary>
        public int IsSelected(bool checkSubObjects) => selected;

        /// <summary>Selects or deselects the object, raising RhinoDoc.SelectObjects or DeselectObjects on a change.</summary>
        public int Select(bool on, bool syncHighlight) => SetSelected(on, false) ? 1 : 0;

        internal bool SetSelected(bool on, bool persistent)
        {
            if (IsDeleted) return false;
            int state = on ? (persistent ? 2 : 1) : 0;
            bool changed = (selected > 0) != on;
            selected = state;
            if (changed) RhinoDoc.OnSelect(on);
            return true;
        }

        internal void ClearSelection() => selected = 0;
    }

    public class ObjRef
    {
        private readonly RhinoObject obj;
        internal ObjRef(RhinoObject obj) { this.obj = obj; }
        public RhinoObject Object() => obj;
    }

    public class Layer
    {
        internal Rhino.DocObjects.Tables.LayerTable Table;

        public Guid Id { get; internal set; } = Guid.NewGuid();
        public Guid ParentLayerId { get; set; }
        public string Name { get; set; } = "";
        public Color Color { get; set; } = Color.Black;
        public bool IsVisible { get; set; } = true;
        public bool IsDeleted { get; internal set; }
        public int Index { get; internal set; } = -1;
        public Rhino.DocObjects.Custom.UserDataList UserData { get; } = new Rhino.DocObjects.Custom.UserDataList();

        /// <summary>"Parent::Child", built from the parent chain in the layer's table.</summary>
        public string FullPath
        {
            get
            {
                var parent = ParentLayerId == Guid.Empty ? null : Table?.FindId(ParentLayerId);
                return parent == null || parent == this ? Name : parent.FullPath + "::" + Name;
            }
        }

        /// <summary>Not empty, no leading/trailing blanks, none of the characters the host refuses in a layer name.</summary>
        public static bool IsValidName(string name) =>
            !string.IsNullOrWhiteSpace(name) && name.Trim() == name && name.IndexOfAny(new[] { '{', '}', '[', ']', '(', ')', ':', ';', '"', '\'' }) < 0
            && !name.Contains("::");

        public static bool operator ==(Layer a, Layer b) =>
            ReferenceEquals(a, b) || (!ReferenceEquals(a, null) && !ReferenceEquals(b, null) && a.Id == b.Id);
        public static bool operator !=(Layer a, Layer b) => !(a == b);
        public override bool Equals(object obj) => obj is Layer l && l == this;
        public override int GetHashCode() => Id.GetHashCode();
        public override string ToString() => Name;
    }
}

namespace Rhino.DocObjects.Custom
{
    /// <summary>
    /// Data a plug-in attaches to geometry or layers. The document file keeps each one by its class name and its
    /// own Write/Read (see DocumentFile); the class needs a parameterless constructor.
    /// </summary>
    public class UserData
    {
        protected UserData() { }

        public virtual string Description => GetType().Name;
        public virtual bool ShouldWrite => false;

        protected virtual void OnDuplicate(UserData source) { }
        protected virtual bool Read(Rhino.FileIO.BinaryArchiveReader archive) => true;
        protected virtual bool Write(Rhino.FileIO.BinaryArchiveWriter archive) => true;

        internal bool CallRead(Rhino.FileIO.BinaryArchiveReader archive) => Read(archive);
        internal bool CallWrite(Rhino.FileIO.BinaryArchiveWriter archive) => Write(archive);
    }

    public class UserDataList : IEnumerable<UserData>
    {
        private readonly List<UserData> items = new List<UserData>();

        public int Count => items.Count;

        /// <summary>The item of exactly that type, else the first one assignable to it; null when none.</summary>
        public UserData Find(Type userdataType) =>
            items.FirstOrDefault(u => u.GetType() == userdataType) ?? items.FirstOrDefault(u => userdataType.IsInstanceOfType(u));

        /// <summary>Attaches the item; false when it is already in the list or one of the same class is.</summary>
        public bool Add(UserData userdata)
        {
            if (userdata == null || items.Any(u => u == userdata || u.GetType() == userdata.GetType())) return false;
            items.Add(userdata);
            return true;
        }

        public bool Remove(UserData userdata) => items.Remove(userdata);

        public IEnumerator<UserData> GetEnumerator() => items.ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
