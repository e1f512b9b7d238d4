// Plain stand-in of the CAD host's SDK (RhinoCommon): commands and the host's command list; only the members the plug-in calls and the host part needs.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Rhino.Commands
{
    public enum Result { Success = 0, Cancel = 1, Nothing = 2, Failure = 3 }

    public enum RunMode { Interactive = 0, Scripted = 1 }

    public abstract class Command
    {
        // The host's command list: the built-in commands and those of the registered plug-ins.
        private static readonly List<Command> commands = new List<Command> { new OptionsCommand(), new SaveCommand(), new OpenCommand() };

        public abstract string EnglishName { get; }
        public string LocalName => EnglishName;
        public virtual Guid Id => GetType().GUID;
        public Rhino.PlugIns.PlugIn PlugIn { get; internal set; }
        protected virtual string CommandContextHelpUrl => "";

        protected abstract Result RunCommand(RhinoDoc doc, RunMode mode);

        internal Result Run(RhinoDoc doc, RunMode mode) => RunCommand(doc, mode);

        internal static Command Find(string englishName)
        {
            foreach (var p in Rhino.PlugIns.PlugIn.Loaded) p.GetCommands();
            return commands.LastOrDefault(c => string.Equals(c.EnglishName, englishName, StringComparison.OrdinalIgnoreCase));
        }

        internal static void Add(Command cmd) => commands.Add(cmd);

        internal static void RemoveAll(Rhino.PlugIns.PlugIn plugIn) => commands.RemoveAll(c => c.PlugIn == plugIn);
    }

    /// <summary>The host's Options dialog: a tab per page that the plug-ins add; OK applies, Cancel cancels.</summary>
    internal sealed class OptionsCommand : Command
    {
        public override string EnglishName => "Options";
        protected override Result RunCommand(RhinoDoc doc, RunMode mode) =>
            Rhino.UI.OptionsDialog.Show() ? Result.Success : Result.Cancel;
    }

    /// <summary>Saves the active document; a document never saved asks for its path first.</summary>
    internal sealed class SaveCommand : Command
    {
        public override string EnglishName => "Save";
        protected override Result RunCommand(RhinoDoc doc, RunMode mode)
        {
            if (doc.Path != null) return doc.Save() ? Result.Success : Result.Failure;
            string path = "";
            var r = Rhino.Input.RhinoGet.GetString("File name to save", false, ref path);
            if (r != Result.Success) return r;
            return doc.SaveAs(path) ? Result.Success : Result.Failure;
        }
    }

    /// <summary>Opens a document file whose path is asked at the prompt.</summary>
    internal sealed class OpenCommand : Command
    {
        public override string EnglishName => "Open";
        protected override Result RunCommand(RhinoDoc doc, RunMode mode)
        {
            string path = "";
            var r = Rhino.Input.RhinoGet.GetString("File name to open", false, ref path);
            if (r != Result.Success) return r;
            return RhinoDoc.Open(path, out _) != null ? Result.Success : Result.Failure;
        }
    }
}
