/*
 * Sets three coloured levels at one third, one half and two thirds of the way from the second
 * point's price to the first's.
 */
using System.Drawing;

namespace RalreVel.TickerDrawing
{
    public class TironeIntervalsObject : IntervalsBase
    {
        public override void InitInterval()
        {
            base.InitInterval();
            Split = new float[] { 0.33333334f, 0.5f, 0.6666667f};
            Pens = new PenMapper[3];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40));
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40));
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40));
        }
    }
}
