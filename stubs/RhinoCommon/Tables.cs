// Plain stand-in of the CAD host's SDK (RhinoCommon): the document's layer and object tables; only the members the plug-in calls and the host part needs.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Rhino.Geometry;

namespace Rhino.DocObjects.Tables
{
    public class LayerTable : IEnumerable<Layer>
    {
        internal readonly List<Layer> Items = new List<Layer>();
        private int current;

        internal LayerTable() { }

        public int Count => Items.Count;

        /// <summary>The layer at that index; an index out of range gives the current layer, as the host does.</summary>
        public Layer this[int index] => index >= 0 && index < Items.Count ? Items[index] : CurrentLayer;

        public Layer CurrentLayer => Items.Count == 0 ? null : Items[current];
        public int CurrentLayerIndex => current;

        /// <summary>The current layer is never hidden: a hidden layer made current is shown.</summary>
        public bool SetCurrentLayerIndex(int layerIndex, bool quiet)
        {
            if (layerIndex < 0 || layerIndex >= Items.Count || Items[layerIndex].IsDeleted) return false;
            current = layerIndex;
            Items[layerIndex].IsVisible = true;
            return true;
        }

        public int Add(string layerName, Color layerColor) => Add(new Layer { Name = layerName, Color = layerColor });

        /// <summary>Adds the layer (the instance itself when it is in no table yet); -1 for an invalid or used name.</summary>
        public int Add(Layer layer)
        {
            if (layer == null || !Layer.IsValidName(layer.Name)) return -1;
            if (layer.Table != null)
                layer = new Layer { Name = layer.Name, Color = layer.Color, ParentLayerId = layer.ParentLayerId, IsVisible = layer.IsVisible };
            layer.Table = this;
            if (FindByFullPath(layer.FullPath, -1) >= 0) { layer.Table = null; return -1; }
            layer.Index = Items.Count;
            Items.Add(layer);
            return layer.Index;
        }

        /// <summary>Adds a layer read from a document file as it was saved.</summary>
        internal void AddAsRead(Layer layer)
        {
            layer.Table = this;
            layer.Index = Items.Count;
            Items.Add(layer);
        }

        public Layer FindId(Guid layerId) => Items.FirstOrDefault(l => l.Id == layerId && !l.IsDeleted);

        /// <summary>Index of the undeleted layer whose full path ("Parent::Child") is layerPath, ignoring case.</summary>
        public int FindByFullPath(string layerPath, int notFoundReturnValue)
        {
            var layer = Items.FirstOrDefault(l => !l.IsDeleted && string.Equals(l.FullPath, layerPath, StringComparison.OrdinalIgnoreCase));
            return layer != null ? layer.Index : notFoundReturnValue;
        }

        /// <summary>"Layer 01", "Layer 02", ...: the first such name no top-level layer has.</summary>
        public string GetUnusedLayerName()
        {
            for (int i = 1; ; i++)
            {
                string name = "Layer " + i.ToString("00");
                if (FindByFullPath(name, -1) < 0) return name;
            }
        }

        /// <summary>The undeleted layers, in index order.</summary>
        public IEnumerator<Layer> GetEnumerator() => Items.Where(l => !l.IsDeleted).ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class ObjectTable : IEnumerable<RhinoObject>
    {
        private readonly RhinoDoc doc;
        internal readonly List<RhinoObject> Items = new List<RhinoObject>();

        internal ObjectTable(RhinoDoc doc) { this.doc = doc; }

        public int Count => Items.Count(o => !o.IsDeleted);

        /// <summary>
        /// Adds the geometry (the instance itself) with a copy of the attributes; without attributes the object goes
        /// on the current layer.
        /// </summary>
        public Guid Add(GeometryBase geometry, ObjectAttributes attributes)
        {
            if (geometry == null) return Guid.Empty;
            var attrs = attributes?.Duplicate() ?? new ObjectAttributes { LayerIndex = doc.Layers.CurrentLayerIndex };
            var obj = new RhinoObject(geometry, attrs);
            Items.Add(obj);
            return obj.Id;
        }

        public Guid AddBrep(Brep brep) => Add(brep, null);
        public Guid AddPoint(Point3d point, ObjectAttributes attributes) => Add(new Rhino.Geometry.Point(point), attributes);

        /// <summary>A planar width x height rectangle on the plane that keeps the picture's path.</summary>
        public Guid AddPictureFrame(Plane plane, string texturePath, bool asMesh, double width, double height, bool selfIllumination, bool embedBitmap) =>
            Add(Brep.CreatePictureFrame(plane, width, height, texturePath), null);

        /// <summary>Adds an object read from a document file as it was saved.</summary>
        internal void AddAsRead(RhinoObject obj) => Items.Add(obj);

        public RhinoObject Find(Guid objectId) => Items.FirstOrDefault(o => o.Id == objectId && !o.IsDeleted);

        public bool Delete(Guid objectId, bool quiet) => Delete(Find(objectId));

        public bool Delete(RhinoObject obj)
        {
            if (obj == null || obj.IsDeleted || !Items.Contains(obj)) return false;
            obj.SetSelected(false, false);
            obj.IsDeleted = true;
            return true;
        }

        /// <summary>The undeleted objects whose Attributes.LayerIndex is the layer's index.</summary>
        public RhinoObject[] FindByLayer(Layer layer) =>
            layer == null ? new RhinoObject[0] : this.Where(o => o.Attributes.LayerIndex == layer.Index).ToArray();

        public IEnumerable<RhinoObject> GetSelectedObjects(bool includeLights, bool includeGrips) =>
            this.Where(o => o.IsSelected(false) > 0).ToList();

        /// <summary>Selects or deselects the object (raising the selection events); an object on a hidden layer only when ignoreLayerVisibility.</summary>
        public bool Select(ObjRef objref, bool select, bool syncHighlight, bool persistentSelect, bool ignoreGripsState, bool ignoreLayerLocking, bool ignoreLayerVisibility)
        {
            var obj = objref?.Object();
            if (obj == null || obj.IsDeleted) return false;
            if (select && !ignoreLayerVisibility && !doc.Layers[obj.Attributes.LayerIndex].IsVisible) return false;
            return obj.SetSelected(select, persistentSelect);
        }

        /// <summary>Deselects every object, persistent selections aside when asked; raises RhinoDoc.DeselectAllObjects and returns the number deselected.</summary>
        public int UnselectAll(bool ignorePersistentSelections)
        {
            int count = 0;
            foreach (var o in this)
            {
                int state = o.IsSelected(false);
                if (state == 0 || (ignorePersistentSelections && state == 2)) continue;
                o.ClearSelection();
                count++;
            }
            RhinoDoc.OnDeselectAll();
            return count;
        }

        /// <summary>The undeleted objects, in the order they were added.</summary>
        public IEnumerator<RhinoObject> GetEnumerator() => Items.Where(o => !o.IsDeleted).ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
