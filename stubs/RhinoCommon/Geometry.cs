// Plain stand-in of the CAD host's SDK (RhinoCommon): geometry, only the members the plug-in calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Rhino.DocObjects;
using Rhino.DocObjects.Custom;

namespace Rhino.Geometry
{
    public struct Point3d
    {
        const double UnsetValue = -1.23432101234321e+308;
        public Point3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public static Point3d Unset => new Point3d(UnsetValue, UnsetValue, UnsetValue);

        public void Transform(Transform xform) { this = xform.Apply(this); }

        public static bool operator ==(Point3d a, Point3d b) => a.X == b.X && a.Y == b.Y && a.Z == b.Z;
        public static bool operator !=(Point3d a, Point3d b) => !(a == b);
        public override bool Equals(object obj) => obj is Point3d p && p == this;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 397) ^ (Z.GetHashCode() * 7919);
        public override string ToString() => string.Format("{0},{1},{2}", X, Y, Z);

        public static Point3d operator +(Point3d p, Vector3d v) => new Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z);
        public static Vector3d operator -(Point3d a, Point3d b) => new Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
    }

    public struct Point2d
    {
        public Point2d(double x, double y) { X = x; Y = y; }
        public double X { get; set; }
        public double Y { get; set; }
        public override string ToString() => string.Format("{0},{1}", X, Y);
    }

    public struct Vector3d
    {
        public Vector3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Vector3d(Point3d point) : this(point.X, point.Y, point.Z) { }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public static Vector3d operator -(Vector3d v) => new Vector3d(-v.X, -v.Y, -v.Z);
        public static Vector3d operator *(Vector3d v, double t) => new Vector3d(v.X * t, v.Y * t, v.Z * t);
        public static Vector3d operator +(Vector3d a, Vector3d b) => new Vector3d(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static double operator *(Vector3d a, Vector3d b) => a.X * b.X + a.Y * b.Y + a.Z * b.Z;
        internal double Length => Math.Sqrt(this * this);
        internal Vector3d Unit() { double l = Length; return l > 0 ? this * (1 / l) : this; }
        internal static Vector3d Cross(Vector3d a, Vector3d b) =>
            new Vector3d(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X);
        public override string ToString() => string.Format("{0},{1},{2}", X, Y, Z);
    }

    public struct Plane
    {
        public Plane(Point3d origin, Point3d xPoint, Point3d yPoint) : this(origin, xPoint - origin, yPoint - origin) { }
        public Plane(Point3d origin, Vector3d xDirection, Vector3d yDirection)
        {
            // The x axis is normalised and the y axis made orthogonal to it.
            Origin = origin;
            XAxis = xDirection.Unit();
            YAxis = (yDirection + XAxis * -(yDirection * XAxis)).Unit();
        }
        public static Plane WorldXY => new Plane(new Point3d(0, 0, 0), new Vector3d(1, 0, 0), new Vector3d(0, 1, 0));
        public Point3d Origin { get; set; }
        public Vector3d XAxis { get; set; }
        public Vector3d YAxis { get; set; }
        internal Point3d PointAt(double u, double v) => Origin + XAxis * u + YAxis * v;
    }

    /// <summary>A 4x4 matrix (row-major) applied to points as column vectors.</summary>
    public struct Transform
    {
        double[] m;
        internal double this[int row, int col] => m == null ? 0 : m[row * 4 + col];

        internal static Transform Identity
        {
            get { var t = new Transform { m = new double[16] }; t.m[0] = t.m[5] = t.m[10] = t.m[15] = 1; return t; }
        }
        public static Transform Translation(Vector3d motion) => Translation(motion.X, motion.Y, motion.Z);
        public static Transform Translation(double dx, double dy, double dz)
        {
            var t = Identity; t.m[3] = dx; t.m[7] = dy; t.m[11] = dz; return t;
        }
        public static Transform Scale(Point3d anchor, double scaleFactor)
        {
            var t = Identity;
            t.m[0] = t.m[5] = t.m[10] = scaleFactor;
            t.m[3] = anchor.X * (1 - scaleFactor); t.m[7] = anchor.Y * (1 - scaleFactor); t.m[11] = anchor.Z * (1 - scaleFactor);
            return t;
        }
        internal Point3d Apply(Point3d p)
        {
            double w = this[3, 0] * p.X + this[3, 1] * p.Y + this[3, 2] * p.Z + this[3, 3];
            if (w == 0) w = 1;
            return new Point3d((this[0, 0] * p.X + this[0, 1] * p.Y + this[0, 2] * p.Z + this[0, 3]) / w,
                               (this[1, 0] * p.X + this[1, 1] * p.Y + this[1, 2] * p.Z + this[1, 3]) / w,
                               (this[2, 0] * p.X + this[2, 1] * p.Y + this[2, 2] * p.Z + this[2, 3]) / w);
        }
        internal Vector3d ApplyVector(Vector3d v) =>
            new Vector3d(this[0, 0] * v.X + this[0, 1] * v.Y + this[0, 2] * v.Z,
                         this[1, 0] * v.X + this[1, 1] * v.Y + this[1, 2] * v.Z,
                         this[2, 0] * v.X + this[2, 1] * v.Y + this[2, 2] * v.Z);
    }

    public struct Line
    {
        public Line(Point3d from, Point3d to) { From = from; To = to; }
        public Point3d From { get; set; }
        public Point3d To { get; set; }
        public double FromX => From.X;
        public double FromY => From.Y;
        public double Length => (To - From).Length;
        public Point3d PointAt(double t) => From + (To - From) * t;
    }

    public struct BoundingBox
    {
        public BoundingBox(Point3d min, Point3d max) { Min = min; Max = max; }
        public Point3d Min { get; set; }
        public Point3d Max { get; set; }
        internal static BoundingBox Empty => new BoundingBox(new Point3d(1, 0, 0), new Point3d(-1, 0, 0));
        internal bool IsValid => Min.X <= Max.X && Min.Y <= Max.Y && Min.Z <= Max.Z;
        internal Point3d Center => new Point3d((Min.X + Max.X) / 2, (Min.Y + Max.Y) / 2, (Min.Z + Max.Z) / 2);
        internal static BoundingBox Union(BoundingBox a, BoundingBox b)
        {
            if (!a.IsValid) return b;
            if (!b.IsValid) return a;
            return new BoundingBox(new Point3d(Math.Min(a.Min.X, b.Min.X), Math.Min(a.Min.Y, b.Min.Y), Math.Min(a.Min.Z, b.Min.Z)),
                                   new Point3d(Math.Max(a.Max.X, b.Max.X), Math.Max(a.Max.Y, b.Max.Y), Math.Max(a.Max.Z, b.Max.Z)));
        }
        internal static BoundingBox Of(IEnumerable<Point3d> points) =>
            points.Aggregate(Empty, (box, p) => Union(box, new BoundingBox(p, p)));
        internal IEnumerable<Point3d> Corners()
        {
            for (int i = 0; i < 8; i++)
                yield return new Point3d((i & 1) == 0 ? Min.X : Max.X, (i & 2) == 0 ? Min.Y : Max.Y, (i & 4) == 0 ? Min.Z : Max.Z);
        }
    }

    public struct Circle
    {
        public Circle(Plane plane, double radius) { Plane = plane; Radius = radius; }
        public Plane Plane { get; set; }
        public double Radius { get; set; }
        public Point3d Center => Plane.Origin;
    }

    /// <summary>A rectangle on a plane, between two corners given in plane coordinates.</summary>
    public struct Rectangle3d
    {
        readonly Plane plane;
        readonly double x0, x1, y0, y1;
        public Rectangle3d(Plane plane, Point3d cornerA, Point3d cornerB)
        {
            this.plane = plane;
            x0 = (cornerA - plane.Origin) * plane.XAxis; y0 = (cornerA - plane.Origin) * plane.YAxis;
            x1 = (cornerB - plane.Origin) * plane.XAxis; y1 = (cornerB - plane.Origin) * plane.YAxis;
        }
        public NurbsCurve ToNurbsCurve()
        {
            var c = new[] { plane.PointAt(x0, y0), plane.PointAt(x1, y0), plane.PointAt(x1, y1), plane.PointAt(x0, y1) };
            return new NurbsCurve(c.Concat(new[] { c[0] }).ToArray());
        }
    }

    /// <summary>
    /// Empty in this stub, unlike RhinoCommon's ComponentIndex, which holds a component type and an
    /// index.
    /// </summary>
    public struct ComponentIndex { }

    public abstract class GeometryBase
    {
        public UserDataList UserData { get; } = new UserDataList();
        public virtual ObjectType ObjectType => default(ObjectType);

        /// <summary>
        /// Always reports success in this stub, whereas RhinoCommon returns false when the geometry
        /// can't be transformed.
        /// </summary>
        public bool Transform(Transform xform) { ApplyTransform(xform); return true; }
        public bool Translate(double x, double y, double z) => Transform(Rhino.Geometry.Transform.Translation(x, y, z));
        /// <summary>
        /// The accurate flag is ignored here; the box is always built from the stored points,
        /// whereas RhinoCommon may return a looser box when accurate is false.
        /// </summary>
        public BoundingBox GetBoundingBox(bool accurate) => GetBoundingBox();

        internal abstract void ApplyTransform(Transform xform);
        internal virtual BoundingBox GetBoundingBox() => BoundingBox.Empty;

        // Document file: a type tag, then the data.
        internal abstract void WriteGeometry(BinaryWriter w);
        internal static GeometryBase ReadGeometry(BinaryReader r)
        {
            string tag = r.ReadString();
            switch (tag)
            {
                case "Point": return new Point(ReadPoint(r));
                case "TextDot": return new TextDot(r.ReadString(), ReadPoint(r)) { FontFace = r.ReadString(), FontHeight = r.ReadInt32() };
                case "NurbsCurve": return new NurbsCurve(ReadPoints(r));
                case "Extrusion": return new Extrusion(ReadPoints(r), ReadVector(r));
                case "Brep": return new Brep(ReadPoints(r), ReadVector(r), r.ReadBoolean() ? r.ReadString() : null);
                default: throw new InvalidDataException("Unknown geometry type " + tag);
            }
        }
        internal static void WritePoint(BinaryWriter w, Point3d p) { w.Write(p.X); w.Write(p.Y); w.Write(p.Z); }
        internal static void WritePoints(BinaryWriter w, Point3d[] points) { w.Write(points.Length); foreach (var p in points) WritePoint(w, p); }
        internal static void WriteVector(BinaryWriter w, Vector3d v) => WritePoint(w, new Point3d(v.X, v.Y, v.Z));
        static Point3d ReadPoint(BinaryReader r) => new Point3d(r.ReadDouble(), r.ReadDouble(), r.ReadDouble());
        static Point3d[] ReadPoints(BinaryReader r) => Enumerable.Range(0, r.ReadInt32()).Select(i => ReadPoint(r)).ToArray();
        static Vector3d ReadVector(BinaryReader r) => new Vector3d(ReadPoint(r));
    }

    public class Point : GeometryBase
    {
        public Point(Point3d location) { Location = location; }
        public Point3d Location { get; set; }
        public override ObjectType ObjectType => ObjectType.Point;
        internal override void ApplyTransform(Transform xform) => Location = xform.Apply(Location);
        internal override BoundingBox GetBoundingBox() => new BoundingBox(Location, Location);
        internal override void WriteGeometry(BinaryWriter w) { w.Write("Point"); WritePoint(w, Location); }
    }

    public class TextDot : GeometryBase
    {
        public TextDot(string text, Point3d location) { Text = text; Point = location; }
        public string Text { get; set; }
        public Point3d Point { get; set; }
        public string FontFace { get; set; } = "Arial";
        public int FontHeight { get; set; } = 14;
        public override ObjectType ObjectType => ObjectType.TextDot;
        internal override void ApplyTransform(Transform xform) => Point = xform.Apply(Point);
        internal override BoundingBox GetBoundingBox() => new BoundingBox(Point, Point);
        internal override void WriteGeometry(BinaryWriter w)
        {
            w.Write("TextDot"); w.Write(Text ?? ""); WritePoint(w, Point); w.Write(FontFace ?? ""); w.Write(FontHeight);
        }
    }

    /// <summary>A polyline curve: its points, the last equal to the first when closed.</summary>
    public abstract class Curve : GeometryBase
    {
        internal Point3d[] Points;
        internal Curve(Point3d[] points) { Points = points; }
        public Curve DuplicateCurve() => new NurbsCurve((Point3d[])Points.Clone());
        public override ObjectType ObjectType => ObjectType.Curve;
        internal bool IsClosed => Points.Length > 3 && Points[0] == Points[Points.Length - 1];
        internal override void ApplyTransform(Transform xform) => Points = Points.Select(xform.Apply).ToArray();
        internal override BoundingBox GetBoundingBox() => BoundingBox.Of(Points);
        internal override void WriteGeometry(BinaryWriter w) { w.Write("NurbsCurve"); WritePoints(w, Points); }
    }

    public class NurbsCurve : Curve
    {
        internal NurbsCurve(Point3d[] points) : base(points) { }
    }

    /// <summary>A closed planar profile swept along a vector (the profile's normal times the height).</summary>
    public class Extrusion : GeometryBase
    {
        internal Point3d[] Profile;
        internal Vector3d Sweep;
        internal Extrusion(Point3d[] profile, Vector3d sweep) { Profile = profile; Sweep = sweep; }

        /// <summary>Only closed profiles; the sweep runs along the profile's normal, turned to world +Z.
        /// Caps are not modelled.</summary>
        public static Extrusion Create(Curve planarCurve, double height, bool cap)
        {
            if (planarCurve == null || !planarCurve.IsClosed) return null;
            var p = planarCurve.Points;
            var n = new Vector3d();
            for (int i = 1; i < p.Length - 1; i++) n = n + Vector3d.Cross(p[i] - p[0], p[i + 1] - p[0]);
            n = n.Unit();
            if (n.Z < 0) n = -n;
            return new Extrusion(p.Take(p.Length - 1).ToArray(), n * height);
        }
        public Brep ToBrep() => new Brep((Point3d[])Profile.Clone(), Sweep, null);

        public override ObjectType ObjectType => ObjectType.Extrusion;
        internal override void ApplyTransform(Transform xform) { Profile = Profile.Select(xform.Apply).ToArray(); Sweep = xform.ApplyVector(Sweep); }
        internal override BoundingBox GetBoundingBox() => BoundingBox.Of(Profile.Concat(Profile.Select(q => q + Sweep)));
        internal override void WriteGeometry(BinaryWriter w) { w.Write("Extrusion"); WritePoints(w, Profile); WriteVector(w, Sweep); }
    }

    /// <summary>Either a planar face (Outline, no sweep; a picture frame keeps its image path) or the
    /// side faces of an Outline swept along Sweep.</summary>
    public class Brep : GeometryBase
    {
        internal Point3d[] Outline;
        internal Vector3d Sweep;
        internal string TexturePath;
        internal Brep(Point3d[] outline, Vector3d sweep, string texturePath) { Outline = outline; Sweep = sweep; TexturePath = texturePath; }

        internal static Brep CreatePictureFrame(Plane plane, double width, double height, string texturePath) =>
            new Brep(new[] { plane.PointAt(0, 0), plane.PointAt(width, 0), plane.PointAt(width, height), plane.PointAt(0, height) },
                     new Vector3d(), texturePath);

        /// <summary>Keeps the part of this (planar, XY-aligned) face inside the cutter's XY rectangle;
        /// an empty array when they do not overlap.</summary>
        public Brep[] Trim(Brep cutter, double tolerance)
        {
            BoundingBox a = GetBoundingBox(), c = cutter.GetBoundingBox();
            double x0 = Math.Max(a.Min.X, c.Min.X), x1 = Math.Min(a.Max.X, c.Max.X);
            double y0 = Math.Max(a.Min.Y, c.Min.Y), y1 = Math.Min(a.Max.Y, c.Max.Y), z = a.Min.Z;
            if (x1 - x0 <= tolerance || y1 - y0 <= tolerance) return new Brep[0];
            return new[] { new Brep(new[] { new Point3d(x0, y0, z), new Point3d(x1, y0, z), new Point3d(x1, y1, z), new Point3d(x0, y1, z) },
                                    new Vector3d(), TexturePath) };
        }

        public override ObjectType ObjectType => ObjectType.Brep;
        internal override void ApplyTransform(Transform xform) { Outline = Outline.Select(xform.Apply).ToArray(); Sweep = xform.ApplyVector(Sweep); }
        internal override BoundingBox GetBoundingBox() => BoundingBox.Of(Outline.Concat(Outline.Select(q => q + Sweep)));
        internal override void WriteGeometry(BinaryWriter w)
        {
            w.Write("Brep"); WritePoints(w, Outline); WriteVector(w, Sweep);
            w.Write(TexturePath != null); if (TexturePath != null) w.Write(TexturePath);
        }
    }
}
