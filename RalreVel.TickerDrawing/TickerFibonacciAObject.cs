/*
 * Sets up the analysis Fibonacci line with eighteen levels from 0 to 29.029 after the base
 * initialisation has run, and replaces its Split and Pens.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{

    /// <summary>
    /// Analysis Fibonacci
    /// </summary>
    public class TickerFibonacciAObject : TickerFibonacciLineBase
    {
        public override void InitFibo()
        {
            base.InitFibo();
            Split = new float[] {
                0, 0.236f, 0.382f, 0.500f, 0.618f, 1, 1.382f, 1.5f,
                1.618f, 1.764f, 2, 2.382f, 2.618f, 4.236f, 6.853f,
                11.088f, 17.941f, 29.029f
            };
            // Pens is index-matched to Split and must keep eighteen entries. The pens at indices
            // 0, 5 and 17 (levels 0, 1 and 29.029) are drawn 2 wide.
            Pens = new PenMapper[18];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 2);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            Pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 2);
            Pens[6] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            Pens[7] = new PenMapper(Color.FromArgb(204, 40, 40), 1);
            Pens[8] = new PenMapper(Color.FromArgb(149, 40, 204), 1);
            Pens[9] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            Pens[10] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            Pens[11] = new PenMapper(Color.FromArgb(100, 100, 100), 1);
            Pens[12] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[13] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[14] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            Pens[15] = new PenMapper(Color.FromArgb(200, 200, 140), 1);
            Pens[16] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[17] = new PenMapper(Color.FromArgb(245, 40, 40), 2);



            // Dots every pen from index 1 to 16 except index 5, so only the end levels and level 1
            // stay solid.
            for (int i = 1; i < Pens.Length - 1; i++)
            {
                if (i != 5)
                    Pens[i].DashStyle = DashStyle.Dot;
            }


        }
    }
}
