// Stand-in for the AeroWizard library: a small working wizard control (pages shown in turn, Back, Next/Finish, Cancel).
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Forms;

namespace AeroWizard
{
    /// <summary>Raised by a page when the user leaves it forward; Cancel keeps the wizard on the page.</summary>
    public class WizardPageConfirmEventArgs : CancelEventArgs
    {
    }

    public class WizardPage : Panel
    {
        /// <summary>On this page the Next button reads "Finish".</summary>
        public bool IsFinishPage { get; set; }

        public event EventHandler<WizardPageConfirmEventArgs> Commit;

        internal bool RaiseCommit()
        {
            var e = new WizardPageConfirmEventArgs();
            Commit?.Invoke(this, e);
            return !e.Cancel;
        }
    }

    public class WizardPageCollection : Collection<WizardPage>
    {
        private readonly WizardControl owner;

        internal WizardPageCollection(WizardControl owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, WizardPage item)
        {
            base.InsertItem(index, item);
            owner.PageAdded(item);
        }
    }

    public class WizardControl : Control, ISupportInitialize
    {
        private readonly Label titleLabel = new Label { Dock = DockStyle.Top, Height = 28, Font = new System.Drawing.Font(Control.DefaultFont.FontFamily, 12) };
        private readonly Label pageLabel = new Label { Dock = DockStyle.Top, Height = 24 };
        private readonly Panel pageHost = new Panel { Dock = DockStyle.Fill };
        private readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
        private readonly Button backButton = new Button { Text = "Back" };
        private readonly Button nextButton = new Button { Text = "Next" };
        private readonly Button cancelButton = new Button { Text = "Cancel" };
        private int current = -1;

        public WizardControl()
        {
            Pages = new WizardPageCollection(this);
            buttons.Controls.AddRange(new Control[] { cancelButton, nextButton, backButton });
            // The filling host is added first so that the docked bars take their room before it.
            Controls.AddRange(new Control[] { pageHost, pageLabel, titleLabel, buttons });
            backButton.Click += (s, e) => ShowPage(current - 1);
            nextButton.Click += (s, e) => NextClick();
            cancelButton.Click += (s, e) => Cancelling?.Invoke(this, new CancelEventArgs());
        }

        public WizardPageCollection Pages { get; }

        public string Title
        {
            get { return titleLabel.Text; }
            set { titleLabel.Text = value; }
        }

        /// <summary>Raised by the Cancel button; the form decides whether to close.</summary>
        public event CancelEventHandler Cancelling;

        internal void PageAdded(WizardPage page)
        {
            page.Dock = DockStyle.Fill;
            page.Visible = false;
            pageHost.Controls.Add(page);
            ShowPage(current < 0 ? 0 : current);
        }

        private bool IsFinish(int index)
        {
            return Pages[index].IsFinishPage || index == Pages.Count - 1;
        }

        private void ShowPage(int index)
        {
            if (index < 0 || index >= Pages.Count) return;
            current = index;
            for (int i = 0; i < Pages.Count; i++) Pages[i].Visible = i == index;
            pageLabel.Text = Pages[index].Text;
            backButton.Enabled = index > 0;
            nextButton.Text = IsFinish(index) ? "Finish" : "Next";
        }

        private void NextClick()
        {
            // The page's Commit runs on Next and on Finish; a cancelled Commit keeps the page.
            if (!Pages[current].RaiseCommit() || IsFinish(current)) return;
            ShowPage(current + 1);
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            ShowPage(current);
        }
    }
}
