// Plain stand-in of the CAD host's SDK (RhinoCommon): panels, dialogs and the Options dialog as plain WinForms windows; only the members the plug-in calls and the host part needs.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Rhino.PlugIns;

namespace Rhino.UI
{
    // The values are WinForms' MessageBox ones: ShowMessage casts between them.
    public enum ShowMessageButton { OK = 0 }
    public enum ShowMessageIcon { Error = 16, Exclamation = 48 }
    public enum ShowMessageResult { OK = 1 }

    /// <summary>
    /// Docked panels: a registered panel class (a UserControl, keyed by its class Guid) is made once, by OpenPanel,
    /// and shown filling a window of its own, titled with the panel's caption; ClosePanel hides that window.
    /// </summary>
    public static class Panels
    {
        private class Entry
        {
            public Type Type; public string Caption; public Icon Icon;
            public Control Panel; public Form Window;
        }

        private static readonly Dictionary<Guid, Entry> panels = new Dictionary<Guid, Entry>();

        public static void RegisterPanel(PlugIn plugin, Type panelType, string caption, Icon icon)
        {
            if (!panels.ContainsKey(panelType.GUID))
                panels[panelType.GUID] = new Entry { Type = panelType, Caption = caption, Icon = icon };
        }

        /// <summary>The panel once OpenPanel has made it; null before (or for an unknown id).</summary>
        public static object GetPanel(Guid panelId, RhinoDoc rhinoDoc) => panels.TryGetValue(panelId, out var e) ? e.Panel : null;

        public static void OpenPanel(Guid panelId) => OpenPanel(panelId, true);

        public static void OpenPanel(Guid panelId, bool makeSelectedPanel)
        {
            if (!panels.TryGetValue(panelId, out var e)) return;
            if (e.Window == null || e.Window.IsDisposed)
            {
                if (e.Panel == null || e.Panel.IsDisposed) e.Panel = (Control)Activator.CreateInstance(e.Type);
                e.Window = new Form { Text = e.Caption, ShowInTaskbar = false, ClientSize = e.Panel.Size };
                if (e.Icon != null) e.Window.Icon = e.Icon;
                e.Panel.Dock = DockStyle.Fill;
                e.Window.Controls.Add(e.Panel);
                // Closing the window only hides it, as closing a docked panel does.
                e.Window.FormClosing += (s, a) => { if (a.CloseReason == CloseReason.UserClosing) { a.Cancel = true; e.Window.Hide(); } };
            }
            e.Window.Show();
            if (makeSelectedPanel) e.Window.BringToFront();
        }

        public static void ClosePanel(Guid panelId)
        {
            if (panels.TryGetValue(panelId, out var e) && e.Window != null && !e.Window.IsDisposed) e.Window.Hide();
        }

        public static bool IsPanelVisible(Guid panelId) =>
            panels.TryGetValue(panelId, out var e) && e.Window != null && !e.Window.IsDisposed && e.Window.Visible;
    }

    /// <summary>Plain modal WinForms dialogs.</summary>
    public static class Dialogs
    {
        public static ShowMessageResult ShowMessage(string message, string title, ShowMessageButton buttons, ShowMessageIcon icon) =>
            (ShowMessageResult)MessageBox.Show(message, title, (MessageBoxButtons)buttons, (MessageBoxIcon)icon);

        public static DialogResult ShowSemiModal(Form form) => form.ShowDialog();

        public static void ShowTextDialog(string message, string title)
        {
            var box = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Text = message, Dock = DockStyle.Fill };
            using (var f = MakeForm(title, null, box, false, new Size(500, 400))) f.ShowDialog();
        }

        /// <summary>The chosen item, or null when cancelled.</summary>
        public static object ShowListBox(string title, string message, IList items, object selectedItem)
        {
            var list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
            foreach (var i in items) list.Items.Add(i);
            if (selectedItem != null) list.SelectedItem = selectedItem;
            using (var f = MakeForm(title, message, list, true, new Size(350, 300)))
            {
                list.DoubleClick += (s, a) => { if (list.SelectedItem != null) f.DialogResult = DialogResult.OK; };
                return f.ShowDialog() == DialogResult.OK ? list.SelectedItem : null;
            }
        }

