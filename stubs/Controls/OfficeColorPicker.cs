// Stand-in for OfficePickers.ColorPicker.OfficeColorPicker (a third-party colour picker no registry serves):
// a grid of colour swatches; clicking one sets Color and raises SelectedColorChanged.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace OfficePickers.ColorPicker
{
    public class OfficeColorPicker : UserControl
    {
        const int Swatch = 16, Columns = 8;
        /// <summary>
        /// Only these 40 swatches can be picked here; the library's picker also offers a More
        /// Colors button that opens a colour dialog.
        /// </summary>
        static readonly Color[] Swatches =
        {
            Color.Black, Color.Brown, Color.Olive, Color.DarkGreen, Color.Teal, Color.Navy, Color.Indigo, Color.DimGray,
            Color.DarkRed, Color.Orange, Color.Goldenrod, Color.Green, Color.DarkCyan, Color.Blue, Color.SlateGray, Color.Gray,
            Color.Red, Color.SandyBrown, Color.YellowGreen, Color.SeaGreen, Color.MediumTurquoise, Color.RoyalBlue, Color.Purple, Color.DarkGray,
            Color.Magenta, Color.Gold, Color.Yellow, Color.Lime, Color.Cyan, Color.DeepSkyBlue, Color.DarkOrchid, Color.Silver,
            Color.Pink, Color.Tan, Color.LightYellow, Color.LightGreen, Color.LightCyan, Color.LightSkyBlue, Color.Plum, Color.White,
        };

        public OfficeColorPicker()
        {
            DoubleBuffered = true;
            Size = new Size(Columns * Swatch + 2, Swatches.Length / Columns * Swatch + 2);
        }

        public Color Color { get; set; } = Color.Black;
        public event EventHandler SelectedColorChanged;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            for (int i = 0; i < Swatches.Length; i++)
            {
                var r = Cell(i);
                using (var b = new SolidBrush(Swatches[i])) e.Graphics.FillRectangle(b, r);
                e.Graphics.DrawRectangle(Swatches[i] == Color ? Pens.Black : Pens.Gray, r);
            }
        }

        static Rectangle Cell(int i) => new Rectangle(1 + i % Columns * Swatch, 1 + i / Columns * Swatch, Swatch - 2, Swatch - 2);

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            for (int i = 0; i < Swatches.Length; i++)
            {
                if (!Cell(i).Contains(e.Location)) continue;
                Color = Swatches[i];
                Invalidate();
                SelectedColorChanged?.Invoke(this, EventArgs.Empty);
                return;
            }
        }
    }
}
