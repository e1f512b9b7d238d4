// Plain stand-in of the CAD host's SDK (RhinoCommon): views, viewports and view capture, only the members the plug-in calls.
using System;
using System.Collections.Generic;
using System.Linq;
using Rhino.Display;
using Rhino.Geometry;

namespace Rhino.Display
{
    public enum DefinedViewportProjection { None, Top }

    public class RhinoView
    {
        internal readonly RhinoDoc Document;
        internal RhinoView(RhinoDoc doc, string title)
        {
            Document = doc;
            ActiveViewport = new RhinoViewport(doc, title);
            Display = new DisplayPipeline(this);
        }
        internal DisplayPipeline Display { get; }

        public RhinoViewport ActiveViewport { get; }
        public bool Maximized { get; set; }
        public bool TitleVisible { get; set; } = true;
        /// <summary>What the last frame (and any dynamic drawing since) drew, in call order.</summary>
        public List<DrawnItem> DrawnItems { get; } = new List<DrawnItem>();

        bool drawing;
        /// <summary>A redraw asked for while a frame is drawn (by a conduit) is that frame: the host only queues it.</summary>
        public void Redraw()
        {
            if (!Document.Views.RedrawEnabled || drawing) return;
            drawing = true;
            try { DisplayConduit.DrawFrame(Document, this); } finally { drawing = false; }
        }
    }

    /// <summary>A fixed 800x600 viewport with a parallel camera looking down its plane's normal:
    /// client (u,v) = centre of the view + ((p - target)·CameraX, -(p - target)·CameraY) * pixels per unit.</summary>
    public class RhinoViewport
    {
        const int W = 800, H = 600;
        Point3d target = new Point3d(0, 0, 0);
        double pixelsPerUnit = 1;

        readonly RhinoDoc doc;
        internal RhinoViewport(RhinoDoc doc, string name) { this.doc = doc; Name = name; }
        public string Name { get; }
        public System.Drawing.Size Size => new System.Drawing.Size(W, H);
        public System.Drawing.Rectangle Bounds => new System.Drawing.Rectangle(0, 0, W, H);
        public Vector3d CameraX { get; private set; } = new Vector3d(1, 0, 0);
        public Vector3d CameraY { get; private set; } = new Vector3d(0, 1, 0);
        Vector3d CameraZ => Vector3d.Cross(CameraX, CameraY);

        /// <summary>
        /// setConstructionPlane is ignored and the scale is kept as it was; RhinoCommon's
        /// SetToPlanView can also set the viewport's construction plane.
        /// </summary>
        public bool SetToPlanView(Point3d planeOrigin, Vector3d planeXaxis, Vector3d planeYaxis, bool setConstructionPlane)
        {
            var plane = new Plane(planeOrigin, planeXaxis, planeYaxis);
            CameraX = plane.XAxis; CameraY = plane.YAxis; target = planeOrigin;
            return true;
        }

        /// <summary>Fits the bounding boxes of the document's objects, with a 10% margin.</summary>
        public bool ZoomExtents()
        {
            var box = doc.Objects.Aggregate(BoundingBox.Empty, (b, o) => BoundingBox.Union(b, o.Geometry.GetBoundingBox()));
            if (!box.IsValid) return false;
            var c = box.Center;
            double w = 0, h = 0;
            foreach (var p in box.Corners())
            {
                w = Math.Max(w, Math.Abs((p - c) * CameraX) * 2);
                h = Math.Max(h, Math.Abs((p - c) * CameraY) * 2);
            }
            target = c;
            if (w > 0 || h > 0) pixelsPerUnit = Math.Min(w > 0 ? W / w : double.MaxValue, h > 0 ? H / h : double.MaxValue) / 1.1;
            return true;
        }

        /// <summary>
        /// The point is ignored, so the scale is the same everywhere, as in a parallel view; in a
        /// perspective RhinoCommon viewport the scale depends on the point's depth.
        /// </summary>
        public bool GetWorldToScreenScale(Point3d pointInFrustum, out double pixelsPerUnit)
        {
            pixelsPerUnit = this.pixelsPerUnit;
            return true;
        }

        /// <summary>The viewport's client area is taken to start at the screen's origin.</summary>
        public System.Drawing.Point ScreenToClient(System.Drawing.Point screenPoint) => screenPoint;

        /// <summary>The line through the client point from the camera side (From) to the far side (To).</summary>
        public Line ClientToWorld(System.Drawing.Point clientPoint)
        {
            var p = target + CameraX * ((clientPoint.X - W / 2.0) / pixelsPerUnit) + CameraY * ((H / 2.0 - clientPoint.Y) / pixelsPerUnit);
            return new Line(p + CameraZ * 1000, p + CameraZ * -1000);
        }

