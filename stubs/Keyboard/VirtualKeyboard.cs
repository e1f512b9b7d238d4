// Stand-in for the on-screen keyboard library: keys that type into the form's focused text box without taking the focus.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Keyboard
{
    public class VirtualKeyboard : UserControl
    {
        private static readonly string[] FullRows = { "1234567890", "qwertyuiop", "asdfghjkl", "zxcvbnm,.-" };
        private readonly List<List<Button>> rows = new List<List<Button>>();
        private bool isNumeric;

        /// <summary>A key that never takes the focus, so the text box being typed into keeps it.</summary>
        private class KeyButton : Button
        {
            public KeyButton()
            {
                SetStyle(ControlStyles.Selectable, false);
            }
        }

        public VirtualKeyboard()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            SetStyle(ControlStyles.Selectable, false);
            TabStop = false;
            BuildKeys();
        }

        public bool AltGrState { get; set; }
        public bool AltState { get; set; }
        public Color BackgroundColor { get; set; } = Color.LightSteelBlue;
        public Color BeginGradientColor { get; set; } = Color.Silver;
        public Color BorderColor { get; set; } = Color.Black;
        public Color ButtonBorderColor { get; set; } = Color.DarkGray;
        public int ButtonRectRadius { get; set; }
        public bool CapsLockState { get; set; }
        public Color ColorPressedState { get; set; } = Color.Orange;
        public bool CtrlState { get; set; }
        public char DecimalSeparator { get; set; } = '.';
        public Color EndGradientColor { get; set; } = Color.Gainsboro;
        public Color FontColor { get; set; } = Color.Black;
        public Color FontColorShiftDisabled { get; set; } = Color.DimGray;
        public Color FontColorSpecialKey { get; set; } = Color.DimGray;
        public Font LabelFont { get; set; }
        public Font LabelFontShiftDisabled { get; set; }
        public Font LabelFontSpecialKey { get; set; }
        public string LanguageButtonBottomText { get; set; }
        public Image LanguageButtonImage { get; set; }
        public string LanguageButtonTopText { get; set; }
        /// <summary>Rows of characters of the full layout; Nothing takes the built-in one.</summary>
        public string[] LayoutSettings { get; set; }
        public bool NumLockState { get; set; }
        public Color ShadowColor { get; set; } = Color.LightGray;
        public int ShadowShift { get; set; }
        public bool ShiftState { get; set; }
        public bool ShowBackground { get; set; }
        public bool ShowFunctionButtons { get; set; }
        public bool ShowLanguageButton { get; set; }
        public bool ShowNumericButtons { get; set; }

        /// <summary>Digits and the decimal separator only.</summary>
        public bool IsNumeric
        {
            get { return isNumeric; }
            set
            {
                if (isNumeric == value) return;
                isNumeric = value;
                BuildKeys();
            }
        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            // The look properties are set after construction, so the keys are made again with them.
            BuildKeys();
        }

        private void BuildKeys()
        {
            foreach (var row in rows)
                foreach (var key in row) key.Dispose();
            rows.Clear();
            var chars = isNumeric
                ? new[] { "789", "456", "123", "0" + DecimalSeparator }
                : LayoutSettings ?? FullRows;
            foreach (var line in chars)
            {
                var row = new List<Button>();
                foreach (var c in line) row.Add(MakeKey(c.ToString(), c.ToString()));
                rows.Add(row);
            }
            rows[rows.Count - 1].Add(MakeKey("\u2190", "\b"));
            if (!isNumeric) rows[rows.Count - 1].Add(MakeKey("Space", " "));
            if (ShowBackground) BackColor = BackgroundColor;
            PerformLayout();
        }

        private Button MakeKey(string label, string typed)
        {
            var key = new KeyButton { Text = label, ForeColor = FontColor, FlatStyle = FlatStyle.Flat, BackColor = EndGradientColor };
            if (LabelFont != null) key.Font = LabelFont;
            key.FlatAppearance.BorderColor = ButtonBorderColor;
            key.FlatAppearance.MouseDownBackColor = ColorPressedState;
            key.Click += (s, e) => Type(typed);
            Controls.Add(key);
            return key;
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (rows.Count == 0) return;
            int columns = 0;
            foreach (var row in rows) columns = System.Math.Max(columns, row.Count);
            int w = ClientSize.Width / columns, h = ClientSize.Height / rows.Count;
            for (int r = 0; r < rows.Count; r++)
                for (int c = 0; c < rows[r].Count; c++)
                    rows[r][c].SetBounds(c * w, r * h, w, h);
        }

        /// <summary>Types into the text box that has the focus in this keyboard's form; "\b" erases.</summary>
        private void Type(string typed)
        {
            Control target = FindForm()?.ActiveControl;
            while (target is ContainerControl container && container.ActiveControl != null) target = container.ActiveControl;
            var box = target as TextBoxBase;
            if (box == null) return;
            if (typed != "\b")
            {
                box.SelectedText = ShiftState ^ CapsLockState ? typed.ToUpper() : typed;
            }
            else if (box.SelectionLength > 0)
            {
                box.SelectedText = "";
            }
            else if (box.SelectionStart > 0)
            {
                box.Select(box.SelectionStart - 1, 1);
                box.SelectedText = "";
            }
        }
    }
}
