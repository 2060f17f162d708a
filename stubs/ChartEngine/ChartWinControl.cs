// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the chart control.
// A WinForms Control holding one FormulaChart; it paints the chart's areas and bars for the visible window,
// then the drawings of the ObjectManager attached to it.
using System.Drawing;
using System.Windows.Forms;
using RalreVel.TickerDrawing;

namespace RalreVel.TickerForm
{
    public partial class ChartWinControl : Control
    {
        public ChartWinControl()
        {
            Chart = new FormulaChart(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        public FormulaChart Chart { get; private set; }

        /// <summary>Set by the ObjectManager made for this control.</summary>
        internal ObjectManager ObjectManager { get; set; }

        public void NeedRedraw()
        {
            Invalidate();
        }

        public void NeedRedraw(Rectangle rect)
        {
            Invalidate(rect);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Chart.DataProvider == null)
                return;
            Chart.Paint(e.Graphics, ClientRectangle);
            if (ObjectManager != null)
                ObjectManager.Paint(e.Graphics);
        }
    }
}