        internal System.Drawing.PointF WorldToClient(Point3d p) =>
            new System.Drawing.PointF((float)(W / 2.0 + (p - target) * CameraX * pixelsPerUnit), (float)(H / 2.0 - (p - target) * CameraY * pixelsPerUnit));
        internal double PixelsPerUnit => pixelsPerUnit;
    }

    /// <summary>Paints the view's last drawing record simply (lines, points, circles, dots, texts and the
    /// drawn objects' boxes) on a bitmap of the asked size.</summary>
    public class ViewCapture
    {
        public int Width { get; set; }
        public int Height { get; set; }
        /// <summary>
        /// ScaleScreenItems, DrawAxes, DrawGrid and DrawGridAxes are stored but never read by
        /// CaptureToBitmap in this stub, which paints no grid or axes.
        /// </summary>
        public bool ScaleScreenItems { get; set; }
        public bool DrawAxes { get; set; }
        public bool DrawGrid { get; set; }
        public bool DrawGridAxes { get; set; }
        public bool TransparentBackground { get; set; }

        public System.Drawing.Bitmap CaptureToBitmap(RhinoView sourceView)
        {
            var bmp = new System.Drawing.Bitmap(Math.Max(1, Width), Math.Max(1, Height));
            var vp = sourceView.ActiveViewport;
            using (var g = System.Drawing.Graphics.FromImage(bmp))
            using (var font = new System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 10))
            {
                g.Clear(TransparentBackground ? System.Drawing.Color.Transparent : Rhino.ApplicationSettings.AppearanceSettings.ViewportBackgroundColor);
                g.ScaleTransform((float)bmp.Width / vp.Size.Width, (float)bmp.Height / vp.Size.Height);
                foreach (var item in sourceView.DrawnItems.ToList())
                {
                    var color = item.Colors.Length > 0 ? item.Colors[0] : System.Drawing.Color.Black;
                    var pts = item.Points.Select(vp.WorldToClient).ToArray();
                    using (var pen = new System.Drawing.Pen(color, item.Kind == "Line" ? (float)item.Size : 1))
                    using (var brush = new System.Drawing.SolidBrush(color))
                    {
                        switch (item.Kind)
                        {
                            case "Line": g.DrawLine(pen, pts[0], pts[1]); break;
                            case "Point": g.FillRectangle(brush, pts[0].X - 2, pts[0].Y - 2, 4, 4); break;
                            case "Object":
                                g.DrawRectangle(System.Drawing.Pens.Black, Math.Min(pts[0].X, pts[1].X), Math.Min(pts[0].Y, pts[1].Y),
                                    Math.Max(1, Math.Abs(pts[1].X - pts[0].X)), Math.Max(1, Math.Abs(pts[1].Y - pts[0].Y)));
                                break;
                            case "Circle":
                                float r = (float)(item.Size * vp.PixelsPerUnit);
                                g.DrawEllipse(pen, pts[0].X - r, pts[0].Y - r, 2 * r, 2 * r);
                                break;
                            case "Dot":
                                var size = g.MeasureString(item.Text ?? "", font);
                                g.FillRectangle(brush, pts[0].X - size.Width / 2, pts[0].Y - size.Height / 2, size.Width, size.Height);
                                using (var textBrush = new System.Drawing.SolidBrush(item.Colors[1]))
                                    g.DrawString(item.Text ?? "", font, textBrush, pts[0].X - size.Width / 2, pts[0].Y - size.Height / 2);
                                break;
                            case "Text2d":
                                g.DrawString(item.Text ?? "", font, brush, (float)item.Points[0].X, (float)item.Points[0].Y);
                                break;
                        }
                    }
                }
            }
            return bmp;
        }
    }
}

namespace Rhino.DocObjects.Tables
{
    public class ViewTable
    {
        readonly RhinoDoc doc;
        readonly List<RhinoView> views = new List<RhinoView>();

        internal ViewTable(RhinoDoc doc)
        {
            this.doc = doc;
            views.Add(new RhinoView(doc, "Top"));
            ActiveView = views[0];
        }

        public bool RedrawEnabled { get; set; } = true;
        public RhinoView ActiveView { get; set; }

        public void Redraw() => ActiveView?.Redraw();

        /// <summary>
        /// compareViewportNames is ignored: the name is always matched against viewport names,
        /// ignoring case.
        /// </summary>
        public RhinoView Find(string mainViewportName, bool compareViewportNames) =>
            views.FirstOrDefault(v => string.Equals(v.ActiveViewport.Name, mainViewportName, StringComparison.OrdinalIgnoreCase));

        /// <summary>
        /// projection, position and floating are ignored here, so each new view is the same 800x600
        /// viewport looking down world Z.
        /// </summary>
        public RhinoView Add(string title, DefinedViewportProjection projection, System.Drawing.Rectangle position, bool floating)
        {
            var view = new RhinoView(doc, title);
            views.Add(view);
            return view;
        }
    }
}
