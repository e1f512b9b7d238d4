// Plain stand-in of the CAD host's SDK (RhinoCommon): the document, the application and their events; only the members the plug-in calls and the host part needs.
using System;
using System.Collections.Generic;
using System.IO;
using Rhino.DocObjects;
using Rhino.DocObjects.Tables;

namespace Rhino
{
    public enum UnitSystem { Millimeters = 2, Meters = 4 }

    public static class RhinoMath
    {
        public const int UnsetIntIndex = int.MinValue + 1;

        /// <summary>The factor that turns a length in "from" units into "to" units.</summary>
        public static double UnitScale(UnitSystem from, UnitSystem to)
        {
            double m(UnitSystem u) => u == UnitSystem.Meters ? 1 : 1e-3;
            return m(from) / m(to);
        }
    }

    public class DocumentEventArgs : EventArgs
    {
        internal DocumentEventArgs(RhinoDoc doc) { Document = doc; }
        public RhinoDoc Document { get; }
    }

    public class DocumentOpenEventArgs : DocumentEventArgs
    {
        internal DocumentOpenEventArgs(RhinoDoc doc) : base(doc) { }
    }

    /// <summary>
    /// The host holds one document at a time, as the host does on Windows: creating or opening a document closes
    /// the active one first (raising CloseDocument).
    /// </summary>
    public sealed class RhinoDoc : IDisposable
    {
        public static RhinoDoc ActiveDoc { get; private set; }

        public static event EventHandler<DocumentEventArgs> NewDocument;
        public static event EventHandler<DocumentEventArgs> CloseDocument;
        public static event EventHandler<DocumentOpenEventArgs> EndOpenDocument;
        public static event EventHandler<RhinoObjectSelectionEventArgs> SelectObjects;
        public static event EventHandler<RhinoObjectSelectionEventArgs> DeselectObjects;
        public static event EventHandler<RhinoDeselectAllObjectsEventArgs> DeselectAllObjects;

        private RhinoDoc()
        {
            Layers = new LayerTable();
            Objects = new ObjectTable(this);
            Views = new ViewTable(this);
        }

        /// <summary>File name with extension; empty for an unsaved document.</summary>
        public string Name { get; private set; } = "";
        /// <summary>Full path of the file; null for an unsaved document.</summary>
        public string Path { get; private set; }
        public UnitSystem ModelUnitSystem { get; internal set; } = UnitSystem.Millimeters;
        public LayerTable Layers { get; }
        public ObjectTable Objects { get; }
        public ViewTable Views { get; }

        /// <summary>A new empty document (one layer "Default"), made active; raises NewDocument.</summary>
        public static RhinoDoc Create(string modelTemplateFileName)
        {
            ActiveDoc?.Dispose();
            var doc = new RhinoDoc();
            doc.Layers.Add("Default", System.Drawing.Color.Black);
            ActiveDoc = doc;
            Raise(NewDocument, new DocumentEventArgs(doc));
            return doc;
        }

        /// <summary>
        /// Opens a file written by Save/SaveAs (the stand-in's own format, see DocumentFile), made active; raises
        /// EndOpenDocument. Returns null for any other file (e.g. a .pdf), leaving the active document open.
        /// </summary>
        public static RhinoDoc Open(string filePath, out bool wasAlreadyOpen)
        {
            wasAlreadyOpen = false;
            string full = System.IO.Path.GetFullPath(filePath);
            if (ActiveDoc != null && string.Equals(ActiveDoc.Path, full, StringComparison.OrdinalIgnoreCase))
            {
                wasAlreadyOpen = true;
                return ActiveDoc;
            }
            if (!DocumentFile.IsDocumentFile(full))
            {
                RhinoApp.WriteLine("Unable to open " + filePath + ": not a document file.");
                return null;
            }
            ActiveDoc?.Dispose();
            var doc = new RhinoDoc { Path = full, Name = System.IO.Path.GetFileName(full) };
            DocumentFile.Read(doc, full);
            ActiveDoc = doc;
            Raise(EndOpenDocument, new DocumentOpenEventArgs(doc));
            return doc;
        }

        /// <summary>Saves to Path; false for a document never saved.</summary>
        public bool Save() => Path != null && SaveAs(Path);

        public bool SaveAs(string path)
        {
            string full = System.IO.Path.GetFullPath(path);
            DocumentFile.Write(this, full);
            Path = full;
            Name = System.IO.Path.GetFileName(full);
            return true;
        }

        /// <summary>Closes the document: raises CloseDocument and clears ActiveDoc.</summary>
        public void Dispose()
        {
            if (ActiveDoc != this) return;
            Raise(CloseDocument, new DocumentEventArgs(this));
            ActiveDoc = null;
        }

        internal static void OnSelect(bool selected) =>
            Raise(selected ? SelectObjects : DeselectObjects, new RhinoObjectSelectionEventArgs());

        internal static void OnDeselectAll() => Raise(DeselectAllObjects, new RhinoDeselectAllObjectsEventArgs());

        // A delegate is immutable, so handlers added or removed inside a handler take effect at the next event.
        // An exception in a handler is reported on the command line, as the host does, and the others still run.
        internal static void Raise<T>(EventHandler<T> handlers, T e) where T : EventArgs
        {
            if (handlers == null) return;
            foreach (EventHandler<T> h in handlers.GetInvocationList())
            {
                try { h(null, e); }
                catch (Exception ex) { Console.Error.WriteLine("Exception in event handler: " + ex); }
            }
        }
    }

    public static class RhinoApp
    {
        public static void WriteLine(string message) => Console.Out.WriteLine(message);
        public static void Write(string message) => Console.Out.Write(message);
        public static void Wait() { }

        /// <summary>"!" is the host's cancel key: the next command-line prompt answers Cancel.</summary>
        public static bool SendKeystrokes(string characters, bool appendReturn)
        {
            if (characters != null && characters.Trim() == "!") Input.CommandLine.CancelPending = true;
            return true;
        }

        /// <summary>
        /// Runs one command by its English name (a leading '_' is dropped) on the active document. A name written
        /// with a leading '-' runs with RunMode.Scripted (as the host's "-Command" runs without dialogs); otherwise
        /// RunMode.Interactive. The command's prompts read their answers from standard input. Returns false for an
        /// unknown command, when no document is open, or when the command throws (the exception is printed).
        /// </summary>
        public static bool RunScript(string script, bool echo)
        {
            string name = (script ?? "").Trim().TrimStart('!', ' ').Trim();
            if (name.Length == 0) return true;
            var mode = Commands.RunMode.Interactive;
            while (name.StartsWith("-") || name.StartsWith("_"))
            {
                if (name[0] == '-') mode = Commands.RunMode.Scripted;
                name = name.Substring(1);
            }
            if (echo) WriteLine("Command: " + script.Trim());
            var cmd = Commands.Command.Find(name);
            if (cmd == null) { WriteLine("Unknown command: " + name); return false; }
            if (RhinoDoc.ActiveDoc == null) { WriteLine("No document is open."); return false; }
            Input.CommandLine.CancelPending = false;
            try
            {
                var result = cmd.Run(RhinoDoc.ActiveDoc, mode);
                if (echo) WriteLine(name + ": " + result);
                return true;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine("Exception in command " + name + ": " + ex);
                return false;
            }
        }
    }
}

// Imports-only namespaces of the plug-in: one harmless type each so the imports resolve.
namespace Rhino.NodeInCode { public static class NodeInCodeTable { } }
namespace Rhino.Render { public static class RenderPlaceholder { } }
namespace Rhino.UI.Controls { public static class ControlsPlaceholder { } }
