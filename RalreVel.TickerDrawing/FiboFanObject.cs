/*
 * Draws a fan of rays from the first control point through points on the second control point's
 * column, placed at each split fraction of the way between the two points' Y values, with
 * translucent wedges between neighbouring rays. Draw rebuilds the rays list on each call and
 * InObject tests clicks against it, so hit testing follows the last drawing. InitFan must run
 * before drawing, because it fills split and gives Pens one entry per ratio.
 */
using System;
using System.Collections.Generic;
using System.Drawing;

namespace RalreVel.TickerDrawing
{
    public class FiboFanObject : MultiLevelObjectsBase
    {
        private PenMapper LinePen { get; set; }

        public FontMapper ObjectFont { get; set; }

        private List<PointF> rays = new List<PointF>();

        public FiboFanObject()
        {
            this.LinePen = new PenMapper(Color.Gray);
            this.ObjectFont = new FontMapper("Tahoma", 9);
            // Sets the alpha (0-255) of the wedge fills; 30 keeps them faint.
            this.Transparet = 30;
        }

        public void InitFan()
        {
            // The ratios are thirds, three and five eighths, the half and the full height, and
            // Pens[i] draws the ray for split[i].
            split = new float[] { 0.33333334f, 0.375f, 0.5f, 0.625f, 0.6666667f, 1 };
            Pens = new PenMapper[6];
            Pens[0] = new PenMapper(Color.FromArgb(245, 40, 40));
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40));
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40));
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149));
            Pens[4] = new PenMapper(Color.FromArgb(40, 149, 204));
            Pens[5] = new PenMapper(Color.FromArgb(128, 128, 128));
        }

        #region Overrides

        public override RectangleF GetMaxRect()
        {
            return base.GetMaxRect();
        }

        /// <summary>
        /// ControlPoints[0] is the apex of the fan, and every stored ray starts there.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            PointF start = ToPointF(this.ControlPoints[0]);

            foreach (PointF p in this.rays)
            {
                if (this.InLineSegment(X, Y, start, p, 7))
                    return true;
            }

            return IsClickOnHighlight(X, Y);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);

            PointF start = this.ToPointF(this.ControlPoints[0]);
            PointF end = this.ToPointF(this.ControlPoints[1]);

            // Coinciding points give no direction, so nothing is drawn and rays keeps the segments
            // from the previous call.
            if (start.Equals(end))
                return;

            PointF prevP = PointF.Empty;
            this.rays.Clear();
            float offset = 100;
            Pen p1 = new Pen(Color.Gray, 0.3f);

            PointF up = new PointF(start.X, start.Y - offset);
            PointF down = new PointF(start.X, start.Y + offset);

            for (int i = 0; i < split.Length; i++)
            {
                // For example, start (0,0), end (300,90) and split 1/3 give target (300,30); p is
                // the point GraphicsUtil.GetRayAcrossPoints returns for the ray from start through
                // target with 100000.
                PointF target = new PointF(end.X, (start.Y + (end.Y - start.Y) * split[i]));
                PointF p = GraphicsUtil.GetRayAcrossPoints(start, target, 100000);

                // A pen of width 0 hides its level, with no ray and no fill, and prevP does not
                // advance, so the next wedge reaches back to the last drawn ray.
                if (this.pens[i].Width != 0)
                {
                    // The triangle start, prevP, p shades the wedge between this ray and the
                    // previous drawn one in this level's colour.
                    if (!prevP.IsEmpty)
                    {
                        g.FillPolygon(new SolidBrush(Color.FromArgb(base.Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new PointF[3] { start, prevP, p });
                    }

                    g.DrawLine(this.pens[i].GetPen(), start, p);

                    PointF intersection = PointF.Empty;

                    if (start.Y < end.Y)
                    {
                        if (split[i] < 1)
                        {
                            intersection = GraphicsUtil.FindIntersectionFast(up, end, start, p);
                        }
                        else if (split[i] != 1)
                        {
                            intersection = GraphicsUtil.FindIntersectionFast(down, end, start, p);
                        }
                    }
                    else
                    {
                        if (split[i] < 1)
                        {
                            intersection = GraphicsUtil.FindIntersection(down, end, start, p);
                        }
                        else if (split[i] != 1)
                        {
                            intersection = GraphicsUtil.FindIntersection(up, end, start, p);
                        }
                    }

                    rays.Add(p);

                    prevP = p;
                }
            }
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[] { new ObjectInit("Fibo Fan", typeof(FiboFanObject), "InitFan", "Channel", "ChannelCross") };
        }

        #endregion Overrides
    }
}
