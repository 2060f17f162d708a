// Stand-in for AutocompleteMenuNS (the AutocompleteMenu library, which the NuGet registry does not serve
// under that name). The members the chart control's text box item and MideRo's search box call: while
// the user types in the target control, the items whose text contains the typed fragment drop down under
// it; a click, or Up/Down and Enter, picks one and raises Selected.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AutocompleteMenuNS
{
    public class AutocompleteItem
    {
        public AutocompleteItem(string text, string menuText)
        {
            Text = text;
            MenuText = menuText;
        }

        public string Text { get; set; }
        public string MenuText { get; set; }

        public virtual bool Matches(string fragment)
        {
            return Text.StartsWith(fragment, StringComparison.Ordinal);
        }
    }

    public class SubstringAutocompleteItem : AutocompleteItem
    {
        private readonly bool ignoreCase;

        public SubstringAutocompleteItem(string text, string menuText, bool ignoreCase) : base(text, menuText)
        {
            this.ignoreCase = ignoreCase;
        }

        public override bool Matches(string fragment)
        {
            return Text.IndexOf(fragment, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal) >= 0;
        }
    }

    public class SelectedEventArgs : EventArgs
    {
        public AutocompleteItem Item { get; internal set; }
    }

    public class AutocompleteMenu : Component
    {
        private readonly List<AutocompleteItem> items = new List<AutocompleteItem>();
        private ToolStripDropDown popup;
        private Control target;
        private int highlighted = -1;
        private bool choosing;

        public event EventHandler<SelectedEventArgs> Selected;

        /// <summary>
        /// AppearInterval, ImageList and TargetControlWrapper are held only: the list drops down at
        /// once on each text change, without the delay the library waits, and its items show no
        /// images.
        /// </summary>
        public int AppearInterval { get; set; }
        public int MinFragmentLength { get; set; } = 2;
        public Size MaximumSize { get; set; } = new Size(180, 200);
        public ImageList ImageList { get; set; }
        public object TargetControlWrapper { get; set; }
        public Font Font { get; set; }
        public RightToLeft RightToLeft { get; set; }

        public IEnumerable<string> Items
        {
            get { return items.ConvertAll(i => i.Text); }
            set
            {
                items.Clear();
                foreach (var text in value) AddItem(new AutocompleteItem(text, text));
            }
        }

        public void AddItem(AutocompleteItem item)
        {
            items.Add(item);
        }

        /// <summary>
        /// Only one target control is served at a time here: attaching another detaches the last,
        /// whereas the library's extender keeps a menu on each control it is given.
        /// </summary>
        public void SetAutocompleteMenu(Control targetControl, AutocompleteMenu menu)
        {
            if (target != null)
            {
                target.TextChanged -= TargetTextChanged;
                target.KeyDown -= TargetKeyDown;
            }
            target = menu == null ? null : targetControl;
            if (target == null) return;
            target.TextChanged += TargetTextChanged;
            target.KeyDown += TargetKeyDown;
        }

        public void Close()
        {
            popup?.Close();
            highlighted = -1;
        }

        private void TargetTextChanged(object sender, EventArgs e)
        {
            Close();
            if (choosing) return;
            if (popup == null) popup = new ToolStripDropDown { AutoClose = false };
            popup.Items.Clear();
            // The whole text of the target is the fragment here, not the word at the caret that
            // the library finds by its search pattern.
            var fragment = target.Text;
            if (fragment.Length < MinFragmentLength || !target.Focused) return;
            foreach (var item in items)
            {
                if (!item.Matches(fragment)) continue;
                var menuItem = new ToolStripMenuItem(item.MenuText ?? item.Text) { Tag = item };
                menuItem.Click += (s, a) => Choose((AutocompleteItem)((ToolStripItem)s).Tag);
                popup.Items.Add(menuItem);
            }
            if (popup.Items.Count == 0) return;
            popup.MaximumSize = MaximumSize;
            popup.RightToLeft = RightToLeft;
            if (Font != null) popup.Font = Font;
            popup.Show(target, new Point(0, target.Height));
        }

        private void TargetKeyDown(object sender, KeyEventArgs e)
        {
            if (popup == null || !popup.Visible) return;
            switch (e.KeyCode)
            {
                case Keys.Down:
                case Keys.Up:
                    highlighted = Math.Max(0, Math.Min(popup.Items.Count - 1, highlighted + (e.KeyCode == Keys.Down ? 1 : -1)));
                    popup.Items[highlighted].Select();
                    e.Handled = true;
                    break;
                case Keys.Enter:
                    if (highlighted < 0) break;
                    Choose((AutocompleteItem)popup.Items[highlighted].Tag);
                    e.Handled = true;
                    break;
                case Keys.Escape:
                    Close();
                    break;
            }
        }

        private void Choose(AutocompleteItem item)
        {
            Close();
            choosing = true;
            try { Selected?.Invoke(this, new SelectedEventArgs { Item = item }); }
            finally { choosing = false; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) popup?.Dispose();
            base.Dispose(disposing);
        }
    }
}
