using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    /// <summary>
    /// Fibonacci retracement, the "Fibonacci" kind TickerFibonacciLineObject converts to; built like
    /// its siblings TickerFibonacciAObject and TickerPrecentObject.
    /// </summary>
    public class TickerFibonacciObject : TickerFibonacciLineBase
    {
        public override void InitFibo()
        {
            base.InitFibo();
            Split = new float[] { 0, 0.236f, 0.382f, 0.5f, 0.618f, 0.764f, 1 };
            Pens = new PenMapper[7];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 2);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            Pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            Pens[6] = new PenMapper(Color.FromArgb(245, 40, 40), 2);
            // The 0 and 1 ends stay solid and the levels between them are dotted.
            for (int i = 1; i < Pens.Length - 1; i++)
                Pens[i].DashStyle = DashStyle.Dot;
        }
    }
}