        public static bool ShowEditBox(string title, string message, string defaultText, bool multiline, out string text)
        {
            var box = new TextBox { Dock = DockStyle.Fill, Multiline = multiline, Text = defaultText ?? "" };
            using (var f = MakeForm(title, message, box, true, new Size(350, multiline ? 250 : 130)))
            {
                bool ok = f.ShowDialog() == DialogResult.OK;
                text = ok ? box.Text : defaultText;
                return ok;
            }
        }

        /// <summary>OK keeps a number typed within [minimum, maximum]; anything else leaves number unchanged.</summary>
        public static bool ShowNumberBox(string title, string message, ref double number, double minimum, double maximum)
        {
            var box = new TextBox { Dock = DockStyle.Fill, Text = number.ToString(CultureInfo.CurrentCulture) };
            using (var f = MakeForm(title, message, box, true, new Size(300, 130)))
            {
                if (f.ShowDialog() != DialogResult.OK) return false;
                if (!double.TryParse(box.Text, NumberStyles.Float, CultureInfo.CurrentCulture, out var d) || d < minimum || d > maximum) return false;
                number = d;
                return true;
            }
        }

        public static bool ShowColorDialog(ref Color color, bool includeButtonColors, string dialogTitle)
        {
            using (var dlg = new ColorDialog { Color = color, FullOpen = true })
            {
                if (dlg.ShowDialog() != DialogResult.OK) return false;
                color = dlg.Color;
                return true;
            }
        }

        /// <summary>A dialog with an optional message on top, the content, and OK (+ Cancel) buttons named "OK"/"Cancel".</summary>
        internal static Form MakeForm(string title, string message, Control content, bool withCancel, Size size)
        {
            var f = new Form
            {
                Text = title ?? "", ClientSize = size, StartPosition = FormStartPosition.CenterScreen,
                MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false
            };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36 };
            var ok = new Button { Name = "OK", Text = "OK", DialogResult = DialogResult.OK };
            if (withCancel)
            {
                var cancel = new Button { Name = "Cancel", Text = "Cancel", DialogResult = DialogResult.Cancel };
                buttons.Controls.Add(cancel);
                f.CancelButton = cancel;
            }
            buttons.Controls.Add(ok);
            f.AcceptButton = ok;
            f.Controls.Add(content);
            if (!string.IsNullOrEmpty(message)) f.Controls.Add(new Label { Text = message, Dock = DockStyle.Top, AutoSize = false, Height = 30 });
            f.Controls.Add(buttons);
            return f;
        }
    }

    public abstract class OptionsDialogPage
    {
        protected OptionsDialogPage(string englishPageTitle) { EnglishPageTitle = englishPageTitle; }

        public string EnglishPageTitle { get; }
        public abstract object PageControl { get; }
        public virtual bool OnApply() => true;
        public virtual void OnCancel() { }
    }

    /// <summary>The host's Options dialog: a tab per page the loaded plug-ins add; OK calls OnApply, Cancel OnCancel.</summary>
    internal static class OptionsDialog
    {
        internal static bool Show()
        {
            var pages = new List<OptionsDialogPage>();
            foreach (var p in PlugIn.Loaded) p.AddOptionsPages(pages);
            var tabs = new TabControl { Dock = DockStyle.Fill };
            foreach (var page in pages)
            {
                var tab = new TabPage(page.EnglishPageTitle);
                if (page.PageControl is Control c)
                {
                    c.Dock = DockStyle.Fill;
                    tab.Controls.Add(c);
                }
                tabs.TabPages.Add(tab);
            }
            bool ok;
            using (var f = Dialogs.MakeForm("Options", null, tabs, true, new Size(700, 550)))
            {
                ok = f.ShowDialog() == DialogResult.OK;
                // The page controls belong to the plug-in and outlive the dialog.
                foreach (TabPage tab in tabs.TabPages) tab.Controls.Clear();
            }
            foreach (var page in pages)
            {
                if (ok) page.OnApply(); else page.OnCancel();
            }
            return ok;
        }
    }
}
