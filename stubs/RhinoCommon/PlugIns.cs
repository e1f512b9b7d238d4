// Plain stand-in of the CAD host's SDK (RhinoCommon): plug-ins and their loading; only the members the plug-in calls and the host part needs.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Rhino.Commands;

namespace Rhino.PlugIns
{
    public enum PlugInLoadTime { WhenNeeded = 2, WhenNeededIgnoreDockingBars = 6 }

    public enum LoadReturnCode { Success = 1, ErrorNoDialog = -1 }

    public abstract class PlugIn
    {
        private static readonly List<PlugIn> plugIns = new List<PlugIn>();
        private Command[] commands;
        private PersistentSettings settings;

        /// <summary>
        /// A constructed plug-in is registered at once (replacing an earlier instance with the same Id), so that
        /// Find and its commands work for code that creates it directly; LoadPlugIn unregisters it when OnLoad fails.
        /// </summary>
        protected PlugIn()
        {
            var old = Find(Id);
            if (old != null) Unregister(old);
            plugIns.Add(this);
        }

        /// <summary>The plug-in assembly's GuidAttribute (the plug-in class's Guid when the assembly has none).</summary>
        public Guid Id
        {
            get
            {
                var attr = Assembly.GetCustomAttribute<GuidAttribute>();
                return attr != null ? new Guid(attr.Value) : GetType().GUID;
            }
        }

        public string Version => Assembly.GetName().Version.ToString();
        public Assembly Assembly => GetType().Assembly;
        public PersistentSettings Settings => settings ?? (settings = new PersistentSettings(Id.ToString()));
        public virtual PlugInLoadTime LoadTime => PlugInLoadTime.WhenNeeded;

        protected virtual LoadReturnCode OnLoad(ref string errorMessage) => LoadReturnCode.Success;
        protected virtual void OnShutdown() { }
        /// <summary>The host's Options dialog asks each plug-in for its pages here.</summary>
        protected virtual void OptionsDialogPages(List<Rhino.UI.OptionsDialogPage> pages) { }

        /// <summary>One instance of each public concrete Command class of the plug-in's assembly, made on first use.</summary>
        public Command[] GetCommands()
        {
            if (commands == null)
            {
                commands = Assembly.GetTypes()
                    .Where(t => t.IsPublic && !t.IsAbstract && typeof(Command).IsAssignableFrom(t) && t.GetConstructor(Type.EmptyTypes) != null)
                    .Select(t => (Command)Activator.CreateInstance(t)).ToArray();
                foreach (var c in commands)
                {
                    c.PlugIn = this;
                    Command.Add(c);
                }
            }
            return commands;
        }

        public static PlugIn Find(Guid pluginId) => plugIns.LastOrDefault(p => p.Id == pluginId);

        internal static IEnumerable<PlugIn> Loaded => plugIns.ToArray();

        internal void AddOptionsPages(List<Rhino.UI.OptionsDialogPage> pages) => OptionsDialogPages(pages);

        /// <summary>
        /// Loads the plug-in assembly at path as the host does: creates its plug-in class, its commands, and calls
        /// OnLoad. When OnLoad fails or throws, the error message is printed and the plug-in and its commands are
        /// removed again (its commands stay unknown).
        /// </summary>
        public static bool LoadPlugIn(string path, out Guid plugInId)
        {
            plugInId = Guid.Empty;
            PlugIn plugIn = null;
            string errorMessage = "";
            try
            {
                var type = Assembly.LoadFrom(path).GetTypes()
                    .First(t => t.IsPublic && !t.IsAbstract && typeof(PlugIn).IsAssignableFrom(t));
                plugIn = (PlugIn)Activator.CreateInstance(type);
                plugInId = plugIn.Id;
                plugIn.GetCommands();
                if (plugIn.OnLoad(ref errorMessage) == LoadReturnCode.Success) return true;
            }
            catch (Exception ex)
            {
                errorMessage = ex is TargetInvocationException && ex.InnerException != null ? ex.InnerException.ToString() : ex.ToString();
            }
            if (!string.IsNullOrEmpty(errorMessage)) RhinoApp.WriteLine(errorMessage);
            RhinoApp.WriteLine("Unable to load plug-in " + path);
            if (plugIn != null) Unregister(plugIn);
            return false;
        }

        private static void Unregister(PlugIn plugIn)
        {
            plugIns.Remove(plugIn);
            Command.RemoveAll(plugIn);
        }
    }
}
