// Stand-in for OfficePickers.ColorPicker.ComboBoxColorPicker (a third-party colour combo box that no
// registry serves). A drop-down-list combo that paints its colour as a swatch; opening it shows a
// colour dialog, and a colour picked there is set and reported through SelectedColorChanged.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace OfficePickers.ColorPicker
{
    public class ComboBoxColorPicker : ComboBox
    {
        private Color color = Color.Black;

        public event EventHandler SelectedColorChanged;

        public ComboBoxColorPicker()
        {
            DrawMode = DrawMode.OwnerDrawFixed;
            DropDownStyle = ComboBoxStyle.DropDownList;
        }

        public Color Color
        {
            get { return color; }
            set { color = value; Invalidate(); }
        }

        protected override void OnDropDown(EventArgs e)
        {
            base.OnDropDown(e);
            BeginInvoke((MethodInvoker)PickColor);
        }

        private void PickColor()
        {
            DroppedDown = false;
            using (var dialog = new ColorDialog { Color = color, FullOpen = true })
            {
                if (dialog.ShowDialog(FindForm()) != DialogResult.OK) return;
                Color = dialog.Color;
            }
            SelectedColorChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            var swatch = new Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width - 4, e.Bounds.Height - 4);
            using (var brush = new SolidBrush(Enabled ? color : SystemColors.Control))
                e.Graphics.FillRectangle(brush, swatch);
            e.Graphics.DrawRectangle(SystemPens.ControlDark, swatch);
        }
    }
}
