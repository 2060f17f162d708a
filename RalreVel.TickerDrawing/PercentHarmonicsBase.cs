/*
 * Adds on/off switches and a ratio label for harmonic pattern objects. DrawPercentage computes a
 * vertical ratio between three pattern points and passes it to the inherited DrawText between two
 * screen points, unless Percentages is off.
 */
using System;
using System.Drawing;

namespace RalreVel.TickerDrawing
{
    /// <summary>
    /// Percent target objects base
    /// </summary>
    public class PercentHarmonicsBase : LabeledHarmonicsBase
    {
        #region Base Properties

        public bool Lables { get; set; }

        public bool Percentages { get; set; }

        #endregion

        #region Constructor

        public PercentHarmonicsBase()
            : base()
        {
            this.Percentages = true;
            this.Lables = true;
        }

        #endregion

        #region Draw Func

        public void DrawPercentage(Graphics g, ObjectPoint p1, ObjectPoint p2, ObjectPoint p3, PointF pf1, PointF pf2)
        {
            if (!this.Percentages)
                return;
            this.DrawText(g, this.CalculatePercentage(p1, p2, p3), pf1, pf2);
        }

        public void DrawPercentage(Graphics g, ObjectPoint p1, ObjectPoint p2, ObjectPoint p3, PointF pf1, PointF pf2, Color c)
        {
            if (!this.Percentages)
                return;
            this.DrawText(g, this.CalculatePercentage(p1, p2, p3), pf1, pf2, c);
        }

        #endregion

        #region Other Func

        /// <summary>
        /// Returns |(p2.Y - p3.Y) / (p2.Y - p1.Y)| rounded to three decimals. For example, Y values
        /// 10, 20 and 14 give 6 / 10 = 0.6. If the calculation throws, 0 is returned.
        /// </summary>
        private double CalculatePercentage(ObjectPoint p1, ObjectPoint p2, ObjectPoint p3)
        {
            double delta1 = p2.Y - p1.Y;
            double delta2 = p2.Y - p3.Y;

            try
            {
                return Math.Abs(Math.Round(delta2 / delta1, 3));
            }
            catch
            { }
            return 0;
        }

        #endregion
    }
}
