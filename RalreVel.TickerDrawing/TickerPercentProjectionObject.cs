/*
 * Sets eleven percentage levels from 0 to 1 in eighths plus the two thirds, one pen for each. It
 * calls base.InitFibo first so the control points and arrays are reset before these are assigned.
 * The 0 and 1 levels get width-3 solid pens that frame the range, and every level between them
 * gets a width-1 dotted pen.
 */
namespace RalreVel.TickerDrawing
{
    using System.Drawing;

    using RalreVel.TickerForm;

    public class TickerPercentProjectionObject : TickerFibonacciLineProjectionBase
    {
        public override void InitFibo()
        {          
            base.InitFibo();
            // The thirds are computed in float, so their labels show the float result times 100.
            Split = new float[11] { 0, 0.125f, 0.25f, 1.0f / 3.0f, 0.375f, 0.5f, 0.625f, 2.0f/3.0f, 0.75f, 0.875f, 1 };
            Pens = new PenMapper[Split.Length];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 3);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            Pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            Pens[6] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            Pens[7] = new PenMapper(Color.FromArgb(204, 40, 40), 1);
            Pens[8] = new PenMapper(Color.FromArgb(149, 40, 204), 1);
            Pens[9] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            Pens[10] = new PenMapper(Color.FromArgb(245, 40, 40), 3);
            for (int i = 1; i < Split.Length - 1; i++)
                Pens[i].DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
        }
    }
}
