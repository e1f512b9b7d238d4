// Plain stand-in of the CAD host's SDK (RhinoCommon): command-line input read from standard input; only the members the plug-in calls.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Rhino.Commands;
using Rhino.DocObjects;
using Rhino.Geometry;

namespace Rhino.Input
{
    public enum GetResult { Cancel = 1, Nothing = 2, Option = 3, Point = 7, Object = 12 }

    /// <summary>
    /// The command line: each prompt prints its text to Console.Out and reads one line from Console.In (read anew at
    /// each prompt, so a test can replace it with Console.SetIn). "Cancel", "!" or the end of input cancel; so does a
    /// pending RhinoApp.SendKeystrokes("!").
    /// </summary>
    internal static class CommandLine
    {
        internal static bool CancelPending;
        private static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        /// <summary>The answer (trimmed), or null when cancelled.</summary>
        internal static string Ask(string prompt, string defaultText)
        {
            string text = (prompt ?? "").Trim().TrimEnd(':').Trim();
            Console.Out.Write(text + (defaultText != null ? " <" + defaultText + ">" : "") + ": ");
            if (CancelPending)
            {
                CancelPending = false;
                Console.Out.WriteLine("Cancel");
                return null;
            }
            string line = Console.In.ReadLine();
            if (line == null) { Console.Out.WriteLine(); return null; }
            line = line.Trim();
            if (Console.IsInputRedirected) Console.Out.WriteLine(line);
            return line.Equals("Cancel", StringComparison.OrdinalIgnoreCase) || line == "!" ? null : line;
        }

        internal static bool TryNumber(string s, out double value) =>
            double.TryParse(s, NumberStyles.Float, Inv, out value);

        /// <summary>"x,y,z" or "x,y" (z = 0).</summary>
        internal static bool TryPoint(string s, out Point3d point)
        {
            point = Point3d.Unset;
            var p = s.Split(',');
            if (p.Length < 2 || p.Length > 3) return false;
            double z = 0;
            if (!TryNumber(p[0], out var x) || !TryNumber(p[1], out var y) || (p.Length == 3 && !TryNumber(p[2], out z))) return false;
            point = new Point3d(x, y, z);
            return true;
        }

        /// <summary>Asks until a point is typed; null when cancelled.</summary>
        internal static Point3d? AskPoint(string prompt)
        {
            while (true)
            {
                string line = Ask(prompt, null);
                if (line == null) return null;
                if (TryPoint(line, out var p)) return p;
                Console.Out.WriteLine("Type a point as x,y,z.");
            }
        }

        internal static string Format(double d) => d.ToString(Inv);
    }

    public static class RhinoGet
    {
        public static Result GetPoint(string prompt, bool acceptNothing, out Point3d point)
        {
            var p = CommandLine.AskPoint(prompt);
            point = p ?? Point3d.Unset;
            return p.HasValue ? Result.Success : Result.Cancel;
        }

        /// <summary>Two points: start and end.</summary>
        public static Result GetLine(out Line line)
        {
            line = default(Line);
            var a = CommandLine.AskPoint("Start of line");
            if (!a.HasValue) return Result.Cancel;
            var b = CommandLine.AskPoint("End of line");
            if (!b.HasValue) return Result.Cancel;
            line = new Line(a.Value, b.Value);
            return Result.Success;
        }

        /// <summary>Two opposite corners, giving the 4 corners of the world-XY rectangle (counter-clockwise from the first).</summary>
        public static Result GetRectangle(out Point3d[] corners)
        {
            corners = null;
            var a = CommandLine.AskPoint("First corner of rectangle");
            if (!a.HasValue) return Result.Cancel;
            var b = CommandLine.AskPoint("Other corner of rectangle");
            if (!b.HasValue) return Result.Cancel;
            Point3d p = a.Value, q = b.Value;
            corners = new[] { p, new Point3d(q.X, p.Y, p.Z), new Point3d(q.X, q.Y, p.Z), new Point3d(p.X, q.Y, p.Z) };
            return Result.Success;
        }

