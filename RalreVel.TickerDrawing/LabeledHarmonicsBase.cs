/*
 * Adds switchable vertex labels to harmonic drawings; each DrawLable overload builds the text and
 * hands it to the matching DrawText placement.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;

namespace RalreVel.TickerDrawing
{
    public class LabeledHarmonicsBase : HarmonicsBase
    {

        public bool Labels { get; set; }

        public bool Price { get; set; }

        public LabeledHarmonicsBase()
        {
            Labels = true;
            Price = false;
        }

       

        /// <summary>
        /// The text is the label when Labels is on, plus the price at p1's Y rounded to 2 places
        /// when Price is on, with a leading '=' removed; "=B" at price 12.347 gives "B 12.35".
        /// </summary>
        public void DrawLable(Graphics g, string txt, PointF p1, PointF p2)
        {
            if (!this.Labels && !this.Price) return;
            this.DrawText(g, ((Labels ? txt : "") + (Price ? " " + Math.Round(this.Area.AxisY.GetValueFromY(p1.Y), 2) : "")).Trim().TrimStart('=').Trim(), p1, p2);
        }

        public void DrawLable(Graphics g, string txt, PointF p1)
        {
            if (!this.Labels && !this.Price) return;
            this.DrawText(g, ((Labels ? txt : "") + (Price ? " " + Math.Round(this.Area.AxisY.GetValueFromY(p1.Y), 2) : "")).Trim().TrimStart('=').Trim(), p1);
        }

        public void DrawLable(Graphics g, string txt, PointF p1, PointF p2, Color c)
        {
            if (!this.Labels && !this.Price) return;
            this.DrawText(g, ((Labels ? txt : "") + (Price ? " " + Math.Round(this.Area.AxisY.GetValueFromY(p1.Y), 2) : "")).Trim().TrimStart('=').Trim(), p1, p2, c);
        }

    }
}
