/*
 * Sets five levels at 1, 0.25, 0.5, 0.75 and 0 of the range, and bands follow array order, so the
 * first band runs from 1 to 0.25.
 */
using System.Drawing;

namespace RalreVel.TickerDrawing
{
    public class QuadrantIntervalObject : IntervalsBase
    {

        public override void InitInterval()
        {
            base.InitInterval();
            Split = new float[] { 1f, 0.25f, 0.5f, 0.75f, 0f };
            Pens = new PenMapper[5];
            Pens[0] = new PenMapper(Color.FromArgb(51, 34, 153));
            Pens[1] = new PenMapper(Color.FromArgb(119, 43, 102));
            Pens[2] = new PenMapper(Color.FromArgb(153, 34, 51));
            Pens[3] = new PenMapper(Color.FromArgb(204, 40, 149));
            Pens[4] = new PenMapper(Color.FromArgb(102, 119, 34));
        }

    }
}