        /// <summary>An empty answer keeps the given value when acceptNothing (Result.Success); out of range asks again.</summary>
        public static Result GetNumber(string prompt, bool acceptNothing, ref double outputNumber, double lowerLimit, double upperLimit)
        {
            while (true)
            {
                string line = CommandLine.Ask(prompt, acceptNothing ? CommandLine.Format(outputNumber) : null);
                if (line == null) return Result.Cancel;
                if (line.Length == 0 && acceptNothing) return Result.Success;
                if (CommandLine.TryNumber(line, out var d) && d >= lowerLimit && d <= upperLimit)
                {
                    outputNumber = d;
                    return Result.Success;
                }
                Console.Out.WriteLine("Type a number from " + CommandLine.Format(lowerLimit) + " to " + CommandLine.Format(upperLimit) + ".");
            }
        }

        public static Result GetInteger(string prompt, bool acceptNothing, ref int outputNumber, int lowerLimit, int upperLimit)
        {
            double d = outputNumber;
            while (true)
            {
                var r = GetNumber(prompt, acceptNothing, ref d, lowerLimit, upperLimit);
                if (r != Result.Success) return r;
                if (d == Math.Floor(d)) { outputNumber = (int)d; return r; }
                Console.Out.WriteLine("Type a whole number.");
                d = outputNumber;
            }
        }

        /// <summary>The typed text; an empty answer keeps a non-empty given text, else gives Result.Nothing when acceptNothing.</summary>
        public static Result GetString(string prompt, bool acceptNothing, ref string outputString)
        {
            while (true)
            {
                string line = CommandLine.Ask(prompt, string.IsNullOrEmpty(outputString) ? null : outputString);
                if (line == null) return Result.Cancel;
                if (line.Length > 0) { outputString = line; return Result.Success; }
                if (!string.IsNullOrEmpty(outputString)) return Result.Success;
                if (acceptNothing) return Result.Nothing;
            }
        }
    }
}

namespace Rhino.Input.Custom
{
    public abstract class GetBaseClass : IDisposable
    {
        protected string Prompt = "";
        private Result result = Result.Cancel;

        public void SetCommandPrompt(string prompt) { Prompt = prompt; }
        public Result CommandResult() => result;
        public void Dispose() { }

        internal GetResult Done(GetResult r)
        {
            result = r == GetResult.Cancel ? Result.Cancel : r == GetResult.Nothing ? Result.Nothing : Result.Success;
            return r;
        }
    }

    public class GetPoint : GetBaseClass
    {
        private Point3d point = Point3d.Unset;

        /// <summary>Raised once with the point typed, before Get returns it.</summary>
        public event EventHandler<GetPointDrawEventArgs> DynamicDraw;

        /// <summary>The command line draws no rubber band from the base point: nothing to keep.</summary>
        public void SetBasePoint(Point3d basePoint, bool showDistanceInStatusBar) { }

        public GetResult Get()
        {
            var p = CommandLine.AskPoint(Prompt);
            if (!p.HasValue) return Done(GetResult.Cancel);
            point = p.Value;
            var handlers = DynamicDraw;
            var doc = RhinoDoc.ActiveDoc;
            if (handlers != null && doc != null)
                handlers(this, new GetPointDrawEventArgs(doc, doc.Views.ActiveView, point));
            return Done(GetResult.Point);
        }

        public Point3d Point() => point;
    }

    /// <summary>
    /// Picks objects of the active document that pass CustomGeometryFilter: with pre-select on, the selected ones
    /// (no prompt); else the ids typed at the prompt (Guids separated by spaces or commas). An empty answer picks
    /// none (GetResult.Nothing, allowed when the minimum is 0).
    /// </summary>
    public class GetObject : GetBaseClass
    {
        private readonly List<ObjRef> picked = new List<ObjRef>();
        private bool preSelect;

        public bool SubObjectSelect { get; set; } = true;
        public int ObjectCount => picked.Count;
        public ObjRef Object(int index) => picked[index];

        public void EnablePreSelect(bool enable, bool ignoreUnacceptablePreselectedObjects) { preSelect = enable; }

        public virtual bool CustomGeometryFilter(RhinoObject rhObject, GeometryBase geometry, ComponentIndex componentIndex) => true;

