/*
 * Sets seven projection ratios: 0, three retracement ratios, and extensions at 1.272, 1.618 and
 * 2.618, with one coloured pen each. It calls base.InitFibo first, which resets the control points
 * and empties the arrays, before filling them. The first and last pens are solid; the inner ones
 * become dotted.
 */
namespace RalreVel.TickerDrawing
{
    using System.Drawing;

    using RalreVel.TickerForm;

    public class TickerFibonacciProjectionObject : TickerFibonacciLineProjectionBase
    {
        public override void InitFibo()
        {          
            base.InitFibo();
            Split = new float[7] { 0, 0.382f, 0.5f, 0.618f, 1.272f, 1.618f, 2.618f };
            Pens = new PenMapper[Split.Length];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 3);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            Pens[5] = new PenMapper(Color.FromArgb(40, 40, 204), 3);
            Pens[6] = new PenMapper(Color.FromArgb(149, 40, 204), 3);
            // The loop bounds skip the first and last pens, so index 5 keeps width 3 but is still
            // dotted.
            for (int i = 1; i < Split.Length - 1; i++)
                Pens[i].DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
        }
    }
}
