/*
 * Sets up the percent line with seven whole-number levels from -3 to 3 in place of the base
 * levels.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{

    public class TickerPrecentAObject : TickerFibonacciLineBase
    {
        public override void InitFibo()
        {
            base.InitFibo();
            Split = new float[] {
                -3, -2, -1, 0,  1,  2,  3
                
            };
            // Pens match Split by index. The outer levels -3 and 3 are 2 wide, and the levels -2,
            // -1, 0 and 2 are dotted, which leaves -3, 1 and 3 solid.
            Pens = new PenMapper[7];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 2);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            Pens[5] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            Pens[6]=new PenMapper(Color.FromArgb(204,40,40),2);

            Pens[1].DashStyle = DashStyle.Dot;
            Pens[2].DashStyle = DashStyle.Dot;
            Pens[3].DashStyle = DashStyle.Dot;
            Pens[5].DashStyle = DashStyle.Dot;


        }

    }

}
