/*
 * Draws a speed-resistance fan in the box spanned by two control points. One set of rays starts at
 * the first point and passes through width fractions (timeSplit, timePens) on the second point's
 * row, and the other passes through height fractions (split, pens) on the second point's column.
 * Shaded wedges, ratio labels on each side and an optional grid go with them. Draw rebuilds the
 * points segment list on every call, and InObject tests clicks against it. InitFibo must run
 * before drawing, since Draw indexes each pen array with the index of its ratio array.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;

namespace RalreVel.TickerDrawing
{
    [Serializable]
    public class FiboSpeedResistanceFanObject : MultiLevelObjectsBase
    {
        #region Members

        /// <summary>
        /// Holds the fractions of the width dx where the vertical levels and their rays sit;
        /// timePens[i] colours level timeSplit[i].
        /// </summary>
        private float[] timeSplit;
        private PenMapper[] timePens;

        /// <summary>
        /// These four flags switch the ratio labels on each side of the box, and Grid switches the
        /// lines across it; the constructor turns all of them on.
        /// </summary>
        public bool LeftLable { get; set; }

        public bool RightLable { set; get; }

        public bool TopLable { set; get; }

        public bool BottomLable { set; get; }

        public bool Grid { get; set; }

        public float[] TimeSplit
        {
            get { return timeSplit; }
            set { timeSplit = value; }
        }

        public PenMapper[] TimePens
        {
            get { return timePens; }
            set { timePens = value; }
        }

        public FontMapper ObjectFont { get; set; }

        #endregion Members

        #region Constructor

        public FiboSpeedResistanceFanObject()
        {
            this.Transparet = 30;
            LeftLable = RightLable = TopLable = BottomLable = Grid = true;
            LinePen = new PenMapper(Color.FromArgb(120, 120, 120));
            ObjectFont = new FontMapper("Tohama", 9);
        }

        #endregion Constructor

        #region Overrides

        /// <summary>
        /// Uses exactly two points, the opposite corners of the box, and the first one is the apex
        /// of both fans.
        /// </summary>
        public override int ControlPointNum
        {
            get
            {
                return 2;
            }
        }

        public override int InitNum
        {
            get
            {
                return 2;
            }
        }

        /// <summary>
        /// Holds the hit-test segments that Draw rebuilds: each drawn ray as (start, far point) and
        /// each level line across the box.
        /// </summary>
        List<KeyValuePair<PointF, PointF>> points = new List<KeyValuePair<PointF, PointF>>();

        /// <summary>
        /// Only segments from the last Draw count, and a click within 7 pixels of any of them is a
        /// hit.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            foreach (KeyValuePair<PointF, PointF> p in this.points)
            {
                if (this.InLineSegment(X, Y, p.Key, p.Value, 7))
                    return true;
            }

            return IsClickOnHighlight(X, Y);
        }

        public void InitFibo()
        {
            // Both axes use the same ratios, and ratios 0 and 1 fall on the edges of the box.
            split = new float[] { 0, 0.25f, 0.382f, 0.5f, 0.618f, 0.75f, 1f };
            timeSplit = new float[] { 0, 0.25f, 0.382f, 0.5f, 0.618f, 0.75f, 1f };
            Pens = new PenMapper[7];
            Pens[0] = new PenMapper(Color.FromArgb(128, 128, 128));
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40));
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40));
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149));
            Pens[4] = new PenMapper(Color.FromArgb(204, 40, 149));
            Pens[5] = new PenMapper(Color.FromArgb(40, 40, 204));
            Pens[6] = new PenMapper(Color.FromArgb(128, 128, 128));

            timePens = new PenMapper[7];
            timePens[0] = new PenMapper(Color.FromArgb(128, 128, 128));
            timePens[1] = new PenMapper(Color.FromArgb(149, 204, 40));
            timePens[2] = new PenMapper(Color.FromArgb(40, 204, 40));
            timePens[3] = new PenMapper(Color.FromArgb(40, 204, 149));
            timePens[4] = new PenMapper(Color.FromArgb(204, 40, 149));
            timePens[5] = new PenMapper(Color.FromArgb(40, 40, 204));
            timePens[6] = new PenMapper(Color.FromArgb(128, 128, 128));
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);

            PointF start = this.ToPointF(this.ControlPoints[0]);
            PointF end = this.ToPointF(this.ControlPoints[1]);

            if (start.Equals(end))
                return;

            float dx = (end.X - start.X);
            float dy = (end.Y - start.Y);

            // With zero width or height the box is flat, so only the line between the points is
            // drawn and points is not rebuilt.
            if (dx == 0 || dy == 0)
            {
                g.DrawLine(this.LinePen.GetPen(), start, end);
            }
            else
            {
                PointF prevP = PointF.Empty;
                points.Clear();

                for (int i = 0; i < timeSplit.Length; i++)
                {
                    // For example, start (100,200) and end (300,100) give dx 200 and dy -100;
                    // ratio 0.5 then gives pt (200,200) on the first point's row and pt1 (200,100)
                    // on the second's, and the ray runs from start through pt1.
                    PointF pt = new PointF(start.X + dx * timeSplit[i], start.Y);
                    PointF pt1 = new PointF(start.X + dx * timeSplit[i], end.Y);
                    SizeF textSize = this.ObjectFont.Measure(g, timeSplit[i].ToString());
                    PointF p = GraphicsUtil.GetRayAcrossPoints(start, pt1, 19000);

                    // Ratio 0 gets no wedge because prevP is still empty. After this loop prevP
                    // keeps the last time ray, and the price loop also skips the wedge at i == 0.
                    if (i > 0)
                    {
                        g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, timePens[i].Color.R, timePens[i].Color.G, timePens[i].Color.B)), new PointF[3] { start, prevP, p });
                    }

                    // Here dy and dx are both non-zero, so every ratio in both loops gets its ray.
                    if (!start.Equals(pt1) && !start.Equals(end) && start.X != end.X)
                    {
                        g.DrawLine(this.timePens[i].GetPen(), start, p);
                        points.Add(new KeyValuePair<PointF, PointF>(start, p));
                    }

                    prevP = p;


                    // The vertical level segment is recorded for hit testing even when the grid is
                    // off.
                    this.points.Add(new KeyValuePair<PointF, PointF>(pt, pt1));

                    // Top labels are centred over pt, 2 pixels above the first point's row, and
                    // bottom labels start 2 pixels past the second point's row.
                    if (TopLable)
                    {
                        g.DrawString(timeSplit[i].ToString(),
                        this.ObjectFont.TextFont,
                        new SolidBrush(this.timePens[i].Color),
                        pt.X - textSize.Width / 2, pt.Y - textSize.Height - 2);
                    }
                    if (BottomLable)
                    {
                        g.DrawString(timeSplit[i].ToString(),
                        this.ObjectFont.TextFont,
                        new SolidBrush(this.timePens[i].Color),
                        pt.X - textSize.Width / 2, pt1.Y + 2);
                    }
                }

                for (int i = 0; i < split.Length; i++)
                {
                    // For price levels, pt lies on the first point's column at the dy fraction and
                    // pt1 at the same height on the second point's column; ratio 0 gives a ray
                    // along the first point's row.
                    PointF pt = new PointF(start.X, start.Y + dy * split[i]);
                    PointF pt1 = new PointF(end.X, start.Y + dy * split[i]);
                    SizeF textSize = this.ObjectFont.Measure(g, split[i].ToString());
                    PointF p = GraphicsUtil.GetRayAcrossPoints(start, pt1, 19000);

                    if (i > 0)
                    {
                        g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new PointF[3] { start, prevP, p });
                    }

                    if (!start.Equals(pt1) && !start.Equals(end) && start.X != end.X)
                    {
                        g.DrawLine(this.pens[i].GetPen(), start, p);
                        points.Add(new KeyValuePair<PointF, PointF>(start, p));
                    }

                    prevP = p;

                    this.points.Add(new KeyValuePair<PointF, PointF>(pt, pt1));
                    // Left labels end 2 pixels before pt and right labels start 2 pixels after
                    // pt1, both centred vertically on the level.
                    if (LeftLable)
                    {
                        g.DrawString(split[i].ToString(),
                        this.ObjectFont.TextFont,
                        new SolidBrush(this.pens[i].Color),
                        pt.X - textSize.Width - 2, pt.Y - textSize.Height / 2);
                    }

                    if (RightLable)
                    {
                        g.DrawString(split[i].ToString(),
                        this.ObjectFont.TextFont,
                        new SolidBrush(this.pens[i].Color),
                        pt1.X + 2, pt.Y - textSize.Height / 2);
                    }
                }

                // Without the grid, the rays, wedges, labels and their hit segments remain.
                if (!Grid)
                    return;

                // Grid lines retrace the level segments in LinePen.
                for (int i = 0; i < timeSplit.Length; i++)
                {
                    PointF pt = new PointF(start.X + dx * timeSplit[i], start.Y);
                    PointF pt1 = new PointF(start.X + dx * timeSplit[i], end.Y);
                    g.DrawLine(this.LinePen.GetPen(), pt, pt1);
                }

                for (int i = 0; i < split.Length; i++)
                {
                    PointF pt = new PointF(start.X, start.Y + dy * split[i]);
                    PointF pt1 = new PointF(end.X, start.Y + dy * split[i]);
                    g.DrawLine(this.LinePen.GetPen(), pt, pt1);
                }
            }
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[] { new ObjectInit("Fibonacci Res Fan", typeof(FiboSpeedResistanceFanObject), "InitFibo", "Circle", "FibLine") };
        }

        #endregion Overrides
    }
}