        /// <summary>Picks the distinct candidates that pass the filter (at most max); false when fewer than minimum or none.</summary>
        private bool Pick(IEnumerable<RhinoObject> candidates, int minimum, int max)
        {
            var objs = candidates.Where(o => o != null && CustomGeometryFilter(o, o.Geometry, default(ComponentIndex))).Distinct().Take(max).ToList();
            if (objs.Count == 0 || objs.Count < minimum) return false;
            picked.AddRange(objs.Select(o => new ObjRef(o)));
            return true;
        }

        public GetResult Get() => GetMultiple(1, 1);

        public GetResult GetMultiple(int minimumNumber, int maximumNumber)
        {
            picked.Clear();
            var doc = RhinoDoc.ActiveDoc;
            if (doc == null) return Done(GetResult.Cancel);
            int max = maximumNumber <= 0 ? int.MaxValue : maximumNumber;
            if (preSelect && Pick(doc.Objects.GetSelectedObjects(false, false), minimumNumber, max)) return Done(GetResult.Object);
            while (true)
            {
                string line = CommandLine.Ask(Prompt, null);
                if (line == null) return Done(GetResult.Cancel);
                if (line.Length == 0 && minimumNumber <= 0) return Done(GetResult.Nothing);
                var objs = line.Split(new[] { ' ', ',', ';' }, StringSplitOptions.RemoveEmptyEntries)
                    .Select(s => Guid.TryParse(s, out var g) ? doc.Objects.Find(g) : null);
                if (Pick(objs, minimumNumber, max)) return Done(GetResult.Object);
                Console.Out.WriteLine("Type the ids of " + (minimumNumber > 1 ? minimumNumber + " or more objects" : "an object") + " that can be picked here.");
            }
        }
    }

    public class OptionToggle
    {
        public OptionToggle(bool initialValue, string offValue, string onValue)
        {
            CurrentValue = initialValue; OffValue = offValue; OnValue = onValue;
        }
        public bool CurrentValue { get; set; }
        internal string OffValue, OnValue;
        internal string Text => CurrentValue ? OnValue : OffValue;
    }

    /// <summary>
    /// Shows its options as "Name=Value"; the answer "Name=Value" sets a toggle (to the value named by its on or off
    /// text, or true/false), "Name" alone flips it; an empty answer keeps the values (GetResult.Nothing).
    /// </summary>
    public class GetOption : GetBaseClass
    {
        private readonly List<KeyValuePair<string, OptionToggle>> toggles = new List<KeyValuePair<string, OptionToggle>>();

        public int AddOptionToggle(string englishName, ref OptionToggle toggleValue)
        {
            toggles.Add(new KeyValuePair<string, OptionToggle>(englishName, toggleValue));
            return toggles.Count;
        }

        public GetResult Get()
        {
            while (true)
            {
                string options = string.Join(" ", toggles.Select(t => t.Key + "=" + t.Value.Text));
                string line = CommandLine.Ask(Prompt.Trim().TrimEnd(':').Trim() + " ( " + options + " )", null);
                if (line == null) return Done(GetResult.Cancel);
                if (line.Length == 0) return Done(GetResult.Nothing);
                var parts = line.Split(new[] { '=' }, 2);
                int i = toggles.FindIndex(t => t.Key.Equals(parts[0].Trim(), StringComparison.OrdinalIgnoreCase));
                if (i >= 0)
                {
                    var t = toggles[i].Value;
                    string v = parts.Length > 1 ? parts[1].Trim() : null;
                    if (v == null) t.CurrentValue = !t.CurrentValue;
                    else if (v.Equals(t.OnValue, StringComparison.OrdinalIgnoreCase) || v.Equals("true", StringComparison.OrdinalIgnoreCase)) t.CurrentValue = true;
                    else if (v.Equals(t.OffValue, StringComparison.OrdinalIgnoreCase) || v.Equals("false", StringComparison.OrdinalIgnoreCase)) t.CurrentValue = false;
                    else { Console.Out.WriteLine("Unknown value " + v + "."); continue; }
                    return Done(GetResult.Option);
                }
                Console.Out.WriteLine("Unknown option " + parts[0] + ".");
            }
        }
    }
}
