/*
 * Sets up the percent line with eleven levels between 0 and 1, in eighths and thirds, after the
 * base initialisation.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{


    /// <summary>
    /// Analysis Fibonacci
    /// </summary>
    public class TickerPrecentObject : TickerFibonacciLineBase
    {
        public override void InitFibo()
        {
            base.InitFibo();
            Split = new float[] {
                0, 0.125f, 0.25f, 0.33333333f, 0.375f, 0.500f, 0.625f, 0.66666667f,
                0.75f, 0.875f, 1
            };
            // Each of the eleven pens pairs with the Split entry at the same index. The end levels
            // 0 and 1 are 3 wide and the others are 1 wide, and no dash style is set here.
            Pens = new PenMapper[11];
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


        }

    }

}
