// Plain stand-in of the CAD host's Windows layer (RhinoWindows): the host's main window only.
using System.Windows.Forms;

namespace RhinoWindows
{
    public static class RhinoWinApp
    {
        private static Form mainWindow;

        /// <summary>The host's main window: a hidden form, made on first use, that owns the plug-in's dialogs.</summary>
        public static IWin32Window MainWindow
        {
            get
            {
                if (mainWindow == null || mainWindow.IsDisposed)
                {
                    mainWindow = new Form { Text = "Rhino", ShowInTaskbar = false };
                    mainWindow.CreateControl();
                }
                return mainWindow;
            }
        }
    }
}
